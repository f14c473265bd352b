Option Explicit On
Option Strict On

Imports System.Reflection.MethodInfo
Imports System.Reflection.PropertyInfo
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows
Imports Excel = Microsoft.Office.Interop.Excel

'-----------------------------------------------------------------------------
'  Form modification for albeRia forms
'-----------------------------------------------------------------------------

Namespace albeRia
    ''' <summary>
    ''' Restyles a Form: removes its border on Load when told to hide the frame, paints the key
    ''' colour plus a rounded fill, and moves the form while the mouse methods are fed its mouse events.
    ''' </summary>
    Friend Class frmGraphics 'OPTION: Required to add the form item into the class

#Region "Declarations"


        '!!!!New styles for the forms
        Private WithEvents oFrm As Form
        ''' <summary>
        ''' Paint draws only while this is True.
        ''' </summary>
        Private boolDoPaint As Boolean = True

        Private boolDoSkins As Boolean = True
        Private boolNoFrame As Boolean = True
        ''' <summary>
        ''' Larger radii than the control helpers: 20 at the top, 10 at the bottom.
        ''' </summary>
        Private intCornerTL As Integer = 20
        Private intCornerTR As Integer = 20
        Private intCornerBR As Integer = 10
        Private intCornerBL As Integer = 10

        Private oUtility As New meltemexUtility

        Private clrTranslucent As Color = Color.Maroon
        Private clrMain As Color = Color.DimGray
        Private clrHighlight As Color = Color.Silver


        'Form control
        Private _Moving As Boolean = False
        ''' <summary>
        ''' Pointer position inside the form when the left button went down. Each move shifts the
        ''' form so the pointer returns to this point.
        ''' </summary>
        Private X_Offset As Integer = 0
        Private Y_Offset As Integer = 0

#End Region


#Region "Properties"

        'Properties to control the shape of the corners.
        ''' <summary>
        ''' The Radius of the top left corner.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property TopLeftRad() As Integer
            Get
                Return intCornerTL
            End Get
            Set(ByVal value As Integer)
                If value > 1 Then
                    intCornerTL = value
                Else
                    intCornerTL = 1
                End If
            End Set
        End Property

        ''' <summary>
        ''' The radius of the top right corner.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property TopRightRad() As Integer
            Get
                Return intCornerTR
            End Get
            Set(ByVal value As Integer)
                If value > 1 Then
                    intCornerTR = value
                Else
                    intCornerTR = 1
                End If
            End Set
        End Property

        ''' <summary>
        ''' The Radius of the bottom left corner.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property LowerLeftRad() As Integer
            Get
                Return intCornerBL
            End Get
            Set(ByVal value As Integer)
                If value > 1 Then
                    intCornerBL = value
                Else
                    intCornerBL = 1
                End If
            End Set
        End Property

        ''' <summary>
        ''' The radius of the bottom right corner.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property LowerRightRad() As Integer
            Get
                Return intCornerBR
            End Get
            Set(ByVal value As Integer)
                If value > 1 Then
                    intCornerBR = value
                Else
                    intCornerBR = 1
                End If
            End Set
        End Property


        ''' <summary>
        ''' The color to make translucent for form transparency - defaults to "Maroon" since that's highly improbable for most apps
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property TranslucentColor() As Color
            Get
                Return clrTranslucent
            End Get
            Set(ByVal value As Color)

            End Set
        End Property

        ''' <summary>
        ''' The "main" color to use on the basic backgrounds
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property MainColor() As Color
            Get
                Return clrMain
            End Get
            Set(ByVal value As Color)
                clrMain = value
            End Set
        End Property


        ''' <summary>
        ''' The secondary color for a gradient effect or fade
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property HighlightColor() As Color
            Get
                Return clrHighlight
            End Get
            Set(ByVal value As Color)
                clrHighlight = value
            End Set
        End Property


#End Region


#Region "Handlers"


