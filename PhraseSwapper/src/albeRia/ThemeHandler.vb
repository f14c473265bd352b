Option Explicit On
Option Strict On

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
    ''' ToolStripRenderer that fills strip and drop-down button backgrounds with the rounded shape
    ''' and draws every item's text in clrFont using strFontName. It has no control of its own and
    ''' takes effect only once set as a strip's Renderer.
    ''' </summary>
    Public Class tsSleuthRenderer
        Inherits ToolStripRenderer


#Region "Constants"

        'Renderers
        Private strFontName As String = "Trebuchet MS" : Private boolDoSkins As Boolean = True
        Private boolNoFrame As Boolean = True
        Private intCornerTL As Integer = 15 : Private intCornerTR As Integer = 15
        Private intCornerBR As Integer = 1 : Private intCornerBL As Integer = 1
        Private oUtility As New meltemexUtility
        ''' <summary>
        ''' WhiteSmoke here, while the panel, label and form helpers default to Maroon. The single
        ''' constructor always overwrites it.
        ''' </summary>
        Private clrTranslucent As Color = Color.WhiteSmoke
        Private clrMain As Color = Color.DimGray
        Private clrHighlight As Color = Color.Silver
        Private clrFont As Color = Color.WhiteSmoke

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
                ' Radii below 2 are stored as 1, so 0 or -5 become 1. Larger values are kept as
                ' given, with no upper limit against the rectangle size.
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

        Friend Property FontName() As String
            Get
                Return strFontName

            End Get
            Set(ByVal value As String)
                ' An empty name is ignored and the old name kept. A Nothing value raises a
                ' NullReferenceException at the length check. Whether the family is installed is
                ' not checked.
                If value.Length > 0 Then strFontName = value

            End Set
        End Property
        ''' <summary>
        ''' The font color
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property FontColor() As Color
            Get
                Return clrFont
            End Get
            Set(ByVal value As Color)
                clrFont = value
            End Set
        End Property

        ''' <summary>
        ''' The color to make translucent for form transparency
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

        ''' <summary>
        ''' Fills the whole strip's client rectangle, not the button's bounds, so the button gets
        ''' the same full-size shape as the strip. The base call comes after, so its drawing lands
        ''' on top of this fill.
        ''' </summary>
        Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)

            _HandlePaint(e.Graphics, e.ToolStrip.ClientRectangle, False)

            'and more, pass-through
            MyBase.OnRenderDropDownButtonBackground(e)
        End Sub
        Protected Overrides Sub OnRenderItemText(e As ToolStripItemTextRenderEventArgs)

            ' Both values are set before the base call, which renders with them. clrFont therefore
            ' replaces every item's own ForeColor.
            e.TextColor = clrFont
            ' Only the family is swapped; the item's size in points and its style are kept, so 9pt
            ' Bold stays 9pt Bold in strFontName.
            e.TextFont = New Font(strFontName, e.TextFont.SizeInPoints, e.TextFont.Style)
            MyBase.OnRenderItemText(e)
            e.TextFont.Dispose()

        End Sub
        Protected Overrides Sub OnRenderToolStripBackground(e As ToolStripRenderEventArgs)

            _HandlePaint(e.Graphics, e.ToolStrip.ClientRectangle)

            'The call below is required so we don't have to dynamically alter
            'a protected variable during runtime
            MyBase.OnRenderToolStripBackground(e)

        End Sub


#Region "Handlers"


#Region "Paint"
        ''' <summary>
        ''' A button paint handler
        ''' </summary>
        ''' <param name="gphBack"></param>
        ''' <param name="recBackgnd"></param>
        ''' <param name="boolTransparentBackground"></param>
        ''' <remarks></remarks>
        Private Sub _HandlePaint(ByVal gphBack As Graphics, _
                                 ByVal recBackgnd As Rectangle,
                                 Optional ByVal boolTransparentBackground As Boolean = True)

            ' Nothing is painted only when the frame is hidden and skins are off (True, False);
            ' every other pair fills the background. Any exception in here, such as the gradient
            ' brush rejecting a zero-width or zero-height rectangle, is caught and the rest of the
            ' fill is skipped without notice.
            Try
                'Paint the background if required
                If Not boolNoFrame Or boolDoSkins Then 'A rare but used option for no-background shapes

                    'Is speed faster than a 2nd-rate smoothing-mode look?  You bet...
                    'Example: over 5 seconds to render
                    gphBack.SmoothingMode = SmoothingMode.HighSpeed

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
                        ' No compositing mode is set in this method, so under the default
                        ' SourceOver a fully transparent brush changes no pixels and what was
                        ' already there stays visible.
                        Dim brushClear As New SolidBrush(clrTranslucent)
                        gphBack.FillRectangle(brushClear, recBackgnd)
                        brushClear.Dispose()
                    Else
                        ' Clear covers the whole clip area in the key colour before the path fill,
                        ' so the corners outside the rounded path keep this colour.
                        gphBack.Clear(clrTranslucent)
                    End If
                    '---------------------------------------------------------------

                    Dim pth As GraphicsPath = oUtility.RoundRectPath(recBackgnd, intCornerTL, intCornerTR, intCornerBR, intCornerBL)

                    If boolDoSkins Then 'If we want a nice little background...

                        Dim gpBrush As LinearGradientBrush

                        ' Runs from clrMain at the top edge of recBackgnd to clrHighlight at the
                        ' bottom. A rectangle with zero width or height makes this constructor
                        ' throw an ArgumentException.
                        gpBrush = New LinearGradientBrush(recBackgnd, clrMain, clrHighlight, LinearGradientMode.Vertical)

                        gphBack.FillPath(gpBrush, pth) 'background - if size-modified, work here
                        gpBrush.Dispose()
                    Else
                        ' Plain clrMain fill; clrHighlight has no effect when skins are off.
                        Dim brushSimple As New SolidBrush(clrMain)
                        gphBack.FillPath(brushSimple, pth) 'background - if size-modified, work here
                        brushSimple.Dispose()
                    End If
                    pth.Dispose()
                    '---------------------------------------------------------------

                End If
            Catch ex As Exception

            End Try

        End Sub

