Imports ZalnoLix.modDeclaration

''' <summary>
''' Shows the saved report at pdfPath, as ucESignature_Log's Report button opens it.
''' </summary>
Public Class File_Viewer

    Private Sub File_Viewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = strApplicationName
        lblFileName.Text = pdfPath
        If IO.File.Exists(pdfPath) Then
            webFile.Navigate(pdfPath & "#toolbar=0&navpanes=0&zoom=100%")
        Else
            MsgBox("UNABLE TO OPEN REPORT", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