#Region "Paint"
        ''' <summary>
        ''' A frmGraphics Form Load handler
        ''' </summary>
        ''' <param name="sender">Forms the sender object</param>
        ''' <param name="e">Forms the EventArgs e object</param>
        ''' <remarks></remarks>
        Private Sub _HandleLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles oFrm.Load

            ' The border is removed exactly when boolNoFrame (the hide-frame flag) is True. It runs
            ' on Load, so the helper must be constructed before the form is first shown.
            If boolNoFrame Then oFrm.FormBorderStyle = Windows.Forms.FormBorderStyle.None

        End Sub
        ''' <summary>
        ''' A frmGraphics Form Paint handler
        ''' </summary>
        ''' <param name="sender">Forms the sender object</param>
        ''' <param name="e">Forms the EventArgs e object</param>
        ''' <remarks></remarks>
        Friend Sub _HandlePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles oFrm.Paint

            Dim gpUs As Graphics = e.Graphics
            Dim recTarget As Rectangle = oFrm.ClientRectangle


            If boolDoPaint Then

                'Paint the background if required
                If Not boolNoFrame Or boolDoSkins Then 'A rare but used option for no-background shapes

                    'Is speed faster than a 2nd-rate smoothing-mode look?  You bet...
                    'Example: over 5 seconds to render
                    gpUs.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed

                    'This may well appear new to the reader of this code,  to clarify the Aeroglass option,
                    'and intent, a little more detail is in order.

                    'Translucence, and Transparency are two different concepts.
                    'Translucence has to do with how much "glass" your background honestly appears to be (like glass)
                    'while transparency has to do with how much of the screen behind the rendered area is allowed to
                    'show through (like vista aeroglass).

                    'Now, Translucence does not make the background translucent or transparent, it is a rendering trick
                    'that clouds the details behind the object, like the Office 2010 ribbons.

                    'Transparency uses the OS features of Windows Vista AeroGlass.

                    'The effect that I was trying to develop for the back-ups and restores:  a normal backdrop screen, with all the nice
                    'windows Aero translucent types of effects, similar to the window overlays when you move data around with a mouse.

                    'The net result, if we use a translucent color for it, is clouded background.  If applied to the whole form, the
                    'desktop shows through just enough to remind the user, where they are, "on a desktop" which is handy in some
                    'instances.

                    'NOTE: If applied to Overlay2, for the dimmer, you can cloud the remainder of the form,
                    'letting the user still see basic attributes of the form.

                    'Passing in the Teal through the Translucency parameters of our compositor to the compositor
                    'routine fills the shape with the translucent color as though you fed it to a MakeTransparent
                    'method call which uses the part of AEROGLASS copacetic with it.  This makes a nice look when
                    'in a setting or a chart.

                    'This is the normal background fill color.  To see this fill, use a small,  short run
                    'with a long delay so you do not feel like a statistic on a call and response test.

                    'This is similar to the label style below.  For quicker redraw,  it would be better
                    'to redraw just the one line

                    If clrTranslucent = Color.Transparent Then
                        ' Under the default SourceOver compositing, a transparent fill leaves the
                        ' existing pixels as they are.
                        gpUs.FillRectangle(Brushes.Transparent, recTarget)
                    Else
                        ' Set only here, and it stays active for the path fill below, which then
                        ' overwrites instead of blending.
                        ' Mono's libgdiplus paints SourceCopy fills black, so Mono keeps the default mode.
                        If Type.GetType("Mono.Runtime") Is Nothing Then gpUs.CompositingMode = CompositingMode.SourceCopy 'helps when using special colors against a background
                        gpUs.Clear(clrTranslucent)
                    End If
                    '-------------------------------------------------------------------------

                    Dim pth As GraphicsPath = oUtility.RoundRectPath(recTarget, intCornerTL, intCornerTR, intCornerBR, intCornerBL)

                    If boolDoSkins Then 'If we want a nice little background...

                        Dim gpBrush As LinearGradientBrush

                        ' The vertical gradient runs clrMain to clrHighlight. A zero-width or
                        ' zero-height client rectangle makes this constructor throw out of the
                        ' Paint handler.
                        gpBrush = New LinearGradientBrush(recTarget, clrMain, clrHighlight, LinearGradientMode.Vertical)

                        gpUs.FillPath(gpBrush, pth) 'background - if size-modified, work here
                        gpBrush.Dispose()

                    Else
                        Dim brushSimple As New SolidBrush(clrMain)
                        gpUs.FillPath(brushSimple, pth) 'background - if size-modified, work here
                        brushSimple.Dispose()
                    End If
                    pth.Dispose()

                End If

            End If


        End Sub