#End Region


#End Region


#Region "NEW"

        ''' <summary>
        ''' boolHideFrame goes to boolNoFrame, boolDo2DBackground to boolDoSkins and clrToHide to
        ''' the key colour. Corner radii and the font keep their defaults (15, 15, 1, 1, "Trebuchet
        ''' MS") until the properties are set.
        ''' </summary>
        Sub New(ByVal boolHideFrame As Boolean,
                ByVal boolDo2DBackground As Boolean,
                ByVal clrToHide As Color,
                ByVal clrPrimary As Color,
                ByVal clrSecondary As Color)

            boolDoSkins = boolDo2DBackground
            boolNoFrame = boolHideFrame
            clrTranslucent = clrToHide
            clrMain = clrPrimary
            clrHighlight = clrSecondary

        End Sub

#End Region


    End Class

    ''' <summary>
    ''' Paints a Panel through its Paint event: first the key colour, then a rounded gradient or
    ''' plain fill. The Paint and Resize handlers attach when a constructor stores the panel in the
    ''' WithEvents field. Passing Nothing leaves no handler attached.
    ''' </summary>
    Public Class pnlGraphics
#Region "Declarations"


        '!!!!New styles for the forms
        Private WithEvents oPanel As Panel


        Private boolDoSkins As Boolean = True
        Private boolNoFrame As Boolean = True
        Private intCornerTL As Integer = 15 : Private intCornerTR As Integer = 15
        Private intCornerBR As Integer = 1 : Private intCornerBL As Integer = 1

        Private oUtility As New meltemexUtility

        ''' <summary>
        ''' Maroon applies only through the one- and three-argument constructors.
        ''' </summary>
        Private clrTranslucent As Color = Color.Maroon
        Private clrMain As Color = Color.DimGray
        Private clrHighlight As Color = Color.Silver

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
                ' Same clamp as the renderer: values below 2 become 1.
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
        ''' A pnlGraphics paint handler
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub _HandlePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles oPanel.Paint

            Dim gpUs As Graphics = e.Graphics
            ' The client rectangle starts at (0,0), matching the panel's own Graphics, whatever
            ' the panel's position in its parent.
            Dim recTarget As Rectangle = oPanel.ClientRectangle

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
                ' Mono's libgdiplus paints SourceCopy fills black, so Mono keeps the default mode.
                If Type.GetType("Mono.Runtime") Is Nothing Then gpUs.CompositingMode = CompositingMode.SourceCopy 'helps when using special colors against a background
                ' The SourceCopy set above is still active. This fill therefore replaces pixels
                ' with fully transparent ones instead of leaving them, and the path fill below
                ' overwrites instead of blending.
                If clrTranslucent = Color.Transparent Then
                    gpUs.FillRectangle(Brushes.Transparent, recTarget)
                Else
                    gpUs.Clear(clrTranslucent)
                End If

                '-------------------------------------------------------------------------

                Dim pth As GraphicsPath = oUtility.RoundRectPath(recTarget, intCornerTL, intCornerTR, intCornerBR, intCornerBL)

                ' The gradient brush throws on a zero-width or zero-height client rectangle. There
                ' is no Catch here, so the exception leaves the Paint handler.
                If boolDoSkins Then 'If we want a nice little background...

                    Dim gpBrush As LinearGradientBrush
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

        End Sub


