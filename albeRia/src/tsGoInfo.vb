Option Compare Text

Imports System.Security.Cryptography

Public Class tsGoInfo
    ''' <summary>
    ''' Access string that tsInfo's guarded members compare their argument with. New builds it from
    ''' the same table and offset as tsInfo's constructor, so the two strings are equal and those
    ''' members return real values instead of their fallbacks.
    ''' </summary>
    Dim str_pKey As String = ""
    ''' <summary>
    ''' Candidate positions for embedded characters, in ascending order. When N characters are
    ''' embedded, the first N entries are used, which is why _GenSN and isValid accept only 1 to 13.
    ''' For N = 3 the positions are 0, 3 and 4.
    ''' </summary>
    Dim iLocBase() As Integer = {0, 3, 4, 6, 7, 10, 11, 13, 14, 16, 18, 21, 22}
    ''' <summary>
    ''' Configuration set once in New. Every method here reads the charset, lengths, algorithm and
    ''' RC2 key material through it, so it must be assigned before any other call.
    ''' </summary>
    Dim oInfo As tsInfo

#Region " Private Methods "
    ''' <summary>
    ''' Keeps oInfo's RC2 key and IV when they already have the 16-byte key and 8-byte IV sizes that
    ''' tsInfo's constructor gives them. Otherwise it stores the random pair the new provider
    ''' generated, and later RC2x encryptions in this object's lifetime use that pair.
    ''' </summary>
    Private Sub MakeNewPair()
        Dim rc2 As New RC2CryptoServiceProvider
        If oInfo.KI1(str_pKey).Length <> 16 OrElse oInfo.KI2(str_pKey).Length <> 8 Then
            oInfo.RC2_b1 = rc2.Key
            oInfo.RC2_b2 = rc2.IV
        End If
    End Sub

    ''' <summary>
    ''' Builds a serial in three steps. PickChars turns the hash bytes into charset characters, the
    ''' result is cut so the embedded characters fit in intSNLength, and EmbedThis inserts
    ''' strEmbedable at the first iLocBase positions. Example: 10 picked characters, 2 embedded
    ''' characters and intSNLength 10 keep 8 picked characters, and the embedded ones end up at
    ''' indexes 0 and 3 of the 10-character result.
    ''' </summary>
    Friend Function _GenSN(ByVal bBase() As Byte, ByVal strEmbedable As String, ByVal intSNLength As Integer) As String
        Dim iLoopCtr As Integer
        Dim iNumberOfThings As Integer
        Dim str_Return As String = ""

        iNumberOfThings = strEmbedable.Length
        Dim iPositions() As Integer = Nothing
        ' Positions are assigned only for 1 to 13 embedded characters, the count iLocBase holds.
        If iNumberOfThings <= 13 AndAlso iNumberOfThings > 0 Then
            Array.Resize(iPositions, iNumberOfThings)
            Array.Copy(iLocBase, iPositions, iNumberOfThings)
        End If

        ' With no hash bytes the result stays an empty string.
        If Not bBase Is Nothing AndAlso bBase.Length > 0 Then
            str_Return = oInfo.PickChars(str_pKey, bBase)

            ' The cut keeps the first intSNLength minus embedded-count characters. A shorter
            ' picked string is passed on unchanged.
            If str_Return.Length > intSNLength - iNumberOfThings Then
                str_Return = str_Return.Substring(0, intSNLength - strEmbedable.Length)
            ElseIf str_Return.Length < intSNLength - iNumberOfThings Then
            End If

            str_Return = EmbedThis(str_Return, iPositions, strEmbedable.ToCharArray)
        End If

        Return str_Return
    End Function

    ''' <summary>
    ''' Checks a serial by regenerating it. The characters at the embedded positions are read back,
    ''' strFor is appended, and the text is hashed with strAlg. _GenSN then rebuilds the serial from
    ''' that hash with the same embedded characters and length. Because of Option Compare Text, the
    ''' final equality test ignores case.
    ''' </summary>
    Public Function isValid(ByVal strSN As String, ByVal strFor As String, ByVal intRndChars As Integer, Optional ByVal strAlg As String = "RC2") As Boolean
        Dim bHash() As Byte
        Dim iPositions() As Integer
        Dim iSNLength As Integer = strSN.Length
        iPositions = Nothing
        Dim bValid As Boolean
        Dim strBase As String = ""
        bHash = Nothing
        bValid = False

        ' Returns False without hashing when the embedded count is outside 1 to 13 or when the
        ' serial's length differs from the configured total that AppCon3 returns.
        If intRndChars <= 13 AndAlso intRndChars > 0 AndAlso strSN.Length = oInfo.AppCon3(str_pKey) Then
            Array.Resize(iPositions, intRndChars)
            Array.Copy(iLocBase, iPositions, intRndChars)
            ' Reading back works because EmbedThis inserts in ascending order, which leaves each
            ' embedded character at exactly its iLocBase index.
            Dim strEmbedded As String = BuildThisString(iPositions, strSN)
            strBase = strEmbedded & strFor
            bHash = _SetCrypto(strAlg, strBase)
            Dim strExpected As String = _GenSN(bHash, strEmbedded, strSN.Length)
            bValid = (strSN = strExpected)
        End If

        Return bValid
    End Function

    'checks the serial stored where tsInfo.GetSerialNo reads it, with the caller's settings in tsInfo
    Public Function isValid() As Boolean
        ' GetSerialNo is called without a format, so the stored value comes back without
        ' separators, in the layout isValid parses.
        Return isValid(oInfo.GetSerialNo())
    End Function

    Friend Function isValid(ByVal strSN As String) As Boolean
        ' Supplies the stored settings: the default property (application name) as strFor, AppCon2
        ' as the embedded count and UseHash as the algorithm. Each is passed str_pKey, so tsInfo
        ' returns its real values.
        Return isValid(strSN, oInfo(str_pKey), oInfo.AppCon2(str_pKey), oInfo.UseHash(str_pKey))
    End Function

    ''' <summary>
    ''' Concatenates the characters of strElligible at each listed position, in list order, skipping
    ''' positions that fail the range check. Any exception yields an empty string. Example:
    ''' positions {0, 3} over "AxyB" give "AB".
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

    ''' <summary>
    ''' Inserts chChars into strTarget, one character per position, in list order. If there are more
    ''' positions than characters, the array is enlarged and padded with spaces.
    ''' </summary>
    Private Function EmbedThis(ByVal strTarget As String, ByVal intPositions() As Integer, ByVal chChars() As Char) As String
        Dim str_Return As String = strTarget
        Dim iLoopCtr As Integer
        Dim str_part1 As String
        Dim str_part2 As String
        Dim iUB As Integer

        ' Sorting ascending means each insertion lands at its final index, because later inserts
        ' only shift text to its right. The sort reorders the caller's array in place.
        Array.Sort(intPositions)
        If intPositions.GetUpperBound(0) > chChars.GetUpperBound(0) Then
            iUB = chChars.GetUpperBound(0)
            Array.Resize(chChars, intPositions.Length)
            For iLoopCtr = iUB To chChars.Length - 1
                chChars(iLoopCtr) = Convert.ToChar(" ")
            Next
        End If
        If Not intPositions Is Nothing AndAlso _
            intPositions.Length > 0 Then
            For iLoopCtr = 0 To intPositions.Length - 1
                Select Case intPositions(iLoopCtr)
                    ' Position 0 prepends the character. Any other position splits the string
                    ' there and places the character between the halves, so a position beyond the
                    ' current length throws.
                    Case 0
                        str_Return = chChars(iLoopCtr).ToString & str_Return
                    Case Else
                        str_part1 = str_Return.Substring(0, intPositions(iLoopCtr))
                        str_part2 = str_Return.Substring(intPositions(iLoopCtr))

                        str_Return = str_part1 & chChars(iLoopCtr).ToString & str_part2
                End Select
            Next
        End If

        Return str_Return
    End Function

    ''' <summary>
    ''' Builds intNoChars random charset characters. For each one, it draws four cryptographic
    ''' random bytes, reads them as an unsigned 32-bit number and takes that modulo the charset
    ''' length. Example: 1000 with 28 characters gives index 1000 mod 28 = 20.
    ''' </summary>
    Friend Function RndChars(ByVal intNoChars As Integer) As String
        Dim iLoopCtr As Integer
        Dim iMaxChar As Integer
        Dim iChar As Integer
        Dim str_Return As String = ""
        Dim rng As New RNGCryptoServiceProvider
        Dim bRandom(3) As Byte

        iMaxChar = oInfo.CharSetLen(str_pKey) - 1
        For iLoopCtr = 1 To intNoChars
            rng.GetBytes(bRandom)
            ' Math.Max keeps the divisor at least 1. With an empty charset every index is 0, and
            ' ShowThisChar returns its "O" fallback.
            iChar = CInt(BitConverter.ToUInt32(bRandom, 0) Mod CUInt(Math.Max(iMaxChar, 0) + 1))
            str_Return &= oInfo.ShowThisChar(str_pKey, iChar)
        Next

        Return str_Return
    End Function

    ''' <summary>
    ''' Chooses by the first four characters of strAlg, matched without regard to case under Option
    ''' Compare Text. Names shorter than four characters return Nothing. Only the RC2x, SHA1 and
    ''' MD5x branches set a result; every other branch returns Nothing.
    ''' </summary>
    Friend Function _SetCrypto(ByVal strAlg As String, ByVal strData As String) As Byte()
        Dim bReturn() As Byte = Nothing

        If strAlg.Length >= 4 Then
            Dim oCrypto As ICryptoTransform
            Dim oRC2 As RC2CryptoServiceProvider
            Dim oDES As DESCryptoServiceProvider
            Dim oDSA As DSACryptoServiceProvider
            Dim oRSA As RSACryptoServiceProvider
            Dim oRNG As RNGCryptoServiceProvider
            Dim oTDES As TripleDESCryptoServiceProvider
            Dim oSHA1 As SHA1CryptoServiceProvider
            Dim oMD5 As MD5CryptoServiceProvider

            Select Case strAlg.Substring(0, 4)
                Case "RC2x"
                    oRC2 = New RC2CryptoServiceProvider
                    ' MakeNewPair runs first so the key and IV read next have RC2's sizes. While
                    ' they stay unchanged, the same input encrypts to the same bytes, which
                    ' isValid's regenerate-and-compare relies on.
                    MakeNewPair()
                    oCrypto = oRC2.CreateEncryptor(oInfo.KI1(str_pKey), oInfo.KI2(str_pKey))
                    bReturn = b_Encode(oCrypto, strData)
                    oRC2 = Nothing
                Case "DESx"
                    oDES = New DESCryptoServiceProvider
                    oDES = Nothing
                Case "DSAx"
                    oDSA = New DSACryptoServiceProvider
                    oDSA = Nothing
                Case "RSAx"
                    oRSA = New RSACryptoServiceProvider
                    oRSA = Nothing
                Case "RNGx"
                    oRNG = New RNGCryptoServiceProvider
                    oRNG = Nothing
                Case "tDES"
                    oTDES = New TripleDESCryptoServiceProvider
                    oTDES = Nothing
                Case "SHA1"
                    oSHA1 = New SHA1CryptoServiceProvider
                    ' Hashes the UTF-16 little-endian bytes of strData. SHA1 gives 20 bytes, so
                    ' PickChars makes 10 characters from them.
                    bReturn = oSHA1.ComputeHash(System.Text.Encoding.Unicode.GetBytes(strData))
                    oSHA1 = Nothing
                Case "MD5x"
                    oMD5 = New MD5CryptoServiceProvider
                    ' MD5 gives 16 bytes, so PickChars makes 8 characters from them.
                    bReturn = oMD5.ComputeHash(System.Text.Encoding.Unicode.GetBytes(strData))
                    oMD5 = Nothing
                Case Else
                    bReturn = Nothing
            End Select
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' Runs the string's UTF-16 bytes through the transform in one final-block call and returns the
    ''' output as Base64.
    ''' </summary>
    Private Function s64Encode(ByVal oCrypto As ICryptoTransform, ByVal strData As String) As String
        Dim str_Return As String
        Dim bData() As Byte = System.Text.Encoding.Unicode.GetBytes(strData)
        str_Return = Convert.ToBase64String(oCrypto.TransformFinalBlock(bData, 0, bData.Length))

        Return str_Return
    End Function

    Private Function s64Encode(ByVal oCrypto As ICryptoTransform, ByVal bData() As Byte) As String
        Dim str_Return As String = Convert.ToBase64String(oCrypto.TransformFinalBlock(bData, 0, bData.Length))

        Return str_Return
    End Function

    ''' <summary>
    ''' The Base64 decode sits outside the Try, so malformed Base64 throws, while a failing
    ''' transform yields an empty string.
    ''' </summary>
    Private Function s64Decode(ByVal oCrypto As ICryptoTransform, ByVal strData As String) As String
        Dim bData() As Byte = Convert.FromBase64String(strData)
        Dim str_Return As String = ""

        Try
            str_Return = System.Text.Encoding.Unicode.GetString(oCrypto.TransformFinalBlock(bData, 0, bData.Length))
        Catch ex As Exception
        End Try

        Return str_Return
    End Function

    Private Function s64Decode(ByVal oCrypto As ICryptoTransform, ByVal bData() As Byte) As String
        Dim str_Return As String = ""

        Try
            str_Return = System.Text.Encoding.Unicode.GetString(oCrypto.TransformFinalBlock(bData, 0, bData.Length))
        Catch ex As Exception
        End Try

        Return str_Return
    End Function

    ''' <summary>
    ''' Returns the raw transform output of the string's UTF-16 bytes. The RC2x branch of _SetCrypto
    ''' uses this overload.
    ''' </summary>
    Private Function b_Encode(ByVal oCrypto As ICryptoTransform, ByVal strData As String) As Byte()
        Dim bReturn() As Byte
        Dim bData() As Byte = System.Text.Encoding.Unicode.GetBytes(strData)
        bReturn = oCrypto.TransformFinalBlock(bData, 0, bData.Length)

        Return bReturn
    End Function

    Private Function b_Encode(ByVal oCrypto As ICryptoTransform, ByVal bData() As Byte) As Byte()
        Dim bReturn() As Byte = oCrypto.TransformFinalBlock(bData, 0, bData.Length)

        Return bReturn
    End Function

    ''' <summary>
    ''' Malformed Base64 throws here as well, while transform errors give Nothing.
    ''' </summary>
    Private Function b_Decode(ByVal oCrypto As ICryptoTransform, ByVal strData As String) As Byte()
        Dim bReturn() As Byte
        Dim bData() As Byte = Convert.FromBase64String(strData)
        bReturn = Nothing

        Try
            bReturn = oCrypto.TransformFinalBlock(bData, 0, bData.Length)
        Catch ex As Exception
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Transform errors give Nothing instead of propagating.
    ''' </summary>
    Private Function b_Decode(ByVal oCrypto As ICryptoTransform, ByVal bData() As Byte) As Byte()
        Dim bReturn() As Byte = Nothing

        Try
            bReturn = oCrypto.TransformFinalBlock(bData, 0, bData.Length)
        Catch ex As Exception
        End Try

        Return bReturn
    End Function
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Signs a hash already computed with HashAlg, so the imported parameters must include the
    ''' private key. Only CryptographicException becomes Nothing; other exceptions reach the caller.
    ''' </summary>
    Public Shared Function DSASignHash( _
                ByVal HashToSign() As Byte, _
                ByVal DSAKeyInfo As _
                System.Security.Cryptography.DSAParameters, _
                ByVal HashAlg As String) As Byte()

        Try
            Dim DSA As New System.Security.Cryptography.DSACryptoServiceProvider
            DSA.ImportParameters(DSAKeyInfo)
            Dim DSAFormatter As New System.Security.Cryptography.DSASignatureFormatter(DSA)

            DSAFormatter.SetHashAlgorithm(HashAlg)

            Return DSAFormatter.CreateSignature(HashToSign)
        Catch e As System.Security.Cryptography.CryptographicException
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Verifies a signature over a precomputed hash, for which public DSA parameters suffice. A
    ''' CryptographicException gives False.
    ''' </summary>
    Public Shared Function DSAVerifyHash( _
                ByVal HashValue() As [Byte], _
                ByVal SignedHashValue() As Byte, _
                ByVal DSAKeyInfo As _
                System.Security.Cryptography.DSAParameters, _
                ByVal HashAlg As String) As Boolean

        Try
            Dim DSA As New System.Security.Cryptography.DSACryptoServiceProvider
            DSA.ImportParameters(DSAKeyInfo)
            Dim DSADeformatter As New System.Security.Cryptography.DSASignatureDeformatter(DSA)

            DSADeformatter.SetHashAlgorithm(HashAlg)

            Return DSADeformatter.VerifySignature(HashValue, SignedHashValue)
        Catch e As System.Security.Cryptography.CryptographicException
            Return False
        End Try
    End Function
