' Caches a report's source data as an XML file with its schema, and merges per-tag archive tables
' into one wide table keyed by timestamp. GetSourceDataFilePath builds the file location from row
' 0 of modStructures.ReportFormDataTable and creates the folders it needs. GetSourceDataFromFile
' and WriteSourceDataToFile both call it, so a read finds an earlier write only while that row and
' modDeclaration.intLogInterval stay unchanged. MergeDataTables_PCS maps each tag table to a
' TagConfigId through MyTempDataTable and left-joins it onto the running result by Timestamp.
' Errors are logged through WriteErrorLogFileXml instead of being thrown.
Option Strict Off
Imports System.Data.SQLite
Imports ClosedXML.Excel
Imports System.IO
Imports TorreNia.Helper.Runtime.Types
Imports Opc.Ua
Imports System.Net.Mail
Imports System.Web.Script.Serialization
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Linq
Imports System.Data
Imports AldeBex_Functions

Partial Public Class clsCreateReport_1_1

    ''' <summary>
    ''' Returns Nothing when the file is missing, has no tables or cannot be read, so callers must
    ''' treat Nothing as "no cached data". The schema is read back, so column types survive the
    ''' round trip.
    ''' </summary>
    Private Function GetSourceDataFromFile() As DataSet

        Dim ResultDataSet As DataSet
        Dim SourceDataFilePath As String = String.Empty
        Dim SourceDataSet As New DataSet

        ResultDataSet = Nothing

        Try

            SourceDataFilePath = GetSourceDataFilePath()

            If File.Exists(SourceDataFilePath) Then

                SourceDataSet.ReadXml(SourceDataFilePath, XmlReadMode.ReadSchema)

                If SourceDataSet IsNot Nothing AndAlso SourceDataSet.Tables.Count > 0 Then
                    ResultDataSet = SourceDataSet
                End If

            End If

        Catch ex As Exception

            AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Report Processing", String.Empty, "Get Source Data From File", String.Empty, String.Empty, AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now), ex.Message.ToString)

        End Try

        Return ResultDataSet

    End Function

    ''' <summary>
    ''' Overwrites the cache file for the current report with the shared
    ''' modDeclaration.MySourceDataSet. Failures are only logged, so the caller cannot tell whether
    ''' the file was written.
    ''' </summary>
    Private Sub WriteSourceDataToFile()

        Dim SourceDataFilePath As String = String.Empty
        Dim SourceDataSet As New DataSet

        Try

            SourceDataFilePath = GetSourceDataFilePath()
            modDeclaration.MySourceDataSet.WriteXml(SourceDataFilePath, XmlWriteMode.WriteSchema)

        Catch ex As Exception

            AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Report Processing", String.Empty, "Write Source Data To File", String.Empty, String.Empty, AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now), ex.Message.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Builds cachePath\ReportTypeTitle\[Unit\[SubUnit\]][Product\][Shift\]&lt;name&gt;.xml. Each
    ''' folder level is created on the spot, and in every part spaces become underscores and illegal
    ''' file-name characters are removed. If ReportFormDataTable has no row, the catch logs the
    ''' error and an empty string is returned.
    ''' </summary>
    Public Function GetSourceDataFilePath() As String

        Dim FilePath As String = String.Empty

        Try

            FilePath = modDeclaration.strCachePath & "\" & modGeneralFunctions.RemoveIllegalFileNameChars(modStructures.ReportFormDataTable.Rows(0)("ReportTypeTitle").ToString.Replace(" ", "_"), "")
            If Not Directory.Exists(FilePath) Then
                Directory.CreateDirectory(FilePath)
            End If

            ' A sub-unit gives two folder levels, Unit and then Sub-unit. Unit_Name on its own
            ' gives one level.
            If modStructures.ReportFormDataTable.Rows(0)("Sub_Unit_Name") <> String.Empty Then

                FilePath = FilePath & "\" & modGeneralFunctions.RemoveIllegalFileNameChars(CStr(modStructures.ReportFormDataTable.Rows(0)("Unit_Name")), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(FilePath) Then
                    Directory.CreateDirectory(FilePath)
                End If

                FilePath = FilePath & "\" & modGeneralFunctions.RemoveIllegalFileNameChars(CStr(modStructures.ReportFormDataTable.Rows(0)("Sub_Unit_Name")), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(FilePath) Then
                    Directory.CreateDirectory(FilePath)
                End If

            ElseIf modStructures.ReportFormDataTable.Rows(0)("Unit_Name") <> String.Empty Then

                FilePath = FilePath & "\" & modGeneralFunctions.RemoveIllegalFileNameChars(CStr(modStructures.ReportFormDataTable.Rows(0)("Unit_Name")), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(FilePath) Then
                    Directory.CreateDirectory(FilePath)
                End If

            End If

            If modStructures.ReportFormDataTable.Rows(0)("ProductName") <> String.Empty Then

                FilePath = FilePath & "\" & modGeneralFunctions.RemoveIllegalFileNameChars(CStr(modStructures.ReportFormDataTable.Rows(0)("ProductName")), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(FilePath) Then
                    Directory.CreateDirectory(FilePath)
                End If

            End If

            If modStructures.ReportFormDataTable.Rows(0)("ShiftName") <> String.Empty Then

                FilePath = FilePath & "\" & modGeneralFunctions.RemoveIllegalFileNameChars(CStr(modStructures.ReportFormDataTable.Rows(0)("ShiftName")), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(FilePath) Then
                    Directory.CreateDirectory(FilePath)
                End If

            End If

            ' Batch and lot become the start of the file name rather than folders, so no directory
            ' is created for them. With an empty BatchNo, the "_" and the lot are joined straight
            ' onto the last folder's name.
            If modStructures.ReportFormDataTable.Rows(0)("BatchNo") & "" <> String.Empty Then
                FilePath = FilePath & "\" & modGeneralFunctions.RemoveIllegalFileNameChars(CStr(modStructures.ReportFormDataTable.Rows(0)("BatchNo")), "").ToString.Replace(" ", "_")
            End If

            If modStructures.ReportFormDataTable.Rows(0)("LotNo") & "" <> String.Empty Then
                FilePath = FilePath & "_" & modGeneralFunctions.RemoveIllegalFileNameChars(CStr(modStructures.ReportFormDataTable.Rows(0)("LotNo")), "").ToString.Replace(" ", "_")
            End If

            Dim ReportDateTime As DateTime

            ' Takes the first non-empty value of BatchStartTime, ShiftStartTime or FromDateTime.
            ' If translating or converting it fails, the current time is used instead, so the name
            ' then differs from call to call.
            Try

                If modStructures.ReportFormDataTable.Rows(0)("BatchStartTime") <> String.Empty Then
                    ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(modStructures.ReportFormDataTable.Rows(0)("BatchStartTime")))
                ElseIf modStructures.ReportFormDataTable.Rows(0)("ShiftStartTime") <> String.Empty Then
                    ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(modStructures.ReportFormDataTable.Rows(0)("ShiftStartTime")))
                Else
                    ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(modStructures.ReportFormDataTable.Rows(0)("FromDateTime")))
                End If

            Catch ex As Exception

                ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now))

            End Try

            ' Appends day, month and year, then "_", then hour and minute, each passed through
            ' MakeString with widths 2, 2, 4, 2 and 2. Seconds are dropped.
            FilePath = FilePath & "_" & modGeneralFunctions.MakeString(ReportDateTime.Day.ToString, 2) & modGeneralFunctions.MakeString(ReportDateTime.Month.ToString, 2) & modGeneralFunctions.MakeString(ReportDateTime.Year.ToString, 4) & "_" & modGeneralFunctions.MakeString(ReportDateTime.Hour.ToString, 2) & modGeneralFunctions.MakeString(ReportDateTime.Minute.ToString, 2)

            ' The end time uses BatchEndTime, then ShiftEndTime, then ToDateTime, with the same
            ' fallback to the current time.
            Try

                If modStructures.ReportFormDataTable.Rows(0)("BatchEndTime") <> String.Empty Then
                    ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(modStructures.ReportFormDataTable.Rows(0)("BatchEndTime")))
                ElseIf modStructures.ReportFormDataTable.Rows(0)("ShiftEndTime") <> String.Empty Then
                    ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(modStructures.ReportFormDataTable.Rows(0)("ShiftEndTime")))
                Else
                    ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(modStructures.ReportFormDataTable.Rows(0)("ToDateTime")))
                End If

            Catch ex As Exception

                ReportDateTime = CDate(AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now))

            End Try

            FilePath = FilePath & "_" & modGeneralFunctions.MakeString(ReportDateTime.Day.ToString, 2) & modGeneralFunctions.MakeString(ReportDateTime.Month.ToString, 2) & modGeneralFunctions.MakeString(ReportDateTime.Year.ToString, 4) & "_" & modGeneralFunctions.MakeString(ReportDateTime.Hour.ToString, 2) & modGeneralFunctions.MakeString(ReportDateTime.Minute.ToString, 2)

            ' For example, BatchNo B7, LotNo L2 and an interval of 60 give
            ' ...\B7_L2_<start>_<end>_60.xml.
            FilePath = FilePath & "_" & modDeclaration.intLogInterval.ToString & ".xml"

        Catch ex As Exception

            AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Report Processing", String.Empty, "Get Source Data File Path", String.Empty, String.Empty, AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now), ex.Message.ToString)

        End Try

        Return FilePath

    End Function

    ''' <summary>
    ''' Each table holds one tag's history with TagName, Timestamp and ValueFloat columns. The
    ''' result has Timestamp plus one [TagConfigId] column per tag. The first table fixes the set of
    ''' timestamps: timestamps that appear only in later tables are dropped, and a timestamp matched
    ''' by several rows repeats the left row. The tables in SourceDS are renamed and trimmed in
    ''' place.
    ''' </summary>
    Private Function MergeDataTables_PCS(ByVal SourceDS As DataSet) As DataTable

        Dim MyResultDataTable As DataTable = Nothing
        Dim MyTempDataRow As DataRow = Nothing
        ' Holds the names allowed in the result: Timestamp plus one bracketed id per tag. It grows
        ' to intColumnIndex + 2 entries.
        Dim TagIds(1) As String
        Dim TagConfigId As Long
        Dim LeftDT As New DataTable
        Dim RightDT As DataTable = Nothing

        Try


            For intColumnIndex As Integer = 0 To SourceDS.Tables.Count - 1

                ' A tag missing from MyTempDataTable keeps id 0, so several unknown tags all map
                ' to [0].
                TagConfigId = 0

                ' Doubling single quotes keeps the name valid inside the Select filter. An empty
                ' tag table fails at Rows(0) and ends the merge through the outer catch.
                MyTempDataRow = MyTempDataTable.Select("TagPath='" + SourceDS.Tables(intColumnIndex).Rows(0)("TagName").ToString.Replace("SYSTEMARCHIVE\", String.Empty).Replace("SystemArchive\", String.Empty).Replace("'", "''") + "'").FirstOrDefault
                If MyTempDataRow IsNot Nothing Then
                    TagConfigId = CLng(MyTempDataRow.Item("TagConfigId"))
                End If

                If intColumnIndex = 0 Then

                    LeftDT = CreateRequireDataTable(SourceDS.Tables(intColumnIndex), 0, TagConfigId)
                    MyResultDataTable = LeftDT.Copy()
                    TagIds(0) = "Timestamp"
                    TagIds(1) = "[" + TagConfigId.ToString + "]"

                Else

                    SourceDS.Tables(intColumnIndex).Columns("ValueFloat").ColumnName = "[" + TagConfigId.ToString + "]"
                    ReDim Preserve TagIds(intColumnIndex + 1)
                    TagIds(intColumnIndex + 1) = "[" + TagConfigId.ToString + "]"

                    'Cist DT
                    If RightDT IsNot Nothing Then
                        RightDT.Dispose()
                    End If
                    RightDT = MyResultDataTable.Clone

                    Try

                        ' The source columns are the new table's TagIds columns that the result
                        ' does not yet have, normally only its [id] column. If that id already
                        ' exists, for example a second tag mapped to [0], nothing is added for
                        ' that tag.
                        Dim DestinationColumnNames = (From col As DataColumn In MyResultDataTable.Columns.Cast(Of DataColumn)() Where TagIds.Contains(col.ColumnName) Select col).ToList
                        Dim DestinationColumnNamesString = (From dc As DataColumn In DestinationColumnNames Select dc.ColumnName).ToList
                        Dim SourceColumnNames = (From col As DataColumn In SourceDS.Tables(intColumnIndex).Columns.Cast(Of DataColumn)() Where TagIds.Contains(col.ColumnName) AndAlso Not DestinationColumnNamesString.Contains(col.ColumnName)).ToList
                        Dim newValues(SourceColumnNames.Count - 1) As String

                        'postavljanje vrijednosti za arhivske podatke, u slučaju da ne postoje vrijednosti (i da nema ništa osjim vremena) - to sigurno fali
                        For intValueIndex As Integer = 0 To SourceColumnNames.Count - 1
                            newValues(intValueIndex) = "0"
                        Next

                        Dim SourceColumnNamesString = (From dc As DataColumn In SourceColumnNames Select dc.ColumnName).ToList

                        ' Group Join with DefaultIfEmpty forms a left outer join on equal
                        ' Timestamp values. Each array holds the result's values followed by the
                        ' source values, matching RightDT's column order. Example: result rows at
                        ' 10:00 and 10:01, joined with a tag row only at 10:00, give [10:00, a, v]
                        ' and [10:01, a, "0"].
                        Dim dataMatch = From rowLeft In MyResultDataTable.AsEnumerable()
                                        Group Join rowRight In SourceDS.Tables(intColumnIndex).AsEnumerable() On rowLeft("Timestamp") Equals rowRight("Timestamp")
                                        Into MatchGroup = Group
                                        From subRight In MatchGroup.DefaultIfEmpty
                                        Select Enumerable.ToArray(Enumerable.Concat(Of Object)((From c1 In DestinationColumnNamesString Select rowLeft(c1)), If(subRight Is Nothing, newValues, From c2 In SourceColumnNamesString Select subRight(c2))))

                        'prvo ovaj for je sumnjat.
                        For Each column In SourceColumnNames
                            RightDT.Columns.Add(column.ColumnName, column.DataType)
                        Next

                        RightDT.BeginLoadData()

                        For Each row As Object() In dataMatch
                            RightDT.Rows.Add(row)
                        Next

                        RightDT.EndLoadData()

                        'zamjena lijeve i desne tabele da se lakše radi...
                        MyResultDataTable = RightDT.Copy

                    Catch ex As Exception

                        ' A failed join stops the merge without logging and returns the tags
                        ' merged so far.
                        MyResultDataTable = MyResultDataTable
                        Return MyResultDataTable

                    End Try

                End If

            Next

        Catch ex As Exception

            MyResultDataTable = MyResultDataTable
            AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Report Processing", String.Empty, "Merge Data Tables PCS", String.Empty, String.Empty, AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now), ex.Message.ToString)

        End Try

        Return MyResultDataTable

    End Function

    ''' <summary>
    ''' Drops StringValue, Quality, Unit, Flags and TagName and renames ValueFloat to the bracketed
    ''' id. It changes and returns the table that was passed in, and a missing column throws to the
    ''' caller. The Timestamp rename only runs when TagIndex is above 0, which MergeDataTables_PCS
    ''' never passes.
    ''' </summary>
    Private Function CreateRequireDataTable(ByVal Tag_DT As DataTable, ByVal TagIndex As Integer, ByVal TagConfigId As Long)

        Tag_DT.Columns.Remove("StringValue")
        Tag_DT.Columns.Remove("Quality")
        Tag_DT.Columns.Remove("Unit")
        Tag_DT.Columns.Remove("Flags")
        Tag_DT.Columns.Remove("TagName")
        Tag_DT.Columns("ValueFloat").ColumnName = "[" + TagConfigId.ToString + "]"

        If TagIndex > 0 Then
            Tag_DT.Columns("Timestamp").ColumnName = "Timestamp_" + TagConfigId.ToString
        End If

        Return Tag_DT

    End Function


End Class