#End Region

#Region "Resize"
        ''' <summary>
        ''' If the size changes, the panel is redrawn.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub oPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles oPanel.Resize

            ' Invalidating the whole client area makes the next Paint rebuild the gradient and
            ' corners at the new size.
            oPanel.Invalidate()

        End Sub
#End Region


#End Region


#Region "New"

        ''' <summary>
        ''' boolHideFrame goes to boolNoFrame, boolDo2DBackground to boolDoSkins and clrToHide to
        ''' the key colour.
        ''' </summary>
        Public Sub New(ByVal pnlTarget As Panel,
                       ByVal boolHideFrame As Boolean,
                       ByVal boolDo2DBackground As Boolean,
                       ByVal clrToHide As Color,
                       ByVal clrPrimary As Color,
                       ByVal clrSecondary As Color)
            oPanel = pnlTarget
            boolDoSkins = boolDo2DBackground
            boolNoFrame = boolHideFrame
            clrTranslucent = clrToHide
            clrMain = clrPrimary
            clrHighlight = clrSecondary

        End Sub


        ''' <summary>
        ''' Colours stay at Maroon, DimGray and Silver.
        ''' </summary>
        Public Sub New(ByVal pnlTarget As Panel,
                       ByVal boolHideFrame As Boolean,
                       ByVal boolDo2DBackground As Boolean)
            oPanel = pnlTarget
            boolDoSkins = boolDo2DBackground
            boolNoFrame = boolHideFrame

        End Sub


        ''' <summary>
        ''' Every default is kept: frame hidden, skins on, corners 15, 15, 1, 1.
        ''' </summary>
        Public Sub New(ByVal pnlTarget As Panel)
            oPanel = pnlTarget

        End Sub


#End Region

    End Class


End Namespace


Namespace albeRia
    ''' <summary>
    ''' Same background painting as the panel helper, applied to a Label, followed by the label's
    ''' text drawn with TextRenderer.
    ''' </summary>
    Public Class lblGraphics


