' Shared helpers for formatting dates and times as text, checking input, loading CSV files into
' DataTables, writing a daily XML log, binding combo boxes, turning tables into JSON and showing
' temporary-license messages. CSVToDataTable reads the header line to build typed columns, then
' hands each data line to SplitCSV, which uses those column types to decide which values to
' convert as dates. Failures while loading are written through UpdateScheduleLog. The module-level
' reader, line, array, table, row and counter fields are used only by CSVToDataTable and are
' shared by every call to it.
Imports System.IO
Imports System.IO.Path
Imports System.Text.RegularExpressions
Imports TorreNia
Imports System.Globalization
Imports Newtonsoft.Json
Imports System.Data
Imports System.Web.Script.Serialization
Imports AldeBex_Functions

Public Module modGeneralFunctions

    ''' <summary>
    ''' CSVToDataTable opens this reader for one file; its Finally block closes it and sets it back
    ''' to Nothing.
    ''' </summary>
    Private objStreamReader As StreamReader
    Private objline As String
    Private strArray As String()
    Private MyCSVDataTable As DataTable
    Private MyCSVDataRow As DataRow
    ''' <summary>
    ''' Counts the data rows added so far; CSVToDataTable compares it with MaxFileindex to stop
    ''' early.
    ''' </summary>
    Private lngFileIndex As Long

    ''' <summary>
    ''' The rows as a new table, or Nothing when there are none.
    ''' </summary>
    Public Function CopyToDataTable(ByVal MyDataRows As DataRow()) As DataTable
        ' Returns Nothing here because the extension CopyToDataTable throws on a sequence with no
        ' rows.
        If MyDataRows Is Nothing OrElse MyDataRows.Length = 0 Then Return Nothing
        Return MyDataRows.CopyToDataTable()
    End Function

    Public Function ReplaceStr1(ByVal str As String) As String
        ' Trims the text and doubles each single quote so it can sit inside a quoted SQL literal,
        ' e.g. " O'Neil " becomes "O''Neil".
        Return Replace(Trim(str), "'", "''")
    End Function

    ''' <summary>
    ''' Builds year/month/day text, padding month and day to two digits, so month 3 and day 5 give
    ''' "/03/05" after the year. A DBNull input returns the literal text "NUll" rather than Nothing.
    ''' </summary>
    Public Function TranslateDate(ByVal strValue As Object) As String
        'date format conversion
        If Not IsDBNull(strValue) Then
            Dim dDate As Date
            dDate = CDate(strValue)
            TranslateDate = dDate.Year.ToString
            If dDate.Month.ToString.Length < 2 Then
                TranslateDate = TranslateDate & "/" & "0" & dDate.Month.ToString()
            Else
                TranslateDate = TranslateDate & "/" & dDate.Month.ToString()
            End If

            If dDate.Day.ToString.Length < 2 Then
                TranslateDate = TranslateDate & "/" & "0" & dDate.Day.ToString()
            Else
                TranslateDate = TranslateDate & "/" & dDate.Day.ToString()
            End If
        Else
            TranslateDate = "NUll"

        End If
    End Function
    ''' <summary>
    ''' The parts are always emitted in the order day, month, year; strFormat only chooses which
    ''' parts appear, so "MMYYYY" gives the padded month followed by the year. The match is
    ''' case-sensitive, so "dd" adds no day.
    ''' </summary>
    Public Function TranslateDate(ByVal strValue As Object, Optional ByVal strFormat As String = "DDMMYYYY") As String
        'date format conversion
        If Not IsDBNull(strValue) Then
            Dim dDate As Date
            dDate = CDate(strValue)
            TranslateDate = String.Empty
            If strFormat.Contains("DD") Then
                If dDate.Day.ToString.Length < 2 Then
                    TranslateDate = "0" & dDate.Day.ToString()
                Else
                    TranslateDate = dDate.Day.ToString()
                End If
            End If
            If strFormat.Contains("MM") Then
                If dDate.Month.ToString.Length < 2 Then
                    TranslateDate = TranslateDate & "0" & dDate.Month.ToString()
                Else
                    TranslateDate = TranslateDate & dDate.Month.ToString()
                End If
            End If
            If strFormat.Contains("YYYY") Then TranslateDate = TranslateDate & dDate.Year.ToString()
        Else
            TranslateDate = "NUll"

        End If
    End Function

    ''' <summary>
    ''' Produces " HH:mm:ss" with a leading space and two-digit parts, e.g. hour 9, minute 5, second
    ''' 30 give " 09:05:30". A DBNull input returns "NUll".
    ''' </summary>
    Public Function TranslateTime(ByVal strValue As Object) As String
        'date format conversion
        If Not IsDBNull(strValue) Then

            Dim dDate As Date
            dDate = CDate(strValue)
            TranslateTime = String.Empty
            If dDate.Hour.ToString.Length < 2 Then
                TranslateTime = TranslateTime & " 0" & dDate.Hour.ToString()
            Else
                TranslateTime = TranslateTime & " " & dDate.Hour.ToString()
            End If
            If dDate.Minute.ToString.Length < 2 Then
                TranslateTime = TranslateTime & ":0" & dDate.Minute.ToString()
            Else
                TranslateTime = TranslateTime & ":" & dDate.Minute.ToString()
            End If
            If dDate.Second.ToString.Length < 2 Then
                TranslateTime = TranslateTime & ":0" & dDate.Second.ToString()
            Else
                TranslateTime = TranslateTime & ":" & dDate.Second.ToString()
            End If
        Else
            TranslateTime = "NUll"

        End If
    End Function
    ''' <summary>
    ''' True only when the text holds at least one letter and at least one digit; any other
    ''' characters are allowed, so "a-1" passes, while "abc" or "123" fail. Null or empty input
    ''' returns False.
    ''' </summary>
    Public Function IsValidAlphaNumeric(ByVal inputStr As String) As Boolean
        Dim CharFlag As Boolean = False
        Dim NumFlag As Boolean = False
        Dim intIndex As Integer
        If String.IsNullOrEmpty(inputStr) Then
            Return False
        End If

        For intIndex = 0 To inputStr.Length - 1
            If Char.IsLetter(inputStr(intIndex)) Then
                CharFlag = True
            End If
            If Char.IsNumber(inputStr(intIndex)) Then
                NumFlag = True
            End If
        Next
        If Not NumFlag Then
            Return False
        End If
        If Not CharFlag Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Fills a combo box from a query run by GetSQLLiteDataSet, adding a placeholder row at the top
    ''' whose key is 0 and whose text is "Select " plus strName. The query's first column becomes
    ''' the value and its second column the displayed text, so the first column must accept 0. When
    ''' the data set is Nothing the combo box is left unchanged; any error is shown in a message
    ''' box.
    ''' </summary>
    Public Sub PopulateDropDown(ByVal strQuery As String, ByVal objDropDown As System.Windows.Forms.ComboBox, ByVal strActiveDb As String, ByVal strName As String)
        Dim dsValue As DataSet
        Dim dtRow As DataRow
        Try
            dsValue = GetSQLLiteDataSet(strQuery, strActiveDb)
            If IsNothing(dsValue) Then Return
            dtRow = dsValue.Tables(0).NewRow()
            dtRow(0) = 0
            dtRow(1) = "Select " + strName
            dsValue.Tables(0).Rows.InsertAt(dtRow, 0)
            objDropDown.DataSource = dsValue.Tables(0)
            objDropDown.DisplayMember = dsValue.Tables(0).Columns(1).ColumnName
            objDropDown.ValueMember = dsValue.Tables(0).Columns(0).ColumnName
            dsValue.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' The local part and each domain label must begin and end with a letter or digit, and the
    ''' final label must be 2 to 9 letters. A null argument makes Regex.IsMatch throw.
    ''' </summary>
    Public Function IsValidEmailFormat(ByVal s As String) As Boolean
        Return Regex.IsMatch(s, "^([0-9a-zA-Z]([-\.\w]*[0-9a-zA-Z])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9})$")
    End Function
    ''' <summary>
    ''' Appends one entry to StartupPath\SYSTEM_DIAGNOSIS\&lt;FileName&gt;_yyyyMMdd.xml, creating
    ''' the folder, and the file with an empty SchedularLog root, on the first call of the day. Each
    ''' entry is a SchedularLogFile element holding LogDateTime and SchedularLog children. Every
    ''' exception is swallowed, so logging never interrupts the caller.
    ''' </summary>
    Public Sub UpdateScheduleLog(ByVal strEvent As String, Optional ByVal FileName As String = "Schedule")
        Dim doc As XDocument
        Dim writer As System.Xml.XmlWriter = Nothing

        If Not IO.Directory.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\") Then
            Directory.CreateDirectory(Application.StartupPath & "\SYSTEM_DIAGNOSIS\")
        End If

        Try
            If Not IO.File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & DateTime.Now.ToString("yyyyMMdd") & ".xml") Then
                Dim settings = New System.Xml.XmlWriterSettings()
                settings.Indent = True
                writer = System.Xml.XmlWriter.Create(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & DateTime.Now.ToString("yyyyMMdd") & ".xml")
                With writer
                    .WriteStartDocument(True)
                    .WriteStartElement("SchedularLog")
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If

            ' The whole file is loaded and saved again on each call, so the cost grows with the
            ' number of entries written that day.
            doc = XDocument.Load(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & DateTime.Now.ToString("yyyyMMdd") & ".xml")
            Dim strLog = New XElement("SchedularLogFile")
            strLog.Add(New XElement("LogDateTime", TranslateDateTime(Now)))
            strLog.Add(New XElement("SchedularLog", strEvent))

            doc.Root.Add(strLog)
            doc.Save(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & DateTime.Now.ToString("yyyyMMdd") & ".xml")
            ' Only the file stamped exactly seven days before today is deleted, so older files are
            ' left as they are.
            If IO.File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml") Then
                IO.File.Delete(Application.StartupPath & "\SYSTEM_DIAGNOSIS\" & FileName & "_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml")
            End If

        Catch ex As Exception
        Finally
            If Not (writer Is Nothing) Then
                writer.Dispose()
                writer.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Waits by looping until the clock passes a limit of now plus a small fixed offset plus
    ''' dblSecs, calling DoEvents on each pass. This keeps the UI responsive, but other event
    ''' handlers can run during the wait. A zero or negative dblSecs still waits for the offset.
    ''' </summary>
    Public Sub Delay(ByVal dblSecs As Double)
        Dim Limit As Date = Now
        Limit.AddSeconds(1.1574074074074073E-05)
        Limit = Now
        Limit = Limit.AddSeconds(1.1574074074074073E-05)
        Limit = Limit.AddSeconds(dblSecs)
        Do While Now <= Limit
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Left-pads with zeros up to intStringlength, e.g. ("42", 5) gives "00042". Text that is
    ''' already that long or longer is returned unchanged.
    ''' </summary>
    Public Function MakeString(ByVal strString As String, ByVal intStringlength As Integer)
        Dim intCount As Integer
        For intCount = Len(strString) To intStringlength - 1
            strString = "0" & strString
        Next
        MakeString = strString
    End Function

    Public Function ContainsSpecialChars(ByVal s As String) As Boolean
        ' IndexOfAny treats the string as a plain set of characters, so '-' and the brackets count
        ' literally. Underscore, space, backslash and double quote are not in the set. A null
        ' argument throws.
        Return (s.IndexOfAny("[~`!@#$%^&*()-+=|{}':;.,<>/?]".ToCharArray) <> -1)
    End Function
    ''' <summary>
    ''' The first line names the columns. A header that is a single word after its quotes are
    ''' removed becomes a DateTime column when it contains DATE or TIME or parses as a date. A
    ''' numeric header becomes an unnamed string column, and any other word becomes a named string
    ''' column. Headers that are not single words get default-named columns. MaxFileindex 0 reads
    ''' every line; otherwise reading stops after that many rows.
    ''' </summary>
    Public Function CSVToDataTable(ByVal strFilePath As String, ByVal strSperator As String, Optional ByVal MaxFileindex As Long = 0) As DataTable
        Dim Columns As String

        CSVToDataTable = Nothing
        Try
            objStreamReader = New StreamReader(strFilePath)

            objline = objStreamReader.ReadLine()

            ' The header is split on the first character of the separator only, while SplitCSV
            ' puts the whole separator string into its pattern.
            strArray = objline.Split(CChar(strSperator))

            MyCSVDataTable = New DataTable

            For Each Columns In strArray
                If IsAWord(Columns.ToString.Replace(Chr(34), String.Empty)) Then
                    If Columns.ToString.ToUpper().Contains("DATE") OrElse Columns.ToString.ToUpper.Contains("TIME") OrElse IsDate(Columns.ToString) Then
                        MyCSVDataTable.Columns.Add(New DataColumn(Columns.ToString.Replace(Chr(34), String.Empty), GetType(DateTime)))
                    Else
                        'Checking TEmtValue Column is Numeric
                        If Not IsNumeric(Columns.ToString.Replace(Chr(34), String.Empty)) Then
                            MyCSVDataTable.Columns.Add(New DataColumn(Columns.ToString.Replace(Chr(34), String.Empty)))
                        Else
                            MyCSVDataTable.Columns.Add(New DataColumn(String.Empty, GetType(String)))
                        End If
                    End If

                Else
                    MyCSVDataTable.Columns.Add(New DataColumn())
                End If
            Next

            lngFileIndex = 0
            Do
                Try
                    objline = objStreamReader.ReadLine()

                    If objline Is Nothing Then
                        Exit Do
                    End If
                    MyCSVDataRow = MyCSVDataTable.NewRow

                    ' A line with more fields than columns throws, either in SplitCSV or here; the
                    ' loop's Catch logs it and the line is not added. A line with fewer fields
                    ' leaves the remaining columns at their defaults.
                    MyCSVDataRow.ItemArray = SplitCSV(objline, strSperator, MyCSVDataTable.Columns)
                    MyCSVDataTable.Rows.Add(MyCSVDataRow)
                    lngFileIndex += 1
                    ' For example, MaxFileindex 100 stops right after the 100th row is added.
                    If MaxFileindex = lngFileIndex And MaxFileindex <> 0 Then
                        Exit Do
                    End If
                Catch ex As Exception
                    UpdateScheduleLog("CSVToDataTable Do Loop:- " & ex.Message)
                End Try
                ' With an empty separator the loop ends after the first data line.
                If strSperator = String.Empty Then
                    Exit Do
                End If
            Loop
            CSVToDataTable = MyCSVDataTable
        Catch ex As Exception
            UpdateScheduleLog("CSVToDataTable:- " & ex.Message)
            ' The Finally block still closes the reader, and the function returns the Nothing set
            ' at its start.
            GoTo CleanUp1
        Finally
            If objStreamReader IsNot Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
        End Try
CleanUp1:
    End Function
    ''' <summary>
    ''' Each regex match begins at the delimiter or at the start of the line. Group 2 holds a quoted
    ''' field with its doubled quotes, and group 3 holds an unquoted run. Values in DateTime columns
    ''' are converted to text or set to Nothing, and the other values are kept as they are.
    ''' </summary>
    Public Function SplitCSV(ByVal csvText As String, ByVal delimiter As String, ByVal MyDataTableColCollection As DataColumnCollection) As String()
        ' Given a string of CSV data, this function parses it into
        ' an array of values

        ' Setup the regular expression
        Dim rxParser As Regex
        rxParser = New Regex("(" & delimiter & "|^)(?:\""([^\""]*(?:\""\""[^\""]*)*)\""|([^\""\""" & delimiter & """]*))", RegexOptions.IgnoreCase)

        ' Get the collection of matches
        Dim mcMatches As MatchCollection
        mcMatches = rxParser.Matches(csvText)

        ' Iterate the matches
        Dim matResult As Match
        Dim sReturnVal As String
        Dim SplitResult As String()

        Dim indexer As Integer = 0
        ' If the CSV line starts with the delimiter
        ' add an empty match because the regex will not catch
        ' the first empty entry
        If Not String.IsNullOrEmpty(delimiter) AndAlso csvText.StartsWith(delimiter, StringComparison.Ordinal) Then
            ' The extra entry shifts indexer by one, so every later value still lines up with the
            ' column of the same index.
            ReDim Preserve SplitResult(indexer)
            SplitResult(indexer) = ""
            indexer += 1
        End If

        For Each matResult In mcMatches

            ' An empty quoted field "" leaves group 2 empty, so it falls through to group 3, which
            ' is also empty, and yields "".
            If Len(matResult.Groups(2).Value) > 0 Then
                ' If the first submatch length is greater than 0
                ' this submatch is quoted and extra double quotes should
                ' be removed from the value before adding the value
                ' to the results
                sReturnVal = Replace(matResult.Groups(2).Value, """""", """")
            Else
                sReturnVal = matResult.Groups(3).Value
            End If
            ReDim Preserve SplitResult(indexer)
            ' For a DateTime column, text that IsDate accepts goes through TranslateDateTime.
            ' Otherwise an exact "yyyy/MM/dd HH:mm:ss:fff" parse is tried, with a colon before the
            ' milliseconds, and anything else becomes Nothing. An index past the last column
            ' throws, and the caller catches it.
            If (MyDataTableColCollection(indexer).DataType = GetType(DateTime)) Then
                If IsDate(sReturnVal) Then
                    SplitResult(indexer) = TranslateDateTime(sReturnVal)
                Else
                    Try
                        Dim MyDateTime As DateTime = DateTime.ParseExact(sReturnVal, "yyyy/MM/dd HH:mm:ss:fff", CultureInfo.InvariantCulture)
                        If IsDate(MyDateTime) Then
                            SplitResult(indexer) = TranslateDateTime(MyDateTime)
                        Else
                            SplitResult(indexer) = Nothing
                        End If
                    Catch ex As Exception
                        SplitResult(indexer) = Nothing
                    End Try
                End If

            Else
                SplitResult(indexer) = sReturnVal
            End If
            indexer += 1
        Next

        Return SplitResult
    End Function
    ''' <summary>
    ''' True when the first run of word characters and apostrophes equals the whole text: "Tag_1"
    ''' passes but "Tag 1" does not. Empty text also returns True, because the failed match's value
    ''' is empty.
    ''' </summary>
    Public Function IsAWord(ByVal text As String) As Boolean
        Dim regex As New Regex("\b[\w']+\b")
        Dim match As Match = regex.Match(text)
        Return match.Value.Equals(text)
    End Function

    ''' <summary>
    ''' Ensure that the given file name does not contain any of the 
    ''' illegal characters. As a side effect, all instances of illegal
    ''' file name characters are replaced by the replacement string.
    ''' </summary>
    Public Function RemoveIllegalFileNameChars(ByVal input As String, Optional ByVal replacement As String = "") As String
        ' Every invalid file-name and path character becomes one escaped character class, and each
        ' occurrence is replaced, so "a/b:c" with "_" gives "a_b_c".
        Dim regexSearch As String = New String(GetInvalidFileNameChars()) & New String(GetInvalidPathChars())
        Dim r As New Regex(String.Format("[{0}]", Regex.Escape(regexSearch)))
        Return r.Replace(input, replacement)
    End Function

    ''' <summary>
    ''' Kills the first running process whose name contains "Acrobat" or "Adobe" and then stops, so
    ''' one call ends at most one process. The match is case-sensitive, and errors such as denied
    ''' access are ignored.
    ''' </summary>
    Public Sub KillAcrobat()
        'Quit Messages Sending / PDF Conversion if AcroRd32.exe is in task bar 
        Try
            Dim process As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcesses()
            For Each p As System.Diagnostics.Process In process
                If ((p.ProcessName.Contains("Acrobat")) Or (p.ProcessName.Contains("Adobe"))) Then
                    p.Kill()
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' GetColumnValueChangeRecords ignores consicutive rows having same Column Value
    ''' </summary>
    Public Function GetColumnValueChangeRecords(Sourcedt As DataTable, strColumnName As String) As DataTable
        ' Rows are kept when their trimmed value differs from the last kept value, so A, A, B, A
        ' gives A, B, A. The comparison starts from an empty string, so a leading row whose value
        ' trims to blank is dropped. A null or empty source returns Nothing, and any error, such
        ' as a missing column, returns the source table itself.
        GetColumnValueChangeRecords = Nothing
        Dim PrevColumnValue As String
        Try
            If (Not Sourcedt Is Nothing) AndAlso Sourcedt.Rows.Count > 0 Then
                PrevColumnValue = String.Empty
                GetColumnValueChangeRecords = Sourcedt.Clone
                For Each MyDataRow In Sourcedt.Rows
                    If PrevColumnValue <> MyDataRow(strColumnName).ToString.Trim Then
                        GetColumnValueChangeRecords.ImportRow(MyDataRow)
                        PrevColumnValue = MyDataRow(strColumnName).ToString.Trim
                    End If
                Next
                GetColumnValueChangeRecords.AcceptChanges()
            End If
        Catch ex As Exception
            GetColumnValueChangeRecords = Sourcedt
        End Try
        Return GetColumnValueChangeRecords
    End Function
    ''' <summary>
    ''' Each row becomes a dictionary from column name to value, serialized as a JSON array of
    ''' objects, e.g. [{"Id":1,"Name":"x"}]. A null table throws.
    ''' </summary>
    Public Function GetJson(ByVal dt As DataTable) As String
        Dim serializer As New JavaScriptSerializer()
        Dim rows = From dr As DataRow In dt.Rows

        Return serializer.Serialize(rows.Select(Function(dr) dt.Columns.Cast(Of DataColumn).ToDictionary(Function(col) col.ColumnName, Function(col) dr(col))))
    End Function
    ''' <summary>
    ''' Tries six candidate names in order, first as they stand and then in brackets: TagPath,
    ''' TagConfigId and TagId from MyDataRow. The first candidate found as a column in
    ''' MyColTableDataTable is returned. On each pass, "S" narrows the local table to rows where
    ''' that column is not null, and "E" copies the first row's value into strColValue. Reassigning
    ''' the ByVal table does not affect the caller. Errors in a pass are logged and the next
    ''' candidate is tried, and an empty string is returned when none match.
    ''' </summary>
    Public Function GetDataTableColumnName(ByVal MyDataRow As DataRow, ByVal MyColTableDataTable As DataTable, ByVal strType As String, Optional ByRef strColValue As String = "") As String
        Dim strColumnName As String = String.Empty
        Dim strTagName As String = String.Empty

        For i = 1 To 6
            Try
                If i = 1 AndAlso MyColTableDataTable.Columns.Contains(MyDataRow("TagPath").ToString) Then strTagName = MyDataRow("TagPath").ToString
                If i = 2 AndAlso MyColTableDataTable.Columns.Contains("[" & MyDataRow("TagPath").ToString & "]") Then strTagName = "[" & MyDataRow("TagPath").ToString & "]"
                If i = 3 AndAlso MyColTableDataTable.Columns.Contains(MyDataRow("TagConfigId").ToString) Then strTagName = MyDataRow("TagConfigId").ToString
                If i = 4 AndAlso MyColTableDataTable.Columns.Contains("[" & MyDataRow("TagConfigId").ToString & "]") Then strTagName = "[" & MyDataRow("TagConfigId").ToString & "]"
                If i = 5 AndAlso MyColTableDataTable.Columns.Contains(MyDataRow("TagId").ToString) Then strTagName = MyDataRow("TagId").ToString
                If i = 6 AndAlso MyColTableDataTable.Columns.Contains("[" & MyDataRow("TagId").ToString & "]") Then strTagName = "[" & MyDataRow("TagId").ToString & "]"
                If strType = "S" Then
                    MyColTableDataTable = MyColTableDataTable.Select(strTagName & " IS NOT NULL").CopyToDataTable
                ElseIf strType = "E" Then
                    strColValue = MyColTableDataTable.Rows(0).Item(strTagName)
                End If

                strColumnName = strTagName
                If strTagName.Trim <> String.Empty Then Exit For

            Catch ex As Exception
                WriteErrorLogFileXml("Report Processing", String.Empty, "DataTable Column Name", String.Empty, String.Empty, TranslateDateTime(Now), ex.Message.ToString)
            End Try
        Next
        Return strColumnName
    End Function
    ''' <summary>
    ''' This function is to check if temp license normal is expired or not and if expired show the message as expired
    ''' </summary>
    Public Sub CheckTempLicense()
        Dim strPath As String
        strPath = Application.StartupPath & "\PeltetraLT.dll"
        If File.Exists(strPath) Then
            Dim objstream As StreamReader
            Dim strTemp As String
            Dim Templicense As DateTime
            Dim intDaysDiff As Integer
            objstream = New StreamReader(strPath)
            strTemp = objstream.ReadLine
            objstream.Close()
            If clsCryptography.Decrypt(strTemp).Contains("E").ToString = True Then
                Dim strTemp1() As String
                strTemp1 = clsCryptography.Decrypt(strTemp).ToString.Split("|")
                Templicense = strTemp1(0).ToString.Replace("E", "")
                intDaysDiff = DateDiff(DateInterval.Day, Templicense, Now.Date)
                If intDaysDiff < 2 Then
                    ' The elapsed-day string is converted back to a number for the subtraction, so
                    ' 1 elapsed day shows "1".
                    MsgBox("YOUR TEMPORARY EXTENDED LICENSE IS ONLY AVALILABLE FOR " + (2.0 - (intDaysDiff.ToString)).ToString + " DAYS.")   'message to continue the temporary license 
                ElseIf (intDaysDiff >= 2) And (intDaysDiff < 6) Then
                    MsgBox("YOUR TEMPORARY EXTENDED LICENSE IS EXPIRED.")  'Message if temp license goes beyond 2 days from activation date.

                End If

            ElseIf clsCryptography.Decrypt(strTemp).Contains("E").ToString = False Then
                Templicense = clsCryptography.Decrypt(strTemp)
                intDaysDiff = DateDiff(DateInterval.Day, Templicense, Now.Date)
                If (intDaysDiff >= 5) And (intDaysDiff < 11) Then
                    MsgBox("YOUR TEMPORARY LICENSE OF 5 DAYS GOT EXPIRED,YOU CAN NOW EXTEND YOUR TEMPORARY LICENSE UPTO 2 MORE DAYS,BY CLICKING ON 'EXTEND LICENSE' BUTTON IN 'REPORT MODULE SETUP'.")
                ElseIf (intDaysDiff < 5) Then
                    ' For example, 3 elapsed days gives "AVAILABLE FOR 2 DAYS".
                    MsgBox("YOUR TEMPORATY LICENSE IS NOW AVAILABLE FOR " + (5 - intDaysDiff).ToString + " DAYS.AFTER EXPIRING YOU CAN EXTEND IT FOR 2 MORE DAYS.")
                End If
            End If
        End If
    End Sub

End Module
