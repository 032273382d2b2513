Imports System.IO
Imports System.Net
Imports ZalnoLix
Imports ZalnoLix.modAudit
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSQLite
Imports AldeBex_Functions

''' <summary>
''' Imports CSV data for one source id, given as the first command-line argument. Load checks that
''' argument and arms tmrLoad, and the tick does all the work before ending the process. For each
''' Source_Config_Files row, the tick gathers files into a CSV_FILE folder under the startup path,
''' either by DownloadFtpDirectory or by moving or copying them from a folder. It then inserts every
''' row newer than LastDataLogDateTime into the SQL table CSV_Data and writes the newest inserted
''' datetime back to the SQLite config. Class fields such as strLastLogDatetime, MyCSVLogData and
''' MyDataTable carry state from one file to the next.
''' </summary>
Public Class CSV_Schedular
    Dim strArgumentsParameter As String
    Dim strQuery As String
    Dim strColString As String
    Dim strValueString As String
    Dim MySource_Config_DataTable As DataTable
    Dim MySource_Config_Files_DataTable As DataTable
    Dim MyCSVDataTable As DataTable
    Dim MyCSVDateTime As Date
    Dim strStep As String
    Dim MyCSVLogData As DataTable
    Dim MyDataTable As DataTable
    Dim objFiles() As String
    Dim strFilePath As String
    Dim st
    Dim intColLoopIndex As Integer
    ''' <summary>
    ''' Starts as the file row's stored LastDataLogDateTime and moves forward to each inserted row's
    ''' datetime. It is written back once a file is finished.
    ''' </summary>
    Dim strLastLogDatetime As String
    Dim intDataLogLoopIndex As Long
    ''' <summary>
    ''' Passed to every UpdateScheduleLog call as the log name.
    ''' </summary>
    Dim FileName As String = "Schedule"

    ''' <summary>
    ''' Only the first argument is used. The timer is enabled before the checks, but End stops the
    ''' process when the argument is missing or not numeric, so the tick never fires in that case.
    ''' The empty Catch discards any other exception raised here.
    ''' </summary>
    Private Sub CSV_Schedular_Load(sender As Object, e As EventArgs) Handles Me.Load
        UpdateScheduleLog("CSV SCHEDULE LOADED: " & TranslateDateTime(Now), FileName)
        Try
            For Each st As String In My.Application.CommandLineArgs
                strArgumentsParameter = st.ToString
                ' Enabling the timer puts the import off until Load has returned.
                tmrLoad.Enabled = True
                Exit For
            Next
            If strArgumentsParameter Is Nothing Then
                UpdateScheduleLog("CSV SCHEDULE UNABLE TO FIND SourceId as Parameter", FileName)
                End
            End If
            Dim lngSourceId As Long
            ' Only checks the format. The raw string, not lngSourceId, is what tmrLoad_Tick puts
            ' into its queries.
            If Not Long.TryParse(strArgumentsParameter, lngSourceId) Then
                UpdateScheduleLog("CSV SCHEDULE INVALID SourceId as Parameter", FileName)
                End
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrLoad_Tick(sender As System.Object, e As System.EventArgs) Handles tmrLoad.Tick
        ' Disabled at once so the import runs a single time.
        tmrLoad.Enabled = False
        UpdateScheduleLog("CSV SCHEDULE ON: " & TranslateDateTime(Now), FileName)
        ' Rows(0) of this table is read later for SourceFileAction, CSV_Separator, DateTimeCol and
        ' SourceId, so a matching row is expected.
        strQuery = "SELECT * FROM Source_Config WHERE SourceId=" & strArgumentsParameter
        MySource_Config_DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
        strQuery = "SELECT * FROM Source_Config_Files WHERE SourceId=" & strArgumentsParameter
        MySource_Config_Files_DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
        ' Only Nothing is checked here. An empty table skips the loop, and the process ends.
        If MySource_Config_Files_DataTable Is Nothing Then
            UpdateScheduleLog("UNABLE TO FIND RECORDS FOR Source_Config_Files", FileName)
            End
        End If

        For r = 0 To MySource_Config_Files_DataTable.Rows.Count - 1
            ' A non-empty FTP_URL selects the FTP branch. Otherwise FilePath is read as a folder
            ' to read from.
            If MySource_Config_Files_DataTable.Rows(r).Item("FTP_URL").ToString <> String.Empty Then
                Dim credentials As NetworkCredential = New NetworkCredential(MySource_Config_Files_DataTable.Rows(r).Item("FTP_UserName").ToString(), MySource_Config_Files_DataTable.Rows(r).Item("FTP_Password").ToString())
                Try
                    If Not System.IO.Directory.Exists(Application.StartupPath & "\CSV_FILE") Then
                        System.IO.Directory.CreateDirectory(Application.StartupPath & "\CSV_FILE")
                    End If
                Catch ex As Exception
                    UpdateScheduleLog(Application.StartupPath & "\CSV_FILE UNABLE TO CREATE:- " & ex.Message, FileName)
                    Continue For
                End Try
                DownloadFtpDirectory(MySource_Config_Files_DataTable.Rows(r).Item("FTP_URL").ToString() & MySource_Config_Files_DataTable.Rows(r).Item("FilePath").ToString(), credentials,
                                    Application.StartupPath & "\CSV_FILE")
                ' Lists every file now in CSV_FILE, including files staged earlier that are still
                ' there.
                objFiles = Directory.GetFiles(Application.StartupPath & "\CSV_FILE")
            Else

                ' Set only in this branch. It is also the path shown in the move-failure log
                ' below.
                strFilePath = MySource_Config_Files_DataTable.Rows(r).Item("FilePath")
                ' Check if we can connect to the network drive
                If Not System.IO.Directory.Exists(strFilePath) Then
                    UpdateScheduleLog(strFilePath & " FOLDER NOT FOUND", FileName)
                    Continue For
                End If

                objFiles = Directory.GetFiles(MySource_Config_Files_DataTable.Rows(r).Item("FilePath"))
            End If

            ' For a folder source, each file is first staged into CSV_FILE. For an FTP source, the
            ' file is already there.
            For Each File As String In objFiles
                If MySource_Config_Files_DataTable.Rows(r).Item("FTP_URL").ToString = String.Empty Then
                    Try
                        'Local folder
                        If Not System.IO.Directory.Exists(Application.StartupPath & "\CSV_FILE") Then
                            System.IO.Directory.CreateDirectory(Application.StartupPath & "\CSV_FILE")
                        End If
                        ' The staged name is the upper-cased file name, so "data.csv" becomes
                        ' "CSV_FILE\DATA.CSV". Any earlier copy is deleted first because File.Move
                        ' fails when the target exists.
                        If System.IO.File.Exists(Application.StartupPath & "\CSV_FILE\" & System.IO.Path.GetFileName(File.ToUpper())) Then
                            System.IO.File.Delete(Application.StartupPath & "\CSV_FILE\" & System.IO.Path.GetFileName(File.ToUpper()))
                        End If
                        ' "M" moves the file out of the source folder. Any other value copies it
                        ' with overwrite.
                        If MySource_Config_DataTable.Rows(0).Item("SourceFileAction").ToString = "M" Then
                            System.IO.File.Move(File, Application.StartupPath & "\CSV_FILE\" & System.IO.Path.GetFileName(File.ToUpper()))
                        Else
                            System.IO.File.Copy(File, Application.StartupPath & "\CSV_FILE\" & System.IO.Path.GetFileName(File.ToUpper()), True)
                        End If

                    Catch ex As Exception
                        UpdateScheduleLog(strFilePath & " UNABLE TO MOVE:- " & ex.Message, FileName)
                        UpdateScheduleLog(strArgumentsParameter & " Parameter " & MySource_Config_DataTable.Rows.Count, FileName)
                        Continue For
                    End Try
                End If

                ' Reads the staged file using the source's configured separator.
                MyCSVDataTable = CSVToDataTable(Application.StartupPath & "\CSV_FILE\" & System.IO.Path.GetFileName(File.ToUpper()), MySource_Config_DataTable.Rows(0).Item("CSV_Separator"), 0)
                If MyCSVDataTable Is Nothing Then
                    UpdateScheduleLog(File.ToString & " UNABLE TO READ", FileName)
                    ' Disposes tables still held in the fields from an earlier file before going
                    ' on.
                    If Not MyDataTable Is Nothing Then MyDataTable.Dispose()
                    If Not MyCSVLogData Is Nothing Then MyCSVLogData.Dispose()
                    If Not MyCSVDataTable Is Nothing Then MyCSVDataTable.Dispose()
                    Continue For
                End If

                ' Check Datalogging Continuty
                strLastLogDatetime = MySource_Config_Files_DataTable.Rows(r)("LastDataLogDateTime") & ""
                ' The & "" on the line above turns a DBNull LastDataLogDateTime into an empty
                ' string, which means no earlier import.
                UpdateScheduleLog(strLastLogDatetime, FileName)

                If strLastLogDatetime <> String.Empty Then
                    Try
                        ' Builds a DataTable.Select filter such as "LogTime > '...'" when
                        ' DateTimeCol is LogTime. CopyToDataTable throws when no row matches, so a
                        ' file with nothing newer goes to the Catch and is skipped.
                        strQuery = MySource_Config_DataTable.Rows(0)("DateTimeCol").ToString & " > '" & TranslateDateTime(strLastLogDatetime) & "'"
                        MyCSVLogData = MyCSVDataTable.Select(strQuery).CopyToDataTable
                    Catch ex As Exception
                        UpdateScheduleLog(File.ToString & vbNewLine & ex.Message, FileName)
                        If Not MyDataTable Is Nothing Then MyDataTable.Dispose()
                        If Not MyCSVLogData Is Nothing Then MyCSVLogData.Dispose()
                        If Not MyCSVDataTable Is Nothing Then MyCSVDataTable.Dispose()
                        Continue For
                    End Try
                Else
                    ' With no stored datetime, every row is imported. MyCSVLogData then refers to
                    ' the same table as MyCSVDataTable.
                    MyCSVLogData = MyCSVDataTable
                End If

                ' The return value is discarded. The inserts below use strSQlConnectionString.
                Call GetSqlconnectionString(MySource_Config_DataTable.Rows(0).Item("SourceId").ToString, False, Nothing)
                ' Lists CSV_Data's column names in table order.
                strQuery = "Select column_name from information_schema.columns where table_name='" & "CSV_Data" & "' order by ordinal_position"
                MyDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, Nothing)
                If MyDataTable Is Nothing Then
                    UpdateScheduleLog("UNABLE TO GET CSV_Data COL COUNT", FileName)
                    If Not MyDataTable Is Nothing Then MyDataTable.Dispose()
                    If Not MyCSVLogData Is Nothing Then MyCSVLogData.Dispose()
                    If Not MyCSVDataTable Is Nothing Then MyCSVDataTable.Dispose()
                    Continue For
                End If

                ' CSV_Data must have two more columns than the CSV. A 5-column CSV needs 7 table
                ' columns: column 0 is left out, column 1 gets UnitId and columns 2 to 6 get the
                ' five fields. GoTo NextFile skips the LastDataLogDateTime write-back.
                If MyDataTable.Rows.Count - 2 <> MyCSVLogData.Columns.Count Then
                    UpdateScheduleLog("SQL DB STRUTURE AND CSV FILE COL COUNT MISMATCH", FileName)
                    If Not MyDataTable Is Nothing Then MyDataTable.Dispose()
                    If Not MyCSVLogData Is Nothing Then MyCSVLogData.Dispose()
                    If Not MyCSVDataTable Is Nothing Then MyCSVDataTable.Dispose()
                    GoTo NextFile
                End If

                strColString = String.Empty
                ' Starts at 1 so the first table column is left out of the INSERT list.
                For intColLoopIndex = 1 To MyDataTable.Rows.Count - 1
                    If strColString <> String.Empty Then strColString = strColString & ","
                    strColString = strColString & "[" & MyDataTable.Rows(intColLoopIndex)("column_name") & "]"
                Next

                strColString = "INSERT INTO CSV_Data (" & strColString & ")"
                ' Each CSV row becomes its own INSERT statement.
                For intDataLogLoopIndex = 0 To MyCSVLogData.Rows.Count - 1
                    ' Kept so that a failed insert can put the last-logged datetime back.
                    Dim strPrevLogDatetime As String = strLastLogDatetime
                    Try
                        strValueString = String.Empty
                        ' strStep records how far the row got, for the error log at the end of the
                        ' row loop.
                        strStep = "1"
                        For intColLoopIndex = 0 To MyCSVLogData.Columns.Count - 1
                            strStep = intColLoopIndex
                            Try
                                If strValueString <> String.Empty Then strValueString = strValueString & ","
                                ' Only the column named by DateTimeCol gets date handling. Every
                                ' other field is inserted as quoted text.
                                If MyCSVLogData.Columns(intColLoopIndex).ColumnName.ToString = MySource_Config_DataTable.Rows(0)("DateTimeCol").ToString Then
                                    ' A value in day/month/year hours:minutes:seconds form is
                                    ' rewritten as year-month-day with the same time.
                                    If Date.TryParseExact(MyCSVLogData.Rows(intDataLogLoopIndex).Item(intColLoopIndex), "dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, MyCSVDateTime) Then
                                        strStep = strStep & "-1"
                                        MyCSVLogData.Rows(intDataLogLoopIndex).Item(intColLoopIndex) = MyCSVDateTime.ToString("yyyy-MM-dd HH:mm:ss")
                                    End If
                                    ' A value that is still not a date sends the row to LineSkip.
                                    ' Nothing is inserted and nothing is logged.
                                    If IsDate(MyCSVLogData.Rows(intDataLogLoopIndex).Item(intColLoopIndex)) = False Then
                                        strStep = strStep & "-2-" & MyCSVLogData.Rows(intDataLogLoopIndex).Item(intColLoopIndex).ToString
                                        GoTo LineSkip
                                    End If
                                    ' The datetime moves forward before the insert is confirmed. A
                                    ' failed insert puts it back below.
                                    strLastLogDatetime = TranslateDateTime(ReplaceStr1(MyCSVLogData.Rows(intDataLogLoopIndex).Item(intColLoopIndex).ToString.Trim))
                                    strStep = strStep & "-2-1-" & strLastLogDatetime
                                    strValueString = strValueString & "'" & strLastLogDatetime & "'"
                                Else
                                    strStep = strStep & "-3-"
                                    strValueString = strValueString & "'" & ReplaceStr1(MyCSVLogData.Rows(intDataLogLoopIndex).Item(intColLoopIndex).ToString.Trim) & "'"
                                End If
                            Catch ex As Exception
                                ' An empty quoted value keeps the value count equal to the column
                                ' count when one field fails.
                                strValueString = strValueString & "'" & "'"
                                UpdateScheduleLog("COLUMN LOOP " & vbNewLine & strQuery & vbNewLine & ex.Message, FileName)
                            End Try
                        Next
                        strStep = strStep & "-4-"
                        ' UnitId is the first inserted value. A null UnitId becomes an empty
                        ' string.
                        If (MySource_Config_Files_DataTable.Rows(r)("UnitId") & "") = String.Empty Then
                            strValueString = " VALUES (''," & strValueString & ")"
                        Else
                            strValueString = " VALUES ('" & MySource_Config_Files_DataTable.Rows(r)("UnitId") & "'," & strValueString & ")"
                        End If
                        strStep = strStep & "-5-"
                        strQuery = strColString & strValueString
                        strStep = strStep & "-6-"
                        ' Any result other than one row puts back the earlier datetime and stops
                        ' this file's remaining rows. The stored datetime then matches the last
                        ' inserted row. An exception is instead logged with strStep, and the loop
                        ' goes on to the next row.
                        If modSQL.InsertSQLRecordQuery(strQuery, strSQlConnectionString, False) <> 1 Then
                            strLastLogDatetime = strPrevLogDatetime
                            Exit For
                        End If
                    Catch ex As Exception
                        UpdateScheduleLog("DATA LOG LOOP " & strStep & vbNewLine & strQuery & vbNewLine & ex.Message, FileName)
                    End Try
' Jump target for rows whose datetime cannot be read.
LineSkip:
                Next

                ' Written for every file that got this far, even when the value did not change.
                strQuery = "Update Source_Config_Files SET LastDataLogDateTime='" & strLastLogDatetime & "' WHERE SourceFileId=" & MySource_Config_Files_DataTable.Rows(r)("SourceFileId")
                UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                ' Updating the in-memory row means later files from this same config row are
                ' filtered on the new datetime.
                If strLastLogDatetime <> String.Empty Then MySource_Config_Files_DataTable.Rows(r)("LastDataLogDateTime") = strLastLogDatetime
' Jump target for the column-count mismatch.
NextFile:
            Next
            ' Releases the tables still held after the last file of this config row.
            If Not MyDataTable Is Nothing Then MyDataTable.Dispose()
            If Not MyCSVLogData Is Nothing Then MyCSVLogData.Dispose()
            If Not MyCSVDataTable Is Nothing Then MyCSVDataTable.Dispose()
        Next

        End 'Don't notify user; let it work. Just close
    End Sub

    ''' <summary>
    ''' Lists the FTP directory with ListDirectoryDetails, then downloads each listed entry into
    ''' localPath under its listed name.
    ''' </summary>
    Private Sub DownloadFtpDirectory(url As String, credentials As NetworkCredential, localPath As String)
        Dim listRequest = CType(System.Net.WebRequest.Create(url), FtpWebRequest)
        listRequest.Method = WebRequestMethods.Ftp.ListDirectoryDetails
        listRequest.Credentials = credentials

        Dim response As FtpWebResponse
        Dim responseStream As Stream
        Dim reader As StreamReader
        Dim words As String
        Dim CurFile As String
        Dim lines As List(Of String) = New List(Of String)()

        Try
            ' A listing failure is logged and returns before any download, so localPath is left
            ' unchanged.
            response = CType(listRequest.GetResponse(), FtpWebResponse)
            responseStream = response.GetResponseStream()
            reader = New StreamReader(responseStream)

            While Not reader.EndOfStream
                words = reader.ReadLine().ToString()
                lines.Add(words)
            End While
        Catch ex As Exception
            If response IsNot Nothing Then
                response.Dispose()
            End If
            WriteErrorLogFile("Connecting " & vbNewLine & ex.Message)
            Return
        End Try

        If response IsNot Nothing Then
            response.Dispose()
        End If
        If responseStream IsNot Nothing Then
            responseStream.Dispose()
        End If
        ' Abort ends the listing request. The same variable is reused for each download.
        If listRequest IsNot Nothing Then
            listRequest.Abort()
        End If

        For Each line As String In lines
            Dim buffer As Byte()
            Dim readCount As Integer
            Dim writeStream As FileStream

            Try
                ' Splitting into at most 9 tokens keeps a name with spaces whole in tokens(8), as
                ' in "perms links owner group size month day time my file.csv". A line with fewer
                ' than nine tokens throws, and the Catch logs it and skips that line.
                Dim tokens As String() = line.Split(New Char() {" "c}, 9, StringSplitOptions.RemoveEmptyEntries)
                CurFile = tokens(8)

                ' A url that already ends in this name is taken as the file itself. Otherwise the
                ' name is appended, which needs the url to end in "/".
                If url.EndsWith("/" & CurFile) Then
                    listRequest = CType(System.Net.WebRequest.Create(url), FtpWebRequest)
                Else
                    listRequest = CType(System.Net.WebRequest.Create(url & CurFile), FtpWebRequest)
                End If
                listRequest.Method = WebRequestMethods.Ftp.DownloadFile
                listRequest.Credentials = credentials
                response = CType(listRequest.GetResponse(), FtpWebResponse)
                responseStream = response.GetResponseStream()
                reader = New StreamReader(responseStream)
                ' File.Create overwrites any local file with the same name.
                writeStream = System.IO.File.Create(Path.Combine(localPath, CurFile))
                ' A VB array bound of 32768 gives 32769 bytes.
                buffer = New Byte(32768) {}
                readCount = responseStream.Read(buffer, 0, buffer.Length)

                ' Copies until Read returns 0, which marks the end of the download stream.
                While readCount > 0
                    writeStream.Write(buffer, 0, readCount)
                    readCount = responseStream.Read(buffer, 0, buffer.Length)
                End While

            Catch ex As Exception
                WriteErrorLogFile("Downloading " & vbNewLine & ex.Message)
            End Try
            ' Runs after each entry, whether or not it downloaded, to release its streams and
            ' request.
            If writeStream IsNot Nothing Then
                writeStream.Dispose()
            End If
            If responseStream IsNot Nothing Then
                responseStream.Dispose()
            End If
            If listRequest IsNot Nothing Then
                listRequest.Abort()
            End If
        Next
    End Sub
End Class
