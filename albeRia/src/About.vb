' Shows an About box built from the assembly's metadata, then runs the licence check in tsGoInfo
' against the tsInfo object passed to the constructor. While that check fails, five masked boxes
' collect a serial number. Focus moves from box to box as each one fills, and the Next button
' appears once the total length matches oInfo.AppCon3(str_pKey). Clicking Next stores the serial
' only if it is accepted, then updates the form. str_pKey is built by SetValues during Load, and
' the typing handler reads it afterwards.
Option Compare Text

Imports System.Text
Imports System.IO

Public NotInheritable Class About
    Dim oInfo As New tsInfo
    Dim str_pKey As String = ""
    ''' <summary>
    ''' Builds str_pKey one ASCII character per table entry by adding 30 to the entry. It appends to
    ''' the current value, and it runs once, from the Load handler.
    ''' </summary>
    Private Sub SetValues()
        Dim vals() As Integer = _
            {45, 39, 59, 65, 50, 46, 35, 37, 39, 42, 49, 46, 38, 39, 52}

        ' A single-byte buffer is reused to turn each code into a character.
        Dim vbA() As Byte = {0}
        Dim i As Integer
        For i = 0 To vals.GetUpperBound(0)
            vbA(0) = Convert.ToByte(vals(i) + 30)
            str_pKey &= Encoding.ASCII.GetString(vbA)
        Next

    End Sub
    Public Sub New(ByVal objInfo As tsInfo)

        ' This call is required by the designer.
        InitializeComponent()
        oInfo = objInfo

    End Sub
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the title of the form.
        Dim ApplicationTitle As String
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ' Falls back to the assembly name when no title is set.
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)
        ' Initialize all of the text displayed on the About Box.
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelCompanyName.Text = My.Application.Info.CompanyName
        SetValues()
        SetVisibles()


    End Sub
    ''' <summary>
    ''' The entry controls are visible only while the check fails. Next is always hidden here and
    ''' comes back only from the typing handler, so a new attempt needs a complete entry.
    ''' </summary>
    Private Sub SetVisibles()
        Dim pbIsValid As Boolean = False
        Dim oTmp As New tsGoInfo(oInfo)

        pbIsValid = oTmp.isValid()
        lblSerialNo.Text = String.Format("Serial No: {0}", oInfo.GetSerialNo("-", 5))
        lblTrialNotice.Visible = Not pbIsValid

        tbxPart1.Visible = Not pbIsValid
        lblDash1.Visible = Not pbIsValid
        tbxPart2.Visible = Not pbIsValid
        lblDash2.Visible = Not pbIsValid
        tbxPart3.Visible = Not pbIsValid
        lblDash3.Visible = Not pbIsValid
        tbxPart4.Visible = Not pbIsValid
        lblDash4.Visible = Not pbIsValid
        tbxPart5.Visible = Not pbIsValid

        lblEnterSN.Visible = Not pbIsValid
        btnNext.Visible = False
        If pbIsValid Then
            Cancel_Button.Text = "Close"

        End If
        Me.Refresh()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' A rejected serial shows the error image, and the form is redrawn either way.
        Dim b As Boolean = fnLoadReg()
        imgError.Visible = Not b
        SetVisibles()
    End Sub

    'stores the serial typed in only when tsGoInfo accepts it
    Private Function fnLoadReg() As Boolean
        Dim oTmp As New tsGoInfo(oInfo)
        Dim strSN As String = tbxPart1.Text & tbxPart2.Text & tbxPart3.Text & tbxPart4.Text & tbxPart5.Text

        If Not oTmp.isValid(strSN) Then Return False
        Try
            oInfo.SetSerialNo(strSN)
        Catch ex As Exception
            Return False
        End Try
        Return oTmp.isValid()
    End Function

    Private Sub tbxPart1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxPart1.TextChanged, tbxPart2.TextChanged, tbxPart3.TextChanged, tbxPart4.TextChanged, tbxPart5.TextChanged
        Dim mtb As MaskedTextBox = CType(sender, MaskedTextBox)
        ' Mono raises TextChanged while the designer sets the mask, before the box has its name.
        If mtb.Name.Length = 0 Then Exit Sub
        ' The last character of the box's name picks the case, and the fifth box falls to Case
        ' Else.
        Select Case Convert.ToInt32(mtb.Name.Substring(mtb.Name.Length - 1, 1))
            Case 1
                If tbxPart1.Text.Trim.Length >= 5 Then tbxPart2.Focus()
            Case 2
                If tbxPart2.Text.Trim.Length >= 5 Then tbxPart3.Focus()
            Case 3
                If tbxPart3.Text.Trim.Length >= 5 Then tbxPart4.Focus()
            Case 4
                If tbxPart4.Text.Trim.Length >= 5 Then tbxPart5.Focus()
            Case Else
                ' The first four boxes hold five characters each, so the last box's target is the
                ' total length less 20.
                If tbxPart5.Text.Trim.Length >= oInfo.AppCon3(str_pKey) - 20 Then btnNext.Focus()
        End Select
        ' Any edit clears the error from the last attempt.
        imgError.Visible = False
        ' Next is shown only when the trimmed lengths add up to exactly AppCon3(str_pKey), so one
        ' character too many or too few hides it.
        btnNext.Visible = Convert.ToInt64(tbxPart1.Text.Trim.Length + tbxPart2.Text.Trim.Length + tbxPart3.Text.Trim.Length + tbxPart4.Text.Trim.Length + tbxPart5.Text.Trim.Length) = oInfo.AppCon3(str_pKey)
        If btnNext.Visible Then btnNext.Focus()

    End Sub

End Class
