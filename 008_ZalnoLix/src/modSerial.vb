''' <summary>
''' The licence arithmetic CheckApplicationSetup and AldeBex's activation screens compare with the stored
''' ActivationKey: the product key's first five characters read as base 36, and the serial of a number.
''' </summary>
Public Module modSerial
    Private Const strBase36Digits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    Public Function FromBase36(ByVal strValue As String) As Long
        FromBase36 = 0
        For Each chrDigit As Char In strValue.ToUpper
            FromBase36 = FromBase36 * 36 + strBase36Digits.IndexOf(chrDigit)
        Next
    End Function

    ''' <summary>Four groups of five characters of the number's SHA-256 digest, e.g. "1F3A9-...".</summary>
    Public Function SerialFromKey(ByVal lngKey As Long) As String
        Using objSHA As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            Dim strHash As String = BitConverter.ToString(objSHA.ComputeHash(Text.Encoding.ASCII.GetBytes(lngKey.ToString))).Replace("-", "")
            Return String.Join("-", Enumerable.Range(0, 4).Select(Function(i) strHash.Substring(i * 5, 5)))
        End Using
    End Function
End Module
