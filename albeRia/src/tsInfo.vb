Option Compare Text

Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

Public Class tsInfo
    ''' <summary>
    ''' RC2 key and IV, fixed in New and replaceable through RC2_b1 and RC2_b2. They are read back
    ''' only through KI1 and KI2 with the matching access string.
    ''' </summary>
    Private bKeys As Byte()
    Private bIV() As Byte
    ''' <summary>
    ''' Characters a serial may contain. The indexes produced by PickChars and RndChars point into
    ''' this string.
    ''' </summary>
    Private strSerialNoChars As String = ""
    ''' <summary>
    ''' Access string that the guarded members compare their argument with. Under Option Compare
    ''' Text the match ignores case.
    ''' </summary>
    Private str_pKey As String = ""
    Private strApplName As String = ""
    Private strHashMethod As String = ""
    ''' <summary>
    ''' Number of characters embedded in a serial, exposed as AppCon2.
    ''' </summary>
    Private iSNRand As Integer = 0
    ''' <summary>
    ''' Total serial length, exposed as AppCon3 and used by GetSerialNo to accept a stored value.
    ''' </summary>
    Private iSNet As Integer = 0
    ''' <summary>
    ''' Registry value name. strCompany and strForApplication name the subkeys under HKLM\Software
    ''' that hold it.
    ''' </summary>
    Private strRegKey As String = ""
    Private strForApplication As String = ""
    Private strCompany As String = ""