#Region "Declarations"


        '!!!!New styles for the forms
        Private WithEvents oLabel As Label

        Private boolDoSkins As Boolean = True
        Private boolNoFrame As Boolean = True
        Private intCornerTL As Integer = 15 : Private intCornerTR As Integer = 15
        Private intCornerBR As Integer = 1 : Private intCornerBL As Integer = 1
        ''' <summary>
        ''' Horizontal centring only. Without a vertical flag the text sits at the top of the label.
        ''' </summary>
        Private txtFmt As TextFormatFlags = TextFormatFlags.HorizontalCenter
        Private oUtility As New meltemexUtility

        Private clrTranslucent As Color = Color.Maroon
        Private clrMain As Color = Color.DimGray
        Private clrHighlight As Color = Color.Silver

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
                ' Same clamp: values below 2 become 1.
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


        ''' <summary>
        ''' The label's alignment for its TEXT...
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Property AlignText() As TextFormatFlags
            Get
                Return txtFmt
            End Get
            Set(ByVal value As TextFormatFlags)
                ' The value replaces all flags. To centre both ways, combine values with Or, e.g.
                ' HorizontalCenter Or VerticalCenter.
                txtFmt = value
            End Set
        End Property

#End Region

#Region "Handlers"


#Region "Paint"
        ''' <summary>
        ''' A label paint handler
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Friend Sub _HandlePaint(sender As Object, ByVal e As PaintEventArgs) Handles oLabel.Paint


            Dim gpUs As Graphics = e.Graphics
            Dim recTarget As Rectangle = oLabel.ClientRectangle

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
                    ' No compositing mode is set on this branch, so under the default SourceOver
                    ' this transparent fill changes nothing.
                    gpUs.FillRectangle(Brushes.Transparent, recTarget)
                Else
                    ' Set only in this branch, and it stays in effect for the path fill below,
                    ' which then overwrites instead of blending.
                    ' Mono's libgdiplus paints SourceCopy fills black, so Mono keeps the default mode.
                    If Type.GetType("Mono.Runtime") Is Nothing Then gpUs.CompositingMode = CompositingMode.SourceCopy 'helps when using special colors against a background
                    gpUs.Clear(clrTranslucent)
                End If
                '-------------------------------------------------------------------------


                Dim pth As GraphicsPath = oUtility.RoundRectPath(recTarget, intCornerTL, intCornerTR, intCornerBR, intCornerBL)

                ' The text is drawn after this fill so it lies on top, in the label's own Font and
                ' ForeColor. It is inside the outer If, so with the frame hidden and skins off
                ' this handler draws neither background nor text.
                If boolDoSkins Then 'If we want a nice little background...

                    Dim gpBrush As LinearGradientBrush
                    gpBrush = New LinearGradientBrush(recTarget, clrMain, clrHighlight, LinearGradientMode.Vertical)

                    gpUs.FillPath(gpBrush, pth) 'background - if size-modified, work here
                    gpBrush.Dispose()
                Else
                    Dim brushSimple As New SolidBrush(clrMain)
                    gpUs.FillPath(brushSimple, pth) 'background - if size-modified, work here
                    brushSimple.Dispose()
                End If
                pth.Dispose()

                ' Draw the text onto the label using the text rendering.
                TextRenderer.DrawText(gpUs, oLabel.Text, oLabel.Font, recTarget, oLabel.ForeColor, Color.Transparent, txtFmt)

            End If


        End Sub


#End Region



#End Region

#Region "NEW"



        'Route 2  - No frame
        Public Sub New(ByVal lblTarget As Label,
                ByVal boolHideFrame As Boolean,
                ByVal boolDo2DBackground As Boolean,
                ByVal clrToHide As Color,
                ByVal clrPrimary As Color,
                ByVal clrSecondary As Color)

            ' boolHideFrame goes to boolNoFrame, boolDo2DBackground to boolDoSkins and clrToHide
            ' to the key colour.
            oLabel = lblTarget
            boolDoSkins = boolDo2DBackground
            boolNoFrame = boolHideFrame
            clrTranslucent = clrToHide
            clrMain = clrPrimary
            clrHighlight = clrSecondary

        End Sub
        ''' <summary>
        ''' Colours stay at Maroon, DimGray and Silver.
        ''' </summary>
        Public Sub New(ByVal lblTarget As Label,
                        ByVal boolHideFrame As Boolean,
                        ByVal boolDo2DBackground As Boolean)


            oLabel = lblTarget
            boolDoSkins = boolDo2DBackground
            boolNoFrame = boolHideFrame

        End Sub

        ''' <summary>
        ''' Every default is kept: frame hidden, skins on, corners 15, 15, 1, 1.
        ''' </summary>
        Public Sub New(ByVal lblTarget As Label)

            oLabel = lblTarget

        End Sub

#End Region

    End Class
End Namespace
