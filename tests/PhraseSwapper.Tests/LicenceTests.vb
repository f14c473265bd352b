Imports System.Reflection
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports albeRia

' The licence library: the stored serial is checked, and a wrong one is never stored.
Public Class LicenceTests

    ''' <summary>
    ''' Company name the licence library is given in these tests; RegistrationRefusesAWrongSerial
    ''' checks that no key of this name appears under HKLM\Software after a refused serial.
    ''' </summary>
    Friend Const TestCompany As String = "PhraseSwapperTests"

    ''' <summary>
    ''' Each call builds a new licence description, so no test sees changes another test made to the
    ''' one it uses.
    ''' </summary>
    Friend Shared Function NewInfo() As tsInfo
        Dim oInfo As New tsInfo()
        oInfo.forCompany = TestCompany
        oInfo.forApplication = "Licence"
        oInfo.appKey("") = "SerialNo"
        oInfo("") = "PhraseSwapper"
        oInfo.AppCon2("") = 13
        oInfo.AppCon3("") = 23
        oInfo.UseHash("") = "SHA1"
        Return oInfo
    End Function

    <Fact>
    Public Sub IsValidIsFalseWithNoStoredSerial()
        Dim oInfo As tsInfo = NewInfo()
        ' With nothing stored for this company and application, the stored serial reads back as
        ' the trial text, and the check built on it fails.
        Assert.Equal("Trial Edition", oInfo.GetSerialNo())
        Assert.False(New tsGoInfo(oInfo).isValid())
    End Sub

    <Fact>
    Public Sub RegistrationRefusesAWrongSerial()
        Dim dlg As New About(NewInfo())
        dlg.Show()
        ' A made-up serial: four five-letter parts and a three-letter fifth, which the dialog must
        ' refuse.
        For Each tbx As MaskedTextBox In {dlg.tbxPart1, dlg.tbxPart2, dlg.tbxPart3, dlg.tbxPart4}
            tbx.Text = "ABCDE"
        Next
        dlg.tbxPart5.Text = "FGH"
        ' PerformClick does nothing when the button cannot be selected, so the protected OnClick
        ' is called by reflection to raise Click either way.
        GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg.btnNext, {EventArgs.Empty})

        Assert.True(dlg.imgError.Visible)
        Assert.True(dlg.tbxPart1.Visible)
        Assert.Null(Registry.LocalMachine.OpenSubKey("Software\" & TestCompany))
        dlg.Close()
    End Sub

    <Fact>
    Public Sub SignedHashVerifiesAndAChangedHashDoesNot()
        Dim oDSA As New DSACryptoServiceProvider()
        Dim bHash() As Byte = New SHA1CryptoServiceProvider().ComputeHash(Text.Encoding.Unicode.GetBytes("phrase"))
        Dim bSigned() As Byte = tsGoInfo.DSASignHash(bHash, oDSA.ExportParameters(True), "SHA1")

        Assert.True(tsGoInfo.DSAVerifyHash(bHash, bSigned, oDSA.ExportParameters(False), "SHA1"))
        ' Flipping the lowest bit of the first byte changes the hash, so the same signature must
        ' no longer verify against it.
        bHash(0) = CByte(bHash(0) Xor 1)
        Assert.False(tsGoInfo.DSAVerifyHash(bHash, bSigned, oDSA.ExportParameters(False), "SHA1"))
    End Sub

End Class