#Region " Properties "
    ''' <summary>
    ''' Default property, so obj(key) reads the application name. The getter returns Nothing unless
    ''' strInfo matches str_pKey, while the setter stores any value without a check. UseHash,
    ''' AppCon2, AppCon3 and appKey follow the same pattern, and the integer getters return 0 on a
    ''' mismatch, which makes isValid fail its count check.
    ''' </summary>
    Default Public Property AppCon1(ByVal strInfo As String) As String
        Get
            If strInfo = str_pKey Then
                Return strApplName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            strApplName = Value
        End Set
    End Property
    ''' <summary>
    ''' Algorithm name passed to tsGoInfo._SetCrypto, which looks only at its first four characters.
    ''' </summary>
    Public Property UseHash(ByVal strInfo As String) As String
        Get
            If strInfo = str_pKey Then
                Return strHashMethod
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            strHashMethod = Value
        End Set
    End Property
    Public Property AppCon2(ByVal strInfo As String) As Integer
        Get
            If strInfo = str_pKey Then
                Return iSNRand
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            iSNRand = Value
        End Set
    End Property
    Public Property AppCon3(ByVal strInfo As String) As Integer
        Get
            If strInfo = str_pKey Then
                Return iSNet
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            iSNet = Value
        End Set
    End Property
    Public Property appKey(ByVal strInfo As String) As String
        Get
            If strInfo = str_pKey Then
                Return strRegKey
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            strRegKey = Value
        End Set
    End Property
    Public Property forCompany() As String
        Get
            Return strCompany
        End Get
        Set(ByVal Value As String)
            strCompany = Value
        End Set
    End Property
    Public Property forApplication() As String
        Get
            Return strForApplication
        End Get
        Set(ByVal Value As String)
            strForApplication = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the charset only when strInfo matches; otherwise the call does nothing.
    ''' </summary>
    Public WriteOnly Property UseCharSet(ByVal strInfo As String) As String
        Set(ByVal Value As String)
            If strInfo = str_pKey Then
                strSerialNoChars = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' A mismatched access string gets 99 instead of the real length.
    ''' </summary>
    Friend ReadOnly Property CharSetLen(ByVal strInfo As String) As Integer
        Get
            If strInfo = str_pKey Then
                Return strSerialNoChars.Length
            Else
                Return 99
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns one charset character, or "O" when the access string does not match or iChar is
    ''' outside the charset.
    ''' </summary>
    Friend ReadOnly Property ShowThisChar(ByVal strInfo As String, ByVal iChar As Integer) As String
        Get
            Dim strChar As String = "O"

            If strInfo = str_pKey Then
                If iChar >= 0 AndAlso iChar < strSerialNoChars.Length Then
                    strChar = strSerialNoChars.Substring(iChar, 1)
                End If
            End If

            Return strChar
        End Get
    End Property

#End Region

    'reads SN when in Registry
    Friend Function GetSerialNo(Optional ByVal strFmt As String = "", Optional ByVal intLength As Integer = 5) As String
        Dim str_Returned As String = "Trial Edition"
        Dim str_MSG As String = ""

        Try
            ' A missing subkey or value makes the chain throw. The exception is swallowed and
            ' str_MSG stays empty.
            str_MSG = Registry.LocalMachine.OpenSubKey("Software").OpenSubKey(strCompany).OpenSubKey(strForApplication).GetValue(strRegKey).ToString
        Catch ex As Exception
        End Try

        If str_MSG.Length = iSNet Then
            If strFmt.Length > 0 Then
                Dim strSNs() As String = Nothing
                Dim iLoopCtr As Integer = 0
                'simplifies the string
                Array.Resize(strSNs, str_MSG.Length / intLength)
                For iLoopCtr = strSNs.GetLowerBound(0) To strSNs.GetUpperBound(0)
                    If iLoopCtr <> strSNs.GetUpperBound(0) Then
                        strSNs(iLoopCtr) = str_MSG.Substring(iLoopCtr * intLength, intLength)
                    Else
                        strSNs(iLoopCtr) = str_MSG.Substring(iLoopCtr * intLength)
                    End If
                Next
                str_MSG = String.Join(strFmt, strSNs)
            End If

            str_Returned = str_MSG
        End If

        Return str_Returned
    End Function

    'stores SN where GetSerialNo reads it
    Friend Sub SetSerialNo(ByVal strSN As String)
        Registry.LocalMachine.CreateSubKey("Software").CreateSubKey(strCompany).CreateSubKey(strForApplication).SetValue(strRegKey, strSN)
    End Sub

    'selects the random characters
    'if IntSKipPosisions is nothing, then bChars is assumed to be unencrypted
    'if intSKipPositions is bdim'd, then bChar is assumed to be encrypted or tampered
    'if tampered, valid characters will be skipped
    Friend Function PickChars(ByVal strInfo As String, ByVal bEncoded As Byte(), Optional ByVal intSkipPos() As Integer = Nothing) As String
        Dim iLoopCtr As Integer
        Dim iPosition As Integer
        Dim iArrCtr As Integer = 0
        Dim iCharLocations() As Integer = Nothing
        Dim memCharSet As New IO.MemoryStream(System.Text.Encoding.Unicode.GetBytes(strSerialNoChars))
        Dim strValidFromChars As String = ""
        Dim strCharSection As String = ""

        ' A single -1 entry stands for no skips, since -1 is never a loop index.
        If intSkipPos Is Nothing Then
            ReDim intSkipPos(0)
            intSkipPos(0) = -1
        End If

        Try
            If strSerialNoChars.Length > 0 AndAlso Not (bEncoded Is Nothing OrElse bEncoded.Length <= 0) Then
                ' Sized for one index per byte pair.
                Array.Resize(iCharLocations, Convert.ToInt32(bEncoded.Length / 2))

                'the original string may be a string
                'converted to a byte array
                'but it will render in unEncoded form
                'as an array consisting of the same character
                'and a 0x00 value
                'so we ignore even array elements, and we use only the
                'odd numbered elements (remember we're counting from 0)
                For iLoopCtr = 0 To bEncoded.Length - 1 Step 2
                    If Array.IndexOf(intSkipPos, iLoopCtr) < 0 Then
                        ' The modulo keeps each index inside the charset, so BuildThisString uses
                        ' every one of them.
                        iPosition = bEncoded(iLoopCtr) Mod strSerialNoChars.Length
                        If (iArrCtr > iCharLocations.Length) Then
                            Array.Resize(iCharLocations, iCharLocations.Length + 1)
                        End If
                        iCharLocations(iArrCtr) = iPosition
                        iArrCtr += 1
                    End If
                Next

                strValidFromChars = BuildThisString(iCharLocations, strSerialNoChars)
            End If
        Catch ex As Exception
            strValidFromChars = ""
        End Try

        Return strValidFromChars
    End Function

    ''' <summary>
    ''' Same as tsGoInfo.BuildThisString: it returns the characters at the listed positions in list
    ''' order, or an empty string on any exception.
    ''' </summary>
    Private Function BuildThisString(ByVal intPositions() As Integer, ByVal strElligible As String) As String
        Dim strValidFromChars As String = ""
        Dim iLoopCtr As Integer

        Try
            If Not intPositions Is Nothing AndAlso _
                intPositions.Length > 0 AndAlso _
                Not strElligible Is Nothing AndAlso _
                strElligible.Length > 0 Then
                For iLoopCtr = 0 To intPositions.Length - 1
                    If intPositions(iLoopCtr) >= 0 AndAlso _
                        intPositions(iLoopCtr) <= strElligible.Length Then
                        strValidFromChars &= strElligible.Substring(intPositions(iLoopCtr), 1)
                    End If
                Next
            End If
        Catch ex As Exception
            strValidFromChars = ""
        End Try

        Return strValidFromChars
    End Function


#Region " RC2: Key and IV Methods "

    ''' <summary>
    ''' These setters take any array without the access check the getters apply.
    ''' tsGoInfo.MakeNewPair writes a generated pair through them.
    ''' </summary>
    Friend WriteOnly Property RC2_b1() As Byte()
        Set(ByVal Value As Byte())
            bKeys = Value
        End Set
    End Property
    Friend WriteOnly Property RC2_b2() As Byte()
        Set(ByVal Value As Byte())
            bIV = Value
        End Set
    End Property
    ''' <summary>
    ''' Key and IV for the RC2x branch of _SetCrypto; Nothing unless strInfo matches.
    ''' </summary>
    Friend ReadOnly Property KI1(ByVal strInfo As String) As Byte()
        Get
            Dim RC2_ReadB1 As Byte() = Nothing
            If strInfo = str_pKey Then
                RC2_ReadB1 = bKeys
            End If

            Return RC2_ReadB1
        End Get
    End Property
    Friend ReadOnly Property KI2(ByVal strInfo As String) As Byte()
        Get
            Dim RC2_ReadB2 As Byte() = Nothing
            If strInfo = str_pKey Then
                RC2_ReadB2 = bIV
            End If

            Return RC2_ReadB2
        End Get
    End Property

