Imports System.IO
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSQLite
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modReportFunctions
Imports AldeBex_Functions.modGeneralFunctions
Imports System.Globalization
Imports System.Data.SqlClient
''' <summary>
''' Form that imports CSV log files for one source into the SQL Server table CSV_Data. The source is
''' given as the first command-line argument. Each file location of the source is processed in turn,
''' and the process ends when the run finishes.
''' </summary>
Public Class CSV_Schedular_Selretec


    ''' <summary>
    ''' First command-line argument, kept as text until tmrLoad_Tick parses it as the SourceId.
    ''' </summary>
    Private strArgumentsParameter As String

    ''' <summary>
    ''' Reused for SQLite queries, the DataTable.Select filter and each INSERT statement, so its
    ''' value in a log message is whatever was last built.
    ''' </summary>
    Dim strQuery As String
    ''' <summary>
    ''' Holds the column list that becomes "INSERT INTO CSV_Data (...)" and stays the same for every
    ''' row of a file.
    ''' </summary>
    Dim strColString As String
    ''' <summary>
    ''' Holds the comma-separated parameter names for one row's VALUES clause; it is rebuilt for
    ''' each row.
    ''' </summary>
    Dim strValueString As String

    ''' <summary>
    ''' Source_Config rows for the SourceId; only Rows(0) is read, for SourceFileAction,
    ''' CSV_Separator, DateTimeCol and SourceId, so at least one row is expected.
    ''' </summary>
    Dim MySource_Config_DataTable As DataTable
    ''' <summary>
    ''' One row per file location of the source. Its LastDataLogDateTime cell is the watermark, and
    ''' it is also updated in memory after each file.
    ''' </summary>
    Dim MySource_Config_Files_DataTable As DataTable
    ''' <summary>
    ''' Raw table parsed from the local copy of a CSV file.
    ''' </summary>
    Dim MyCSVDataTable As DataTable
    ''' <summary>
    ''' Out target for DateTime.TryParseExact in the column loop.
    ''' </summary>
    Dim MyCSVDateTime As DateTime
    ''' <summary>
    ''' Trace of how far a row got, for example "3-2-1-&lt;time&gt;-4-5-6-", logged when that row's
    ''' insert fails.
    ''' </summary>
    Dim strStep As String
    ''' <summary>
    ''' Formatted copy of the CSV, before the watermark filter is applied.
    ''' </summary>
    Dim MyCustomCSVDataTable As DataTable
    ''' <summary>
    ''' Rows that will be inserted: either the filtered rows or the whole formatted table.
    ''' </summary>
    Dim MyCSVLogData As DataTable
    ''' <summary>
    ''' Column names of CSV_Data, in ordinal order.
    ''' </summary>
    Dim MyDataTable As DataTable

    ''' <summary>
    ''' Paths of the files to process for the current location.
    ''' </summary>
    Dim objFiles As String()
    Dim strFilePath As String

    Dim st As Object

    Dim intColLoopIndex As Integer
    ''' <summary>
    ''' Watermark that advances with each row's timestamp and is saved back to Source_Config_Files
    ''' after the file.
    ''' </summary>
    Dim strLastLogDatetime As String
    Dim intDataLogLoopIndex As Long
    ''' <summary>
    ''' Log name passed to every UpdateScheduleLog call in this form.
    ''' </summary>
    Dim FileName As String = "Schedule"

    ''' <summary>
    ''' Only the first argument is used. Work is deferred to tmrLoad so it runs after the form has
    ''' loaded, and with no argument the process ends here.
    ''' </summary>
    Private Sub CSV_Schedular_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateScheduleLog("CSV SCHEDULE LOADED: " & TranslateDateTime(Now), FileName)

        Try
            For Each p In My.Application.CommandLineArgs
                strArgumentsParameter = p.ToString()
                ' Enabling the timer is what starts the import; the Tick handler runs once the
                ' message loop is running.
                tmrLoad.Enabled = True
                Exit For
            Next
            ' End terminates the whole application at once, so no later event runs.
            If strArgumentsParameter Is Nothing Then
                UpdateScheduleLog("CSV SCHEDULE UNABLE TO FIND SourceId as Parameter", FileName)
                End
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs the entire import once, location by location and file by file, and finishes with End,
    ''' so the form never stays open.
    ''' </summary>
    Private Sub tmrLoad_Tick(sender As Object, e As EventArgs) Handles tmrLoad.Tick


        ' The timer is switched off first so the import is not started a second time by a later
        ' tick.
        tmrLoad.Enabled = False
        UpdateScheduleLog("CSV SCHEDULE ON: " & TranslateDateTime(Now), FileName)

        Dim lngSourceId As Long
        ' The argument must parse as a Long; for example "12" continues, while "12a" is logged and
        ' ends the process. Only the parsed number is placed into the two queries.
        If Not Long.TryParse(strArgumentsParameter, lngSourceId) Then
            UpdateScheduleLog("CSV SCHEDULE INVALID SourceId PARAMETER", FileName)
            End
        End If

        strQuery = "SELECT * FROM Source_Config WHERE SourceId=" & lngSourceId
        MySource_Config_DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
        strQuery = "SELECT * FROM Source_Config_Files WHERE SourceId=" & lngSourceId
        MySource_Config_Files_DataTable = GetSQLiteDataTable(strQuery, strConfigDBName, False, Nothing)
        ' Only the files table is checked here. The config table is read through Rows(0) later on.
        If MySource_Config_Files_DataTable Is Nothing Then
            UpdateScheduleLog("UNABLE TO FIND RECORDS FOR Source_Config_Files", FileName)
            End
        End If
        ' Each location is independent, and Continue For moves on to the next location when its
        ' folder cannot be set up.
        For intFile = 0 To MySource_Config_Files_DataTable.Rows.Count - 1
            ' A non-empty FTP_URL means the files are fetched by FTP into
            ' StartupPath\CSV_FILE\<SourceFileId>. Otherwise FilePath is a local folder.
            If MySource_Config_Files_DataTable.Rows(intFile)("FTP_URL").ToString() <> String.Empty Then
                Dim myCreds As New System.Net.NetworkCredential(MySource_Config_Files_DataTable.Rows(intFile)("FTP_UserName").ToString(), MySource_Config_Files_DataTable.Rows(intFile)("FTP_Password").ToString())
                Try
                    ' If the local folder cannot be created, only this location is skipped.
                    If Not Directory.Exists(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString()) Then
                        Directory.CreateDirectory(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString())
                    End If
                Catch ex As Exception
                    UpdateScheduleLog(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString() & " UNABLE TO CREATE:- " & ex.Message, FileName)
                    Continue For
                End Try

                Call DownloadFtpDirectory(MySource_Config_Files_DataTable.Rows(intFile)("FTP_URL").ToString() & MySource_Config_Files_DataTable.Rows(intFile)("FilePath").ToString(), myCreds, Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString())
                objFiles = Directory.GetFiles(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString())
            Else
                ' Local mode: the configured folder is read directly. A missing folder is logged
                ' and this location is skipped.
                strFilePath = CStr(MySource_Config_Files_DataTable.Rows(intFile)("FilePath"))
                If (Directory.Exists(strFilePath) = False) Then
                    UpdateScheduleLog(strFilePath & " FOLDER NOT FOUND", FileName)
                    Continue For
                End If
                objFiles = Directory.GetFiles(MySource_Config_Files_DataTable.Rows(intFile)("FilePath"))
            End If

            For Each strFile In objFiles
                ' Local files are first placed in the CSV_FILE\<SourceFileId> folder; FTP files
                ' are already there.
                If MySource_Config_Files_DataTable.Rows(intFile)("FTP_URL").ToString() = String.Empty Then
                    Try
                        If Not Directory.Exists(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString()) Then
                            Directory.CreateDirectory(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString())
                        End If

                        ' The target name is uppercased, so "C:\in\data.csv" becomes
                        ' "...\DATA.CSV". Any existing target is deleted first because File.Move
                        ' fails when the destination exists.
                        If (File.Exists(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString() & "\" & Path.GetFileName(strFile.ToUpper()))) Then
                            File.Delete(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString() & "\" & Path.GetFileName(strFile.ToUpper()))
                        End If
                        ' "M" moves the file out of the source folder. Any other value copies it
                        ' with overwrite and leaves the original in place.
                        If MySource_Config_DataTable.Rows(0)("SourceFileAction").ToString() = "M" Then
                            File.Move(strFile, Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString() & "\" & Path.GetFileName(strFile.ToUpper()))
                        Else
                            File.Copy(strFile, Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString() & "\" & Path.GetFileName(strFile.ToUpper()), True)
                        End If


                    Catch ex As Exception
                        ' A failed move or copy is logged and only this file is skipped.
                        UpdateScheduleLog(strFilePath & " UNABLE TO MOVE:- " & ex.Message, FileName)
                        UpdateScheduleLog(strArgumentsParameter & " Parameter " & CStr(MySource_Config_DataTable.Rows.Count()), FileName)
                        Continue For
                    End Try
                End If

                ' The CSV is read from the same uppercased local path built above, using the
                ' separator from Source_Config.
                MyCSVDataTable = CSVToDataTable(Application.StartupPath & "\CSV_FILE\" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId").ToString() & "\" & Path.GetFileName(strFile.ToUpper()), CStr(MySource_Config_DataTable.Rows(0)("CSV_Separator")), 0)
                ' An unreadable file is logged and its tables are disposed. The loop then reaches
                ' Next without inserting anything.
                If MyCSVDataTable Is Nothing Then
                    UpdateScheduleLog(strFile.ToString() & " UNABLE TO READ", FileName)
                    If MyDataTable IsNot Nothing Then
                        MyDataTable.Dispose()
                    End If
                    If MyCSVLogData IsNot Nothing Then
                        MyCSVLogData.Dispose()
                    End If
                    If MyCSVDataTable IsNot Nothing Then
                        MyCSVDataTable.Dispose()
                    End If
                Else
                    ' 1/ TO FETCH ONLY THOSE RECORD WHICH ARE NOT UPLOADED
                    ' LastDataLogDateTime


                    ' DATE TIME FORMAT CONVERT INTO MICROSOFT SQL Server FORMAT
                    strLastLogDatetime = MySource_Config_Files_DataTable.Rows(intFile)("LastDataLogDateTime") & ""
                    ' The stored watermark is logged. It is empty when the location has never been
                    ' imported.
                    UpdateScheduleLog(strLastLogDatetime, FileName)
                    ' With a watermark, only rows later than it are kept; without one, every row
                    ' of the file is inserted.
                    If strLastLogDatetime <> String.Empty Then
                        Try
                            MyCustomCSVDataTable = FormatData(MyCSVDataTable)
                            ' LogDateTime is a String column (see FormatData), so this filter
                            ' compares text. A row is kept when its text sorts after the
                            ' translated watermark.
                            strQuery = "LogDateTime > '" & TranslateDateTime(strLastLogDatetime) & "'"
                            ' CopyToDataTable throws when no row matches. A file with no new rows
                            ' therefore lands in the Catch, is logged and skipped, and the
                            ' watermark stays unchanged.
                            MyCSVLogData = MyCustomCSVDataTable.Select(strQuery).CopyToDataTable()
                        Catch exLog As Exception
                            UpdateScheduleLog(strFile.ToString() & vbCrLf & exLog.Message, FileName)
                            If MyDataTable IsNot Nothing Then
                                MyDataTable.Dispose()
                            End If
                            If MyCSVLogData IsNot Nothing Then
                                MyCSVLogData.Dispose()
                            End If
                            If MyCSVDataTable IsNot Nothing Then
                                MyCSVDataTable.Dispose()
                            End If
                            Continue For
                        End Try
                    Else
                        MyCSVLogData = FormatData(MyCSVDataTable)
                        ' FormatData returns Nothing when the copy itself fails.
                        If MyCSVLogData Is Nothing Then
                            UpdateScheduleLog(strFile.ToString() & " UNABLE TO FORMAT", FileName)
                            Continue For
                        End If
                    End If

                    ' DYNAMIC CONECTION STRING
                    GetSqlconnectionString(MySource_Config_DataTable.Rows(0)("SourceId").ToString(), False, Nothing)
                    ' GET STRUTURE NAME
                    strQuery = "Select column_name from information_schema.columns where table_name='CSV_Data' order by ordinal_position"
                    ' Reads the column names of CSV_Data in ordinal order. They drive both the
                    ' count check and the INSERT column list.
                    MyDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, Nothing)
                    ' Without the table structure the file cannot be mapped, so it is skipped.
                    If MyDataTable Is Nothing Then
                        UpdateScheduleLog("UNABLE TO GET CSV_Data COL COUNT", FileName)
                        If MyDataTable IsNot Nothing Then
                            MyDataTable.Dispose()
                        End If
                        If MyCSVLogData IsNot Nothing Then
                            MyCSVLogData.Dispose()
                        End If
                        If MyCSVDataTable IsNot Nothing Then
                            MyCSVDataTable.Dispose()
                        End If
                        Continue For
                    End If

                    ' 1/ COL COUNT CHECK CSV DATA COL COUNT EQUAL TO STRUTURE COL COUNT WITHOUT 2 PARAMETER ID DateTime  
                    If (((MyDataTable.Rows.Count() - 2) = (MyCSVLogData.Columns.Count() - 1)) = False) Then
                        UpdateScheduleLog("SQL DB STRUTURE AND CSV FILE COL COUNT MISMATCH", FileName)
                        If MyDataTable IsNot Nothing Then
                            MyDataTable.Dispose()
                        End If
                        If MyCSVLogData IsNot Nothing Then
                            MyCSVLogData.Dispose()
                        End If
                        If MyCSVDataTable IsNot Nothing Then
                            MyCSVDataTable.Dispose()
                        End If
                        Continue For
                    End If
                    ' 2/ ALL COLUMN NAME CHECK

                    strColString = String.Empty
                    ' Starting at index 1 skips the first table column, so a 10-column table
                    ' yields 9 bracketed names such as "[c2],[c3],...".
                    For intColLoopIndex = 1 To MyDataTable.Rows.Count() - 1
                        If strColString <> String.Empty Then
                            strColString = strColString & ","
                        End If

                        strColString = strColString & "[" & MyDataTable.Rows(intColLoopIndex)("column_name") & "]"

                    Next
                    ' 3/ DATA INSERT
                    strColString = "INSERT INTO CSV_Data (" & strColString & ")"

                    ' Each row is inserted with its own connection and command. The first failing
                    ' row stops the rest of the file.
                    For intDataLogLoopIndex = 0 To MyCSVLogData.Rows.Count() - 1
                        ' Saved so that a failed insert puts the watermark back to the last row
                        ' that was actually inserted.
                        Dim strPrevLogDatetime As String = strLastLogDatetime
                        Try
                            strValueString = String.Empty
                            Dim lstInsertParams As New List(Of SqlParameter)
                            strStep = "1"
                            For intColLoopIndex = 0 To MyCSVLogData.Columns.Count() - 1
                                strStep = intColLoopIndex
                                Try

                                    ' A comma goes before a value only when a value already
                                    ' exists, and never for the last column. The last column is
                                    ' LogDateTime, which adds no value, so no trailing comma
                                    ' appears.
                                    If intColLoopIndex <> MyCSVLogData.Columns.Count() - 1 Then
                                        If strValueString <> String.Empty Then
                                            strValueString = strValueString & ","
                                        End If
                                    End If
                                    'DATE TIME MANIPULATE
                                    If MyCSVLogData.Columns(intColLoopIndex).ColumnName.ToString() = "LogDateTime" Then
                                        ' Text in day/month/year hour:minute:second form is
                                        ' rewritten in place as year-month-day hour:minute:second.
                                        ' Text that does not match is left unchanged for the
                                        ' IsDate test.
                                        If DateTime.TryParseExact(CStr(MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex)), "dd/MM/yyyy HH:mm:ss", CultureInfo.CurrentCulture, DateTimeStyles.None, MyCSVDateTime) = True Then
                                            strStep = strStep & "-1"
                                            MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex) = MyCSVDateTime.ToString("yyyy-MM-dd HH:mm:ss")
                                        End If
                                        ' A row whose time is not a date is skipped without an
                                        ' insert or a log entry.
                                        If IsDate(MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex)) = False Then
                                            strStep = strStep & "-2-" & MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex).ToString
                                            GoTo NextSameDataLoop
                                        Else
                                            ' The watermark moves to this row's time, so after the
                                            ' loop it holds the time of the last row processed.
                                            strLastLogDatetime = TranslateDateTime(ReplaceStr1((MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex).ToString().Trim()) & ""))
                                            strStep = strStep & "-2-1-" & strLastLogDatetime
                                        End If

                                    ElseIf MyCSVLogData.Columns(intColLoopIndex).ColumnName.ToString() = MySource_Config_DataTable.Rows(0)("DateTimeCol").ToString() Then
                                        If DateTime.TryParseExact(CStr(MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex)), "dd/MM/yyyy HH:mm:ss", CultureInfo.CurrentCulture, DateTimeStyles.None, MyCSVDateTime) = True Then
                                            strStep = strStep & "-1"
                                            MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex) = MyCSVDateTime.ToString("yyyy-MM-dd HH:mm:ss")
                                        End If
                                        If IsDate(MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex)) = False Then
                                            strStep = strStep & "-2-" & MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex).ToString
                                            GoTo NextSameDataLoop
                                        Else
                                            strLastLogDatetime = TranslateDateTime(ReplaceStr1((MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex).ToString().Trim()) & ""))
                                            strStep = strStep & "-2-1-" & strLastLogDatetime
                                            strValueString = strValueString & AddInsertParameter(lstInsertParams, strLastLogDatetime)
                                        End If
                                    Else
                                        strStep = strStep & "-3-"
                                        ' Every other column is sent as trimmed text through
                                        ' numbered parameters @p0, @p1 and so on.
                                        strValueString = strValueString & AddInsertParameter(lstInsertParams, MyCSVLogData.Rows(intDataLogLoopIndex)(intColLoopIndex).ToString().Trim())
                                    End If
                                Catch exCol As Exception
                                    ' A failure in one column puts an empty literal in its place,
                                    ' and the row is still inserted.
                                    strValueString = strValueString & "'" & "'"
                                    UpdateScheduleLog("COLUMN LOOP " & vbCrLf & strQuery & vbCrLf & exCol.Message, FileName)
                                End Try
                            Next
                            strStep = strStep & "-4-"
                            ' UnitId goes first in VALUES, matching the first name in the column
                            ' list. An empty UnitId becomes the literal ''.
                            If MySource_Config_Files_DataTable.Rows(intFile)("UnitId") & "" = String.Empty Then
                                ' NO UNIT ID
                                strValueString = " VALUES (''," & strValueString & ")"

                            Else
                                ' The UnitId parameter takes the next number after the column
                                ' values, for example @p8 after eight values. Parameters are
                                ' matched by name, so its position is not a problem.
                                strValueString = " VALUES (" & AddInsertParameter(lstInsertParams, CStr(MySource_Config_Files_DataTable.Rows(intFile)("UnitId") & "")) & "," & strValueString & ")"
                            End If

                            strStep = strStep & "-5-"
                            ' This gives, for example, "INSERT INTO CSV_Data ([c2],...) VALUES
                            ' (@p8,@p0,...)".
                            strQuery = strColString & strValueString
                            strStep = strStep & "-6-"

                            Using sqlInsertConn As New SqlConnection(strSQlConnectionString)
                                Using sqlInsertCmd As New SqlCommand(strQuery, sqlInsertConn)
                                    sqlInsertCmd.Parameters.AddRange(lstInsertParams.ToArray())
                                    sqlInsertConn.Open()
                                    sqlInsertCmd.ExecuteNonQuery()
                                End Using
                            End Using
                        Catch ex As Exception
                            ' The step trace and the statement are logged, the watermark is
                            ' restored, and the remaining rows of this file are abandoned.
                            UpdateScheduleLog("DATA LOG LOOP " & strStep & vbCrLf & strQuery & vbCrLf & ex.Message, FileName)
                            strLastLogDatetime = strPrevLogDatetime
                            Exit For
                        End Try
' Target of the GoTo statements above, so an invalid row goes straight to the next row.
NextSameDataLoop:
                    Next
                    ' 4/ UPDATE LOG DATETIME
                    strQuery = "Update Source_Config_Files SET LastDataLogDateTime='" & strLastLogDatetime & "' WHERE SourceFileId=" & MySource_Config_Files_DataTable.Rows(intFile)("SourceFileId")

                    ' Saves the watermark for this SourceFileId, including an empty one if no row
                    ' advanced it.
                    UpdateSQLLiteTabelQuery(strQuery, strConfigDBName, False)
                    ' Updating the in-memory row makes the next file of the same location filter
                    ' against the new watermark.
                    If strLastLogDatetime <> String.Empty Then MySource_Config_Files_DataTable.Rows(intFile)("LastDataLogDateTime") = strLastLogDatetime
                End If

            Next
            ' The tables are disposed once all files of a location have been processed.
            If MyDataTable IsNot Nothing Then
                MyDataTable.Dispose()
            End If
            If MyCSVLogData IsNot Nothing Then
                MyCSVLogData.Dispose()
            End If
            If MyCSVDataTable IsNot Nothing Then
                MyCSVDataTable.Dispose()
            End If

        Next
        End
    End Sub

    ''' <summary>
    ''' Lists the FTP directory, then downloads each listed entry into localPath under the same
    ''' name. A listing failure is logged and nothing is downloaded; a failure on one entry is
    ''' logged and the rest continue.
    ''' </summary>
    Private Sub DownloadFtpDirectory(url As String, credentials As System.Net.NetworkCredential, localPath As String)
        Dim listRequest As System.Net.FtpWebRequest = System.Net.WebRequest.Create(url)
        ' The detail listing is split into space-separated fields, and the name is taken from the
        ' ninth field in the loop below.
        listRequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectoryDetails
        listRequest.Credentials = credentials

        Dim lines As List(Of String) = New List(Of String)
        Dim listResponse As System.Net.FtpWebResponse
        Dim listStream As IO.Stream
        Try
            listResponse = listRequest.GetResponse()
            listStream = listResponse.GetResponseStream()

            Using listReader As New System.IO.StreamReader(listStream)
                While Not listReader.EndOfStream
                    lines.Add(listReader.ReadLine().ToString())
                End While
            End Using
        Catch ex As System.Exception
            ' A failed listing is logged, and the method returns before any download.
            If listResponse IsNot Nothing Then
                listResponse.Dispose()
            End If
            WriteErrorLogFile("Connecting " & vbCrLf & ex.Message)
            Return
        End Try
        If listResponse IsNot Nothing Then
            listResponse.Dispose()
        End If
        If listStream IsNot Nothing Then
            listStream.Dispose()
        End If
        ' Abort releases the listing request before the downloads start.
        If listRequest IsNot Nothing Then
            listRequest.Abort()
        End If


        For Each line In lines
            Dim fields As String()
            Dim name As String
            Dim downloadRequest As System.Net.FtpWebRequest
            Dim downloadResponse As System.Net.FtpWebResponse
            Dim downloadStream As IO.Stream
            Dim fileStream As IO.Stream
            Try
                ' Parse the name from the line.
                fields = line.Split(New [Char]() {" "c}, 9, StringSplitOptions.RemoveEmptyEntries)
                ' Splitting into at most 9 parts keeps a name containing spaces whole. A line with
                ' fewer than 9 fields throws, which is logged, and that line is skipped.
                name = fields(8)
                ' Build up the request for the file on the current line.
                If url.EndsWith("/" & name) Then
                    downloadRequest = System.Net.WebRequest.Create(url)
                Else
                    downloadRequest = System.Net.WebRequest.Create(url & name)
                End If

                downloadRequest.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
                downloadRequest.Credentials = credentials

                ' Download and save the file
                downloadResponse = downloadRequest.GetResponse()
                downloadStream = downloadResponse.GetResponseStream()

                Dim reader As New IO.StreamReader(downloadStream)
                ' File.Create overwrites a local file with the same name.
                fileStream = File.Create(IO.Path.Combine(localPath, name))
                ' A VB array bound of 32768 gives 32769 bytes.
                Dim buffer(32768) As Byte
                Dim readCount As Integer
                ' InlineAssignHelper assigns and tests in one expression, and the loop ends when
                ' Read returns 0.
                While (InlineAssignHelper(readCount, downloadStream.Read(buffer, 0, buffer.Length))) > 0
                    fileStream.Write(buffer, 0, readCount)
                End While
            Catch ex As System.Exception
                WriteErrorLogFile("Downloading " & vbCrLf & ex.Message)
            End Try
            ' The streams are released and the request aborted after each entry, whether or not
            ' its download succeeded.
            If fileStream IsNot Nothing Then
                fileStream.Dispose()
            End If
            If downloadStream IsNot Nothing Then
                downloadStream.Dispose()
            End If
            If downloadRequest IsNot Nothing Then
                downloadRequest.Abort()
            End If
        Next
    End Sub
    Private Shared Function AddInsertParameter(params As List(Of SqlParameter), value As String) As String
        Dim strParamName As String = "@p" & params.Count.ToString(CultureInfo.InvariantCulture)
        params.Add(New SqlParameter(strParamName, If(value, String.Empty)))
        Return strParamName
    End Function

    ''' <summary>
    ''' Assigns value to target and returns it, so an assignment can be used inside a While
    ''' condition.
    ''' </summary>
    Public Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    ''' <summary>
    ''' Returns a copy of the CSV with a String column LogDateTime. It joins the first token of
    ''' column 0 (the date) with the time from column 1; for example "D 00:00:00" with "X 12:30:00"
    ''' or with "12:30:00" both give "D 12:30:00" before translation.
    ''' </summary>
    Private Function FormatData(dt As DataTable) As DataTable
        Dim dtCopy As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Try
            dtCopy = dt.Copy
            If Not dtCopy Is Nothing Then
                ' The column is appended last, which the count check and the comma logic in
                ' tmrLoad_Tick depend on.
                dtCopy.Columns.Add("LogDateTime", GetType(System.String))
                dtCopy.AcceptChanges()

                For Each dr In dtCopy.Rows
                    Try
                    'CONCATENATED DATE AND TIME COL
                    If Split(CStr(dr(dtCopy.Columns(1).ColumnName.ToString())), " ").Length > 1 Then
                        dr("LogDateTime") = TranslateDateTime(Split(CStr(dr(dtCopy.Columns(0).ColumnName.ToString())), " ")(0) & " " & Split(CStr(dr(dtCopy.Columns(1).ColumnName.ToString())), " ")(1))
                    Else
                        dr("LogDateTime") = TranslateDateTime(Split(CStr(dr(dtCopy.Columns(0).ColumnName.ToString())), " ")(0) & " " & Split(CStr(dr(dtCopy.Columns(1).ColumnName.ToString())), " ")(0))

                    End If
                    Catch exRow As Exception
                        ' Only this row is left without LogDateTime; the others are still formatted.
                        UpdateScheduleLog("FORMAT CSV DATA " & exRow.Message, "Schedule")
                    End Try
                Next
                dtCopy.AcceptChanges()
            End If
        Catch ex As Exception
            UpdateScheduleLog("FORMAT CSV DATA " & ex.Message, "Schedule")
            ' A failure while copying gives Nothing, and callers check for that.
            dtCopy = Nothing
        End Try

        Return dtCopy
    End Function

End Class
