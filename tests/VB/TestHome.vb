Imports System.IO

''' <summary>
''' The programs read and write beside their exe (Application.StartupPath), which under dotnet test is the
''' test host's folder. Prepare copies what the build placed in bin/ (Data, Logo, MenuIcons ...) there once.
''' </summary>
Public Module TestHome
    Private blnPrepared As Boolean = False

    Public ReadOnly Property RepoBin As String
        Get
            Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(New Uri(GetType(TestHome).Assembly.CodeBase).LocalPath), "..", "..", "..", "..", "..", "bin"))
        End Get
    End Property

    Public Function Prepare() As String
        Dim strHome As String = System.Windows.Forms.Application.StartupPath
        If Not blnPrepared Then
            For Each strFolder As String In {"Data", "Logo", "MenuIcons", "Images", "Sample"}
                Dim strSource As String = Path.Combine(RepoBin, strFolder)
                If Not Directory.Exists(strSource) Then Continue For
                For Each strFile As String In Directory.GetFiles(strSource, "*", SearchOption.AllDirectories)
                    Dim strTarget As String = Path.Combine(strHome, strFolder, strFile.Substring(strSource.Length + 1))
                    Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
                    File.Copy(strFile, strTarget, True)
                Next
            Next
            blnPrepared = True
        End If
        Return strHome
    End Function
End Module
