' Paints a custom background and text onto a WinForms LinkLabel by handling its Paint event. The
' wrapped label's Paint and Resize events are bound through its WithEvents field as soon as a
' constructor assigns it. On each paint, the whole client area is first cleared to the translucent
' colour. A rounded-rectangle path is then filled with either a vertical gradient or a solid
' colour, and the label's text is drawn on top. Corner radii, colours and text alignment can be
' changed through Friend properties and take effect on the next paint.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace albeRia
Public Class lnkGraphics

    ''' <summary>
    ''' Assigning this field in a constructor is what attaches the Paint and Resize handlers below
    ''' to the caller's label.
    ''' </summary>
    Private WithEvents oLink As System.Windows.Forms.LinkLabel

    Private boolDoSkins As Boolean = True
    ''' <summary>
    ''' Painting is skipped only when the frame is hidden and skins are off; with the defaults here
    ''' (True, True) it always paints.
    ''' </summary>
    Private boolNoFrame As Boolean = True
    ''' <summary>
    ''' Defaults give rounded top corners (15) and nearly square bottom corners (1).
    ''' </summary>
    Private intCornerTL As Integer = 15
    Private intCornerTR As Integer = 15
    Private intCornerBR As Integer = 1
    Private intCornerBL As Integer = 1
    Private txtFmt As System.Windows.Forms.TextFormatFlags = TextFormatFlags.HorizontalCenter
    Private oUtility As New meltemexUtility
    ''' <summary>
    ''' Fills the client area outside the rounded path, because the whole area is cleared to it
    ''' before the path is filled.
    ''' </summary>
    Private clrTranslucent As Color = Color.Maroon
    Private clrMain As Color = Color.DimGray
    Private clrHighlight As Color = Color.Silver

    Friend Property TopLeftRad() As Integer
        Get
            Return intCornerTL
        End Get
        Set(ByVal Value As Integer)
            ' Radii are clamped to at least 1, so setting 0 or -5 stores 1.
            If Value > 1 Then
                intCornerTL = Value
            Else
                intCornerTL = 1
            End If
        End Set
    End Property

    Friend Property TopRightRad() As Integer
        Get
            Return intCornerTR
        End Get
        Set(ByVal Value As Integer)
            If Value > 1 Then
                intCornerTR = Value
            Else
                intCornerTR = 1
            End If
        End Set
    End Property

    Friend Property LowerLeftRad() As Integer
        Get
            Return intCornerBL
        End Get
        Set(ByVal Value As Integer)
            If Value > 1 Then
                intCornerBL = Value
            Else
                intCornerBL = 1
            End If
        End Set
    End Property

    Friend Property LowerRightRad() As Integer
        Get
            Return intCornerBR
        End Get
        Set(ByVal Value As Integer)
            If Value > 1 Then
                intCornerBR = Value
            Else
                intCornerBR = 1
            End If
        End Set
    End Property

    Friend Property TranslucentColor() As System.Drawing.Color
        Get
            Return clrTranslucent
        End Get
        Set(ByVal Value As System.Drawing.Color)
            clrTranslucent = Value
        End Set
    End Property

    Friend Property MainColor() As System.Drawing.Color
        Get
            Return clrMain
        End Get
        Set(ByVal Value As System.Drawing.Color)
            clrMain = Value
        End Set
    End Property

    Friend Property HighlightColor() As System.Drawing.Color
        Get
            Return clrHighlight
        End Get
        Set(ByVal Value As System.Drawing.Color)
            clrHighlight = Value
        End Set
    End Property

    Friend Property AlignText() As System.Windows.Forms.TextFormatFlags
        Get
            Return txtFmt
        End Get
        Set(ByVal Value As System.Windows.Forms.TextFormatFlags)
            txtFmt = Value
        End Set
    End Property

    ''' <summary>
    ''' Only this overload sets the three colours; the other two keep the field defaults.
    ''' </summary>
    Public Sub New(ByVal llbTarget As System.Windows.Forms.LinkLabel, ByVal boolHideFrame As Boolean, ByVal boolDo2DBackground As Boolean, ByVal clrToHide As System.Drawing.Color, ByVal clrPrimary As System.Drawing.Color, ByVal clrSecondary As System.Drawing.Color)
        oLink = llbTarget
        boolDoSkins = boolDo2DBackground
        boolNoFrame = boolHideFrame
        clrTranslucent = clrToHide
        clrMain = clrPrimary
        clrHighlight = clrSecondary

    End Sub

    Public Sub New(ByVal llbTarget As System.Windows.Forms.LinkLabel, ByVal boolHideFrame As Boolean, ByVal boolDo2DBackground As Boolean)
        oLink = llbTarget
        boolDoSkins = boolDo2DBackground
        boolNoFrame = boolHideFrame

    End Sub
    ''' <summary>
    ''' Uses all defaults: frame hidden, gradient skin on, Maroon/DimGray/Silver.
    ''' </summary>
    Public Sub New(ByVal llbTarget As System.Windows.Forms.LinkLabel)
        oLink = llbTarget

    End Sub

    Friend Sub _HandlePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles oLink.Paint
        Dim oPath As GraphicsPath
        Dim oGraphics As Graphics = e.Graphics
        Dim oRect As Rectangle
        oRect = oLink.ClientRectangle

        If boolNoFrame = False Or boolDoSkins Then

            oGraphics.SmoothingMode = SmoothingMode.HighSpeed
            ' For Transparent, the code fills with a transparent brush instead of calling Clear,
            ' and the compositing mode stays at its default.
            If clrTranslucent = Color.Transparent Then
                oGraphics.FillRectangle(Brushes.Transparent, oRect)
            Else
                ' The mode stays set for the fill below, so the path's pixels replace the cleared
                ' colour instead of blending with it.
                ' Mono's libgdiplus paints SourceCopy fills black, so Mono keeps the default mode.
                If Type.GetType("Mono.Runtime") Is Nothing Then oGraphics.CompositingMode = CompositingMode.SourceCopy
                oGraphics.Clear(clrTranslucent)
            End If

            ' Radii are passed in the order top-left, top-right, bottom-right, bottom-left, which
            ' differs from the field declaration order.
            oPath = oUtility.RoundRectPath(oRect, intCornerTL, intCornerTR, intCornerBR, intCornerBL)

            If boolDoSkins Then
                ' The gradient spans the whole client rectangle, running from the main colour at
                ' the top to the highlight colour at the bottom.
                Dim gbrBackground As New LinearGradientBrush(oRect, clrMain, clrHighlight, LinearGradientMode.Vertical)
                oGraphics.FillPath(gbrBackground, oPath)
                gbrBackground.Dispose()
            Else
                Dim br As New SolidBrush(clrMain)
                oGraphics.FillPath(br, oPath)
                br.Dispose()
            End If
            ' The path and brushes are rebuilt and disposed on every paint, so radius or colour
            ' changes need no cache reset.
            oPath.Dispose()

            ' The text is drawn after the fill so it lies over the path. A transparent back colour
            ' keeps the fill visible, and the label's own font, fore colour and the alignment
            ' flags decide the text placement.
            TextRenderer.DrawText(oGraphics, oLink.Text, oLink.Font, oRect, oLink.ForeColor, Color.Transparent, txtFmt)
        End If

    End Sub

    Private Sub oLink_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles oLink.Resize
        ' The path depends on ClientRectangle, so the label is repainted at its new size.
        oLink.Invalidate()
    End Sub

End Class
End Namespace