#End Region

#Region "Mouse"
        ''' <summary>
        ''' Form Mouse Moving handler - this should create a nice translucent drag effect,
        '''  away from the opaque effect of the "outline"ing that modern screens do.
        ''' </summary>
        ''' <param name="e">Forms the MouseEventArgs e object</param>
        ''' <remarks></remarks>
        Friend Sub _MouseMoving(ByVal e As MouseEventArgs)

            ' This class does not attach this method to any event. It must be called from the
            ' form's MouseMove with coordinates in the form's client space, the same space as the
            ' offsets saved by _MouseDown.
            If e.Button = Windows.Forms.MouseButtons.Left Then

                If _Moving Then
                    oFrm.Cursor = Cursors.Hand

                    ' If the press was at (40,10) and the pointer is now at (55,12), the form
                    ' moves 15 right and 2 down, which puts the pointer back at (40,10) relative
                    ' to the form.
                    oFrm.Location = New Point(oFrm.Location.X + (e.X - X_Offset), oFrm.Location.Y + (e.Y - Y_Offset))

                End If
            Else
                ' Any move without the left button ends the drag, so a release that never reached
                ' _MouseUp ends it on the next move.
                _Moving = False

            End If

        End Sub

        ''' <summary>
        ''' Form Mouse Down handler
        ''' </summary>
        ''' <param name="e">Forms the MouseEventArgs e object</param>
        ''' <remarks></remarks>
        Friend Sub _MouseDown(ByVal e As MouseEventArgs)

            ' A press during a drag does not reset the anchor, and only the left button starts a
            ' drag.
            If _Moving = False Then
                If e.Button = System.Windows.Forms.MouseButtons.Left Then

                    _Moving = True
                    X_Offset = e.X
                    Y_Offset = e.Y

                End If
            End If

        End Sub

        ''' <summary>
        ''' Form Mouse Up handler
        ''' </summary>
        ''' <param name="e">Forms the MouseEventArgs e object</param>
        ''' <remarks></remarks>
        Friend Sub _MouseUp(ByVal e As MouseEventArgs)

            oFrm.Cursor = Cursors.Default
            _Moving = False
            ' These values are replaced by _MouseDown before _Moving is True again, so the next
            ' drag never reads them.
            X_Offset = e.X
            Y_Offset = e.Y

        End Sub
#End Region

#Region "Resize"
        ''' <summary>
        ''' If the size changes, we have to redraw the form, a lot...
        ''' </summary>
        ''' <param name="sender">ALL RESULT in a RE-PAINT request - we just
        ''' let the system handle that.
        ''' </param>
        ''' <param name="e">This TELLS the program to PAINT.</param>
        ''' <remarks></remarks>
        Private Sub oFrm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles oFrm.Resize
            'Made some nice all-over smooth curves that look fantastic when resized.

            oFrm.Invalidate()

        End Sub
#End Region


#End Region

#Region "NEW"

        'Route 1
        Public Sub New(ByVal frmTarget As Form,
                        ByVal boolHideFrame As Boolean,
                        ByVal boolDo2DBackground As Boolean,
                        ByVal clrToHide As Color,
                        ByVal clrPrimary As Color,
                        ByVal clrSecondary As Color)

            ' boolHideFrame goes to boolNoFrame, boolDo2DBackground to boolDoSkins and clrToHide
            ' to the key colour.
            oFrm = frmTarget
            boolDoSkins = boolDo2DBackground
            boolNoFrame = boolHideFrame
            clrTranslucent = clrToHide
            clrMain = clrPrimary
            clrHighlight = clrSecondary

        End Sub

        'Route 2  - No frame
        Public Sub New(ByVal frmTarget As Form,
                        ByVal boolHideFrame As Boolean,
                        ByVal boolDo2DBackground As Boolean)

            ' Colours stay at Maroon, DimGray and Silver.
            oFrm = frmTarget
            boolDoSkins = boolDo2DBackground
            boolNoFrame = boolHideFrame

        End Sub

        'Route 3
        Public Sub New(ByVal frmTarget As Form)

            ' Every default is kept: frame hidden, so the border is removed on Load, and skins on,
            ' with corners 20, 20, 10, 10.
            oFrm = frmTarget

        End Sub

#End Region

    End Class
End Namespace