#End Region

#Region " Non-Shared Methods "

#Region " Substitution Cipher "
    ''' <summary>
    ''' Builds str_pKey from the same table and offset that tsInfo's constructor uses, so this
    ''' object can read tsInfo's guarded values. It then keeps objInfo, which every other instance
    ''' member dereferences.
    ''' </summary>
    Friend Sub New(ByVal objInfo As tsInfo)
        'i want to avoid using XML to store values for one - it's too easy to spoof
        'two, i want it to be more involved
        'three, XML doesn't secure my functions in the CLR (well, MSIL).
        'so...
        'we set a base key

        'pseudo-salt string - something not known to the Public (hence non-shared)
        Const iKEYSTART As Integer = 30
        Dim iKKeys() As Integer = {35, 36, 37, 38, 39, _
                                    40, 41, 42, 43, 44, _
                                    45, 46, 47, 48, 49, _
                                    50, 51, 52, 53}
        Dim bChar(0) As Byte
        Dim iLoopCtr As Integer

        bChar(0) = 0
        For iLoopCtr = 0 To iKKeys.GetUpperBound(0)
            bChar(0) = Convert.ToByte(iKKeys(iLoopCtr) + iKEYSTART)
            str_pKey &= System.Text.Encoding.ASCII.GetString(bChar)
        Next
        oInfo = objInfo
    End Sub
#End Region

#End Region

End Class
