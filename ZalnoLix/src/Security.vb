Namespace Security
    ''' <summary>
    ''' The product key shown on the activation screens: a digest of this machine's name, user domain,
    ''' processor count and operating system, as five dash-separated groups of hexadecimal digits.
    ''' </summary>
    Public Class FingerPrint
        Public Shared Function Value() As String
            Dim strMachine As String = Environment.MachineName & "|" & Environment.UserDomainName & "|" & Environment.ProcessorCount & "|" & Environment.OSVersion.ToString
            Using objMD5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                Dim strHash As String = BitConverter.ToString(objMD5.ComputeHash(Text.Encoding.UTF8.GetBytes(strMachine))).Replace("-", "")
                Return String.Join("-", Enumerable.Range(0, 5).Select(Function(i) strHash.Substring(i * 4, 4)))
            End Using
        End Function
    End Class
End Namespace