#End Region

#Region " New Entity - Class "
    ''' <summary>
    ''' Builds the charset by walking 9 to 50, skipping the 14 values in arrPositions and appending
    ''' each remaining value plus 40 as one ASCII character, which gives 28 characters. str_pKey
    ''' comes from the same table and offset as tsGoInfo's. The fixed 16-byte key and 8-byte IV pass
    ''' MakeNewPair's size check, so RC2x keeps them.
    ''' </summary>
    Public Sub New()
        'let's just predefine the serial no chars we'll be using
        'this here excludes some numbers,
        'some letters such as "I" and "O"
        'also punctuation
        Dim bIniVects() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}
        Dim bKeySeries() As Byte = {1, 2, 3, 4, 5, _
                                    6, 7, 8, 9, 10, _
                                    11, 12, 13, 14, 15, 16}
        Dim arrPositions() As Integer = {10, 16, 18, 19, 20, _
                                        21, 22, 23, 24, 33, _
                                        38, 39, 41, 47}
        Dim iPKeys() As Integer = {35, 36, 37, 38, 39, _
                                    40, 41, 42, 43, 44, _
                                    45, 46, 47, 48, 49, _
                                    50, 51, 52, 53}
        Dim bChar(0) As Byte
        Dim iLoopCtr As Integer

        bChar(0) = 0
        For iLoopCtr = 9 To 50
            'just avoid whatever you wouldn't want the user to see
            If Array.IndexOf(arrPositions, iLoopCtr) < 0 Then
                bChar(0) = Convert.ToByte(iLoopCtr + 40)
                strSerialNoChars &= System.Text.Encoding.ASCII.GetString(bChar)
            End If
        Next

        'predefined salt string
        For iLoopCtr = 0 To iPKeys.GetUpperBound(0)
            bChar(0) = Convert.ToByte(iPKeys(iLoopCtr) + 30)
            str_pKey &= System.Text.Encoding.ASCII.GetString(bChar)
        Next

        'we assign our initialization vectors and keys
        bIV = bIniVects
        bKeys = bKeySeries
    End Sub
#End Region

End Class
