Imports System.ComponentModel
Imports System.IO
Imports ZalnoLix
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modStructures
Imports ZalnoLix.modReportFunctions

''' <summary>
''' Makes the report that Report_Builder prepared (ReportFormDataTable, Reports_DT and the other
''' Reports_* tables) through clsCreateReport_1_1 on bgwReport and shows it. It hosts ucESignature
''' when e-signature is on, and saves the report under ApplicationSetup.FilePath with SaveFile.
''' </summary>
Public Class Report_Viewer
    Private objWebBrowser As WebBrowser
    Private strReportFile As String = String.Empty

    Private Sub Report_Viewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = strApplicationName
        lblReportName.Text = "PLEASE WAIT ..."
        cmdESignature.Visible = (clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ESignature") & "") = "Y")
        cmdESignature.Enabled = False
        cmdSave.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        bgwReport.RunWorkerAsync()
    End Sub

    Private Sub bgwReport_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwReport.DoWork
        Dim objCreateReport As New clsCreateReport_1_1
        objCreateReport.CreateReport(Reports_DT.Rows(0)("ReportId"), "R", bgwReport)
    End Sub

    Private Sub bgwReport_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwReport.RunWorkerCompleted
        Me.Cursor = Cursors.Default
        lblReportName.Text = ReportFormDataTable.Rows(0)("ReportName") & ""
        If e.Error IsNot Nothing Then WriteErrorLogFile("Report_Viewer:- " & e.Error.Message)
        If Not File.Exists(pdfPath) Then
            MsgBox("UNABLE TO OPEN REPORT", MsgBoxStyle.Information)
            Exit Sub
        End If
        strReportFile = pdfPath
        cmdSave.Enabled = True
        cmdESignature.Enabled = True
        ' A workbook is opened by CreateReport itself; a PDF is shown here.
        If Path.GetExtension(strReportFile).ToLower = ".pdf" Then
            objWebBrowser = New WebBrowser
            pnlWebBrowser.Controls.Add(objWebBrowser)
            objWebBrowser.Dock = DockStyle.Fill
            objWebBrowser.Navigate(strReportFile & "#toolbar=0&navpanes=0&zoom=100%")
        End If
    End Sub

    Private Sub cmdESignature_Click(sender As Object, e As EventArgs) Handles cmdESignature.Click
        frmESignature = AddESignatureControl(Me)
        AddHandler frmESignature.cmdSaveClick, AddressOf ESignature_SaveClick
        frmESignature.Timer1.Enabled = True
        frmESignature.BringToFront()
        frmESignature.Visible = True
    End Sub

    ''' <summary>
    ''' Raised by ucESignature when the last level has signed and AutoSaveReport is on. The report
    ''' is made again so that it carries the signatures, then saved.
    ''' </summary>
    Private Sub ESignature_SaveClick(sender As Object, e As EventArgs)
        Dim objCreateReport As New clsCreateReport_1_1
        objCreateReport.CreateReport(Reports_DT.Rows(0)("ReportId"), "R", New BackgroundWorker)
        strReportFile = pdfPath
        If SaveReport() = String.Empty Then MsgBox("UNABLE TO SAVE REPORT", MsgBoxStyle.Information)
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim strFileName As String = SaveReport()
        If strFileName = String.Empty Then
            MsgBox("UNABLE TO SAVE REPORT", MsgBoxStyle.Information)
        Else
            MsgBox("REPORT SAVED: " & strFileName, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Copies the report to the name SaveFile builds under ApplicationSetup.FilePath; a workbook
    ''' keeps its .xlsx extension. Returns the new path, or "" when nothing was saved.
    ''' </summary>
    Public Function SaveReport() As String
        Try
            If Not File.Exists(strReportFile) Then Return String.Empty
            Dim strFileName As String = SaveFile(ApplicationSetup_DT.Rows(0)("FilePath"))
            If strFileName = String.Empty Then Return String.Empty
            If Path.GetExtension(strReportFile).ToLower = ".xlsx" Then strFileName = Replace(strFileName, ".pdf", ".xlsx")
            File.Copy(strReportFile, strFileName, True)
            Return strFileName
        Catch ex As Exception
            WriteErrorLogFile("Report_Viewer SaveReport:- " & ex.Message)
            Return String.Empty
        End Try
    End Function

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub Report_Viewer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Report_Builder.tmrFocus.Enabled = True
    End Sub

End Class
