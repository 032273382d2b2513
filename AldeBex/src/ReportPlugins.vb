' Lets the user pick a SQL Server source and a client code, then runs that client's stored T-SQL
' script against the chosen server. On load the form fills the source dropdown from Source_Config
' rows of type SQL and starts Timer1. The timer's first tick turns itself off and reads
' ApplicationSetup from the config SQLite database while the wait control is shown. The update
' button checks the input, fetches the client's command text from ReportPlugin, splits it into
' batches at GO lines and runs each batch on one open connection. The image-resizing routine
' shares no state with the rest.
Imports System.Data.SQLite
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports AldeBex_Class
Public Class ReportPlugins

    Private myReader As SQLiteDataReader
    Private myDatatable As DataTable
    ''' <summary>
    ''' Both the update handler and the timer tick overwrite this table, so it holds the result of
    ''' whichever of them ran last.
    ''' </summary>
    Private MyDisplayDataTable As DataTable
    ''' <summary>
    ''' Created on load and then shown or hidden only by the timer tick.
    ''' </summary>
    Private frmWait As ucWait
    Private MyDataSet As DataSet
    Private strQuery As String

    Private Sub Application_Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call FormSettings(Me)
        frmWait = AddPleaseWaitControl(Me)
        ' Enabling the timer defers the ApplicationSetup read to the first tick, and that tick
        ' disables the timer so the read happens once.
        Timer1.Enabled = True

        strQuery = "select SourceId,SourceAlias from Source_Config where SourceType='SQL'"
        PopulateDropDown(strQuery, cmbSource, strConfigDBName, Me.Text)

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim sqlserverconnection As String = ""

        ' A SelectedIndex of -1 or 0 both fail this test, so the first dropdown entry can never be
        ' used as a source.
        If Not cmbSource.SelectedIndex > 0 Then
            MsgBox("PLEASE SELECT SOURCE FROM LIST", MsgBoxStyle.Information)
            cmbSource.Focus()
            Exit Sub
        End If

        If txtClientCode.Text.Trim() = String.Empty Then
            MsgBox("PLEASE ENTER CLIENT CODE", MsgBoxStyle.Information)
            txtClientCode.Focus()
            Exit Sub
        End If

        ' Doubling single quotes keeps the client code inside the SQL literal, so O'Neil is sent
        ' as 'O''Neil'. Only the first matching row's Command is used further down.
        MyDisplayDataTable = GetSQLiteDataTable("select ClientCode,Command from ReportPlugin where ClientCode='" + txtClientCode.Text.Trim().Replace("'", "''") + "'", strConfigDBName, True, Nothing)
        If MyDisplayDataTable.Rows.Count = 0 Then
            MsgBox("PLEASE ENTER VALID CLIENT CODE")
            Exit Sub
        Else
            Dim plugin As String
            If MyDisplayDataTable.Rows.Count > 0 Then
                myDatatable = Nothing
                sqlserverconnection = GetSqlconnectionString(cmbSource.SelectedValue, True, Nothing)

                'REGEX
                plugin = MyDisplayDataTable.Rows(0).Item("Command")
                ' Multiline makes ^ and $ match at each line break, so only a line holding nothing
                ' but GO, in any case, ends a batch. "CREATE TABLE a(x int)" + newline + "GO" +
                ' newline + "INSERT ..." yields two batches, while GOTO or a GO inside a line does
                ' not split.
                Dim mainScripts As IEnumerable(Of String) = Regex.Split(plugin, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                Using cn As New SqlConnection(sqlserverconnection)
                    cn.Open()

                    For Each script As String In mainScripts
                        ' Splitting on a leading or trailing GO line leaves blank pieces, which
                        ' are skipped.
                        If script.Trim() <> "" Then
                            Using cmd As New SqlCommand(script, cn)

                                Try
                                    cmd.ExecuteNonQuery() 'run T-SQL

                                Catch excp As SqlException
                                    Dim text_to_report As String = script
                                    If text_to_report.Length > 100 Then
                                        text_to_report = text_to_report.Substring(0, 100) & " ..." & vbLf & "..."
                                    End If
                                    ' No transaction wraps the loop, so batches that ran before
                                    ' the failing one stay applied when this exits.
                                    MsgBox(excp.Message)
                                    Exit Sub
                                End Try
                            End Using
                        End If
                    Next

                    cn.Close()
                End Using
                MsgBox("COMMAND UPDATED SUCCESSFULLY")
            End If
        End If


    End Sub
    ''' <summary>
    ''' With enforceRatio the single scale is min(maxW/origW, maxH/origH). An 800x400 image into
    ''' 200x200 gives min(0.25, 0.5) = 0.25 and draws it at 200x100. With addPadding the canvas
    ''' stays 200x200 with a white fill and topOffset (200-100)/2 = 50; without it the canvas
    ''' shrinks to 200x100. Without enforceRatio the image is stretched to the full maximum size.
    ''' </summary>
    Sub ResizeImage(ByVal originalPath As String, ByVal originalFileName As String, ByVal newPath As String, ByVal newFileName As String, ByVal maximumWidth As Integer, ByVal maximumHeight As Integer, ByVal enforceRatio As Boolean, ByVal addPadding As Boolean)
        Dim processedImage As Bitmap = Nothing
        Dim renderedGraphic As Graphics
        Dim originalImage As Image = Image.FromFile(originalPath)
        Dim encoders As System.Drawing.Imaging.ImageCodecInfo()
        encoders = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        Dim ratioEncoder As System.Drawing.Imaging.EncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
        ' Sets JPEG-style quality to its maximum of 100 for the encoder passed to Save.
        ratioEncoder.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CType(100, Int64))

        Dim newWidth As Integer = maximumWidth
        Dim newHeight As Integer = maximumHeight
        Dim scaledWidth As Integer = maximumWidth
        Dim scaledHeight As Integer = maximumHeight
        Dim leftOffset As Integer = 0
        Dim topOffset As Integer = 0

        Try
            If enforceRatio = True Then
                Dim widthRatio As Double = maximumWidth / originalImage.Width
                Dim heightRatio As Double = maximumHeight / originalImage.Height
                Dim ratioToEnforce As Double = If(widthRatio < heightRatio, widthRatio, heightRatio)

                ' Assigning a Double to an Integer rounds to the nearest whole pixel.
                scaledHeight = originalImage.Height * ratioToEnforce
                scaledWidth = originalImage.Width * ratioToEnforce

                If (addPadding = True) Then
                    leftOffset = (maximumWidth - (originalImage.Width * ratioToEnforce)) / 2
                    topOffset = (maximumHeight - (originalImage.Height * ratioToEnforce)) / 2
                Else
                    newWidth = scaledWidth
                    newHeight = scaledHeight
                End If

            End If

            processedImage = New Bitmap(newWidth, newHeight)
            renderedGraphic = Graphics.FromImage(processedImage)

            If enforceRatio AndAlso addPadding Then
                renderedGraphic.Clear(Color.White)
            End If

            renderedGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            renderedGraphic.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            renderedGraphic.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            renderedGraphic.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            renderedGraphic.DrawImage(originalImage, leftOffset, topOffset, scaledWidth, scaledHeight)
            ' The output file name is joined to newPath with a backslash, and the second encoder
            ' in the installed list is used.
            processedImage.Save(newPath + "\" + newFileName, encoders(1), ratioEncoder)

            renderedGraphic.Dispose()

        Catch exx As Exception
            MsgBox(exx.Message, MsgBoxStyle.Information)

        Finally
            ' processedImage is still Nothing when an exception happens before the bitmap is
            ' created.
            If processedImage IsNot Nothing Then
                processedImage.Dispose()
            End If
            originalImage.Dispose()
        End Try

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Disabling the timer first stops the tick from running again while this work is in
        ' progress.
        Timer1.Enabled = False
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)

        Try
            MyDisplayDataTable = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)

            ' Every exit path hides the wait control again.
            If IsNothing(MyDisplayDataTable) Then
                DisplayPleaseWaitControl(frmWait, False)
                Exit Sub
            End If

        Catch ex As Exception
            Call Delay(1)
            DisplayPleaseWaitControl(frmWait, False)
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Exit Sub
        End Try

        DisplayPleaseWaitControl(frmWait, False)


    End Sub
End Class
