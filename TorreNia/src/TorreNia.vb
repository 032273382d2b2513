' Keeps selected rows from time-ordered log tables to build report tables. The rows kept are those
' where a process, phase or communication-fail column changes value, rows at fixed offsets from
' such changes, and regular samples every log interval in between. Each builder parses a delimited
' parameter string, renames the source columns to a TId_ form that Select filters can name, walks
' the rows by asking a private finder for the next row of interest, and renames the kept rows back
' to bracketed names. Finders and builders share Shared fields: the finder writes the column names
' and change rows, and the builder reads them straight after the call. Separate builders handle
' recipe changes, bin-washer parameters and cycles, and alarm or event lists.
Imports System.Data
Imports System.Data.SqlClient
Imports AldeBex_Functions.modGeneralFunctions
Imports System.ComponentModel

''' <summary>
''' Every member is Shared and the working state lives in Shared fields, so each call sees whatever
''' column names and rows the previous call left until it overwrites them; the order finder, then
''' builder, then Check_Process_Or_Phase_Change is what keeps those fields consistent.
''' </summary>
Public Class TorreNia
    ''' <summary>
    ''' Scratch result of the filter in GetInputUnitwise; it is cleared before and after each
    ''' search.
    ''' </summary>
    Private Shared TempDataTable As DataTable
    ''' <summary>
    ''' Process, phase and comm-fail column names in TId_ form. The record finders write them on
    ''' every call and Check_Process_Or_Phase_Change reads them, so they must be set before that
    ''' check runs.
    ''' </summary>
    Private Shared strColProcess As String = String.Empty
    Private Shared strColPhase As String = String.Empty
    Private Shared strColCommFail As String = String.Empty
    ''' <summary>
    ''' Comma list of process values counted as active by the rolling-mill and QUADANO builders;
    ''' membership is tested by splitting on commas and matching whole values.
    ''' </summary>
    Private Shared strActProcess As String = String.Empty
    ''' <summary>
    ''' Process values whose rows are dropped before the rolling-mill scan; the text is spliced into
    ''' a NOT IN filter after the active list.
    ''' </summary>
    Private Shared strIgnoreProcess As String = String.Empty
    Private Shared strQuery As String = String.Empty
    Private Shared strMergeColData As String = String.Empty
    ''' <summary>
    ''' Kind of the earliest change found by Check_Process_Or_Phase_Change: PROCESS, PHASE or
    ''' COMMUNICATION. It is written only when a change is found, so it describes the latest call
    ''' only if that call returned True.
    ''' </summary>
    Private Shared strValueChange As String = String.Empty
    ''' <summary>
    ''' Target time for GetIntervalRecord, kept as text because it is spliced into a LogDateTime
    ''' filter.
    ''' </summary>
    Private Shared strLogDateTime As String = String.Empty
    Private Shared lngProgress As Long = 0
    Private Shared lngRowIndex As Long = 0
    ''' <summary>
    ''' Anchor row index shared by the record finders: the row after which the next searches start.
    ''' It is lngLoop - 1, or 0 on the first call, and may jump forward to the first start row.
    ''' </summary>
    Private Shared j As Long
    ''' <summary>
    ''' Offsets in seconds parsed from the GetProcessTable parameter; intCommFail_DelaySec is parsed
    ''' inside GetProcessRecord instead, so it holds the value from the latest finder call.
    ''' </summary>
    Private Shared intProcess_DelaySec As Integer = 0
    Private Shared intPhase_EarlySec As Integer = 0
    Private Shared intPhase_DelaySec As Integer = 0
    Private Shared intCommFail_DelaySec As Integer = 0
    ''' <summary>
    ''' Rows left by the finders for the builders. After a finder call, whichever of
    ''' drProcessRecord, drPhaseRecord and drCommFail is still set tells the builder what kind of
    ''' change the returned row is; none set means a plain interval sample.
    ''' </summary>
    Private Shared drProcessRecord As DataRow
    Private Shared drPhaseRecord As DataRow
    ''' <summary>
    ''' Rows found at a signed offset before and after a phase change in GetProcessTable; the
    ''' rolling-mill builder also uses drBeforePhaseChange as scratch.
    ''' </summary>
    Private Shared drBeforePhaseChange As DataRow
    Private Shared drAfterPhaseChange As DataRow
    Private Shared drCommFail As DataRow
    ''' <summary>
    ''' Row the builders compare against or fall back to, such as the last kept row or a change row
    ''' whose delayed row was rejected.
    ''' </summary>
    Private Shared drCurrRow As DataRow
    ''' <summary>
    ''' Entries of the rolling-mill parameter, one per active value, each optionally followed by #
    ''' and that value's sample interval in seconds.
    ''' </summary>
    Private Shared strProcess As String()
    Private Shared dt As New DataTable

#Region "Report_Type Function"

#Region "Recipe 'RECIPETABLE'"

#Region "Common Function (For All Products)"

    ''' <summary>
    ''' Keeps one row per recipe change: whenever the given column takes a new non-empty value, the
    ''' row exactly the delay later is kept. strCustPara is either a delay in seconds or delay|id
    ''' list; with a list, only rows whose column value is in the list are scanned. Returns Nothing
    ''' when the source is Nothing or empty, and the sorted source on an error outside the filtering
    ''' step.
    ''' </summary>
    Public Shared Function GetRecipeRecords(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal strCustPara As String) As DataTable
        Dim Targetdt As DataTable = Nothing
        Try
            If Not Sourcedt Is Nothing Then
                If Sourcedt.Rows.Count > 0 Then
                    Dim objVal As String = String.Empty
                    Dim strProcessid As String = String.Empty

                    ' The scan compares each row with the last kept value and looks rows up by
                    ' time, so rows are put in time order first; ToTable gives a sorted copy and
                    ' the caller's table is not reordered.
                    Sourcedt.DefaultView.Sort = "LogDateTime ASC"
                    Sourcedt = Sourcedt.DefaultView.ToTable

                    Try
                        ' With an id list, for example 10|3,5, the column is renamed to its TId_
                        ' form so the IN filter can name it, the matching rows are copied to a new
                        ' table, and the names are put back.
                        If strCustPara.Contains("|") Then
                            strProcessid = strCustPara.Split("|")(1).ToString.Trim
                            Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                            strColumnName = "TId_" + strColumnName.Replace("[", "").Replace("]", "")
                            Dim drMatch As DataRow() = Sourcedt.Select(strColumnName + " IN (" + strProcessid + ")", "LogDateTime")
                            ' CopyToDataTable throws on an empty array, so no match gives an empty
                            ' clone with the same columns.
                            Sourcedt = If(drMatch.Length > 0, drMatch.CopyToDataTable, Sourcedt.Clone)
                            Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "A")
                            Sourcedt.AcceptChanges()
                            ' Restores the bracketed name, for example TId_X back to [X], so the
                            ' lookups below match the columns renamed back by the A pass.
                            strColumnName = strColumnName.Replace("TId_", "[") + "]"
                        End If
                    Catch ex As Exception
                    End Try

                    ' The first |-field is the delay; without a | the whole parameter is the
                    ' delay. The conversion is implicit, so a non-numeric value throws into the
                    ' outer handler and the sorted source is returned.
                    Dim intDelaySec As Integer = strCustPara.Split("|")(0)
                    ' The target has the same columns as the scanned table, so ImportRow can match
                    ' them by name.
                    Targetdt = Sourcedt.Clone
                    Dim ObjTime As Date
                    Dim row As DataRow
                    For i As Integer = 0 To Sourcedt.Rows.Count - 1
                        ' A row triggers a lookup only when its trimmed value differs from the
                        ' last kept value and is not empty, so runs of one recipe and blank
                        ' readings are skipped.
                        If objVal <> Sourcedt.Rows(i)(strColumnName).ToString().Trim() AndAlso Sourcedt.Rows(i)(strColumnName).ToString().Trim() <> String.Empty Then
                            ' Example: delay 10 and a new value first seen at 08:00:00 look up the
                            ' row at exactly 08:00:10. The time goes into the filter as text, so
                            ' only a row at that exact timestamp matches.
                            ObjTime = DateAdd(DateInterval.Second, intDelaySec, Convert.ToDateTime(Sourcedt.Rows(i)("LogDateTime")))
                            row = Sourcedt.Select("LogDateTime='" + ObjTime + "'").FirstOrDefault()
                            If row Is Nothing = False Then
                                Targetdt.ImportRow(row)
                                ' The loop jumps to the kept row and the Next resumes after it;
                                ' objVal takes the kept row's value, which can differ from the
                                ' trigger row's if it changed within the delay. With no row at the
                                ' target time nothing is kept and objVal stays, so the next row
                                ' with the same value tries again.
                                i = Sourcedt.Rows.IndexOf(row)
                                objVal = Sourcedt.Rows(i)(strColumnName).ToString().Trim
                            End If
                        End If
                    Next
                    Targetdt.AcceptChanges()
                End If
            End If
        Catch ex As Exception
            ' On any failure the sorted, possibly filtered source is returned instead of the
            ' partial result.
            Return Sourcedt
        End Try
        Return Targetdt
    End Function

#End Region

#End Region

#Region "Common Process Group (Common Function)"

#Region "PROCESSTABLE"

    'PROCESS_COLUMN,PROCESS_DELAY|PHASE_COLUMN,PHASE_EARLY,PHASE_DELAY|COMMFAIL_COLUMN,COMMFAIL_DELAY
    Public Shared Function GetProcessTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' Builds a process table from a parameter of the form
        ' PROC,procDelay|PHASE,phaseEarly,phaseDelay|CF,cfDelay. It steps through the sorted
        ' source with GetProcessRecord, keeping interval samples, rows where each column changes,
        ' and extra rows at the configured offsets around changes. A Nothing or empty source, or a
        ' parameter that fails the checks, gives an empty clone; an error during the walk goes to
        ' FuncEx and the rows kept so far are still returned.
        Dim Targetdt As DataTable = Nothing
        Try
            Dim drProcess As DataRow
            Dim strErrMsg As String = String.Empty
            Dim blnValidationCheck As Boolean = True
            If Not Sourcedt Is Nothing Then
                If Sourcedt.Rows.Count > 0 Then
                    Try
                        Dim strCheckColumn As String = String.Empty
                        ' Shape check only: three |-groups holding 2, 3 and 2 comma fields.
                        ' Whether the offsets are numbers is not checked here.
                        If Not strColumnName.Split("|").Length = 3 Then
                            blnValidationCheck = False
                        ElseIf Not strColumnName.Split("|")(0).Split(",").Length = 2 Then
                            blnValidationCheck = False
                        ElseIf Not strColumnName.Split("|")(1).Split(",").Length = 3 Then
                            blnValidationCheck = False
                        ElseIf Not strColumnName.Split("|")(2).Split(",").Length = 2 Then
                            blnValidationCheck = False
                        End If
                        If blnValidationCheck Then
                            strCheckColumn = strColumnName.Split("|")(0).Split(",")(0)
                            If Not strCheckColumn = String.Empty Then
                                ' Source columns carry bracketed names, so the bare name from the
                                ' parameter is wrapped before the lookup. An empty name skips its
                                ' check, and only the process and phase columns are checked.
                                If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                    strErrMsg = "Process Change Column Not Found In Source Table"
                                    blnValidationCheck = False
                                End If
                            End If
                            strCheckColumn = strColumnName.Split("|")(1).Split(",")(0)
                            If Not strCheckColumn = String.Empty Then
                                If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                    strErrMsg = "Phase Name Column Not Found In Source Table"
                                    blnValidationCheck = False
                                End If
                            End If
                        Else
                            strErrMsg = "Custom Parameter Input Not Proper"
                        End If
                    Catch ex As Exception
                        FuncEx = ex
                    Finally
                        ' Logging sits in Finally so the message is written once, whichever check
                        ' set it; a thrown exception only reaches FuncEx.
                        If Not strErrMsg = String.Empty Then
                            WriteErrorLogFileXml("Report Processing", String.Empty, "Customize Business Logic", String.Empty, String.Empty, TranslateDateTime(Now()), strErrMsg)
                        End If
                    End Try
                    If blnValidationCheck Then
                        ' CInt throws on a non-numeric offset, which goes to the outer handler and
                        ' ends with an empty clone.
                        intProcess_DelaySec = CInt(strColumnName.Split("|")(0).Split(",")(1))
                        intPhase_EarlySec = CInt(strColumnName.Split("|")(1).Split(",")(1))
                        intPhase_DelaySec = CInt(strColumnName.Split("|")(1).Split(",")(2))
                        Sourcedt.DefaultView.Sort = "LogDateTime ASC"
                        Sourcedt = Sourcedt.DefaultView.ToTable
                        ' Sort, rename to TId_ names, then clone: the target gets the same TId_
                        ' columns, so ImportRow matches them by name and the source can be
                        ' filtered by those names.
                        Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                        Targetdt = Sourcedt.Clone
                        ' Prefixes every group's column with TId_, for example P,30|H,-10,20|C,0
                        ' becomes TId_P,30|TId_H,-10,20|TId_C,0, matching the renamed columns.
                        strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")
                        ' lt is passed both by value and by reference: GetProcessRecord moves it
                        ' to the returned row and the body may move it again, so each pass anchors
                        ' on the last row handled rather than on the next row in order.
                        For lt As Long = 0 To Sourcedt.Rows.Count - 1
                            drProcess = GetProcessRecord(Sourcedt, strColumnName, intLogInterval, lt, lt, FuncEx)
                            If Not drProcess Is Nothing Then
                                Try
                                    ' The branches test the change fields in a fixed order:
                                    ' process, then phase, then comm-fail, then none for a plain
                                    ' sample.
                                    If Not drProcessRecord Is Nothing Then
                                        Targetdt.ImportRow(drProcess)
                                        ' Targetdt.Rows.Count > 1 skips the first kept row. After
                                        ' a later change to '1', the row procDelay seconds after
                                        ' the change is also kept, but only when no process, phase
                                        ' or comm-fail change lies between the two.
                                        If Targetdt.Rows.Count > 1 AndAlso drProcessRecord(strColProcess) = "1" Then
                                            If intProcess_DelaySec <> 0 Then
                                                drProcess = Nothing
                                                ' Example: a change at 10:00:00 with procDelay 30
                                                ' looks for the row at exactly 10:00:30; with no row
                                                ' at that time nothing extra is kept.
                                                drProcess = GetIntervalRecord(Sourcedt, intProcess_DelaySec, Sourcedt.Rows.IndexOf(drProcessRecord))
                                                If Not drProcess Is Nothing Then
                                                    If Not Check_Process_Or_Phase_Change(Sourcedt, drProcessRecord, drProcess, FuncEx) Then
                                                        Targetdt.ImportRow(drProcess)
                                                    End If
                                                End If
                                            End If
                                        ElseIf Targetdt.Rows.Count > 1 AndAlso drProcessRecord(strColProcess) = "0" Then
                                            drProcess = Nothing
                                            ' Rows(lt) is the change row here, because
                                            ' GetProcessRecord has already moved lt onto it. The
                                            ' next later row whose process value is '1' is kept,
                                            ' followed by its delayed row when that span has no
                                            ' change; if no later '1' exists the walk stops.
                                            drProcess = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColProcess & "='1'")).FirstOrDefault()
                                            If Not drProcess Is Nothing Then
                                                Targetdt.ImportRow(drProcess)
                                                If intProcess_DelaySec <> 0 Then
                                                    drCurrRow = drProcess
                                                    drProcess = Nothing
                                                    drProcess = GetIntervalRecord(Sourcedt, intProcess_DelaySec, Sourcedt.Rows.IndexOf(drCurrRow))
                                                    If Not drProcess Is Nothing Then
                                                        If Not Check_Process_Or_Phase_Change(Sourcedt, drCurrRow, drProcess, FuncEx) Then
                                                            Targetdt.ImportRow(drProcess)
                                                        Else
                                                            ' When the delayed row is rejected or missing, the
                                                            ' walk resumes from the '1' row instead.
                                                            drProcess = drCurrRow
                                                        End If
                                                    Else
                                                        drProcess = drCurrRow
                                                    End If
                                                End If
                                            Else
                                                Exit For
                                            End If
                                        End If
                                    ElseIf Not drPhaseRecord Is Nothing Then
                                        ' A non-zero phaseEarly picks the row that many seconds
                                        ' from the phase change; DateAdd with a negative value
                                        ' lands before it. That row is kept only when its process
                                        ' value is '1'.
                                        If intPhase_EarlySec <> 0 Then
                                            If Not drBeforePhaseChange Is Nothing Then
                                                drBeforePhaseChange = Nothing
                                            End If
                                            drBeforePhaseChange = GetIntervalRecord(Sourcedt, intPhase_EarlySec, Sourcedt.Rows.IndexOf(drPhaseRecord))
                                            If Not drBeforePhaseChange Is Nothing AndAlso drBeforePhaseChange(strColProcess) = "1" Then
                                                ' The checked span includes the phase-change row,
                                                ' whose phase differs from the earlier row's, so the
                                                ' check alone would reject it; the PHASE test admits
                                                ' the row when that phase difference is the earliest
                                                ' change found. Or evaluates both sides, but the
                                                ' check runs first, so strValueChange is fresh
                                                ' whenever the test decides.
                                                If Not Check_Process_Or_Phase_Change(Sourcedt, drBeforePhaseChange, drPhaseRecord, FuncEx) Or strValueChange = "PHASE" Then
                                                    Targetdt.ImportRow(drBeforePhaseChange)
                                                End If
                                            End If
                                        End If
                                        ' The phase-change row itself is kept in every pass
                                        ' through this branch.
                                        Targetdt.ImportRow(drProcess)
                                        If intPhase_DelaySec <> 0 Then
                                            If Not drAfterPhaseChange Is Nothing Then
                                                drAfterPhaseChange = Nothing
                                            End If
                                            ' The row phaseDelay seconds after the phase change is
                                            ' kept when its process value is '1' and the span
                                            ' holds no change; the walk then resumes from it.
                                            drAfterPhaseChange = GetIntervalRecord(Sourcedt, intPhase_DelaySec, Sourcedt.Rows.IndexOf(drPhaseRecord))
                                            If Not drAfterPhaseChange Is Nothing AndAlso drAfterPhaseChange(strColProcess) = "1" Then
                                                If Not Check_Process_Or_Phase_Change(Sourcedt, drPhaseRecord, drAfterPhaseChange, FuncEx) Then
                                                    Targetdt.ImportRow(drAfterPhaseChange)
                                                    If Not drProcess Is Nothing Then
                                                        drProcess = Nothing
                                                    End If
                                                    drProcess = drAfterPhaseChange
                                                End If
                                            End If
                                        End If
                                    ElseIf Not drCommFail Is Nothing Then
                                        ' With a zero comm-fail delay the change row itself is
                                        ' kept; with a non-zero delay only the recovery row below
                                        ' is kept.
                                        If intCommFail_DelaySec = 0 AndAlso Not drProcess Is Nothing Then
                                            Targetdt.ImportRow(drProcess)
                                        End If
                                        If drCommFail(strColCommFail) = "1" Then
                                            ' After a change to '1', the next later row with '0'
                                            ' is found, shifted by the comm-fail delay when that
                                            ' is positive, and kept; with no '0' row the walk
                                            ' stops.
                                            drProcess = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColCommFail & "='0'")).FirstOrDefault()
                                            If Not drProcess Is Nothing Then
                                                If intCommFail_DelaySec > 0 AndAlso Not drProcess Is Nothing Then
                                                    Try
                                                        ' With blnIgnoreSecond the shifted time is cut to
                                                        ' the whole minute, so 10:00:45 plus 30 seconds
                                                        ' looks for 10:01:00 rather than 10:01:15; no row at
                                                        ' exactly that minute gives Nothing.
                                                        drProcess = GetIntervalRecord(Sourcedt, intCommFail_DelaySec, Sourcedt.Rows.IndexOf(drProcess), True)
                                                    Catch ex As Exception
                                                        drProcess = Nothing
                                                    End Try
                                                End If
                                                Targetdt.ImportRow(drProcess)
                                            Else
                                                Exit For
                                            End If
                                        End If
                                    Else
                                        ' No change field set: the returned row is a plain
                                        ' interval sample.
                                        Targetdt.ImportRow(drProcess)
                                    End If
                                    ' Move lt to the last row handled; the Next adds one, so the
                                    ' following GetProcessRecord call anchors on this row.
                                    If Not drProcess Is Nothing Then
                                        lt = Sourcedt.Rows.IndexOf(drProcess)
                                    End If
                                Catch ex As Exception
                                    ' A failure in one step is kept in FuncEx and the walk goes on
                                    ' with the next row.
                                    FuncEx = ex
                                End Try
                            End If
                        Next
                        ' The kept rows get their bracketed names back; the TId_ source copy is
                        ' local to this call.
                        Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                        Targetdt.AcceptChanges()
                    End If
                End If
            End If
        Catch ex As Exception
            FuncEx = ex
        Finally
            ' Fallback when nothing was built. NewRow only creates a detached row that is never
            ' added, so the result has the source's columns and no rows.
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function

    ''' <summary>
    ''' Picks the next row to keep after anchor row j: the earliest of the next process, phase and
    ''' comm-fail changes, each found as the first later row whose value differs from row j's, or
    ''' the sample at j's time plus intLogInterval when that is strictly earlier. It reloads the
    ''' shared column names and comm-fail delay, leaves set only the field for the kind of change
    ''' returned, clears all three when it returns a sample, and writes the returned row's index to
    ''' lngLoopIndex.
    ''' </summary>
    Private Shared Function GetProcessRecord(ByVal dtSourceTable As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, ByVal lngLoop As Long, ByRef lngLoopIndex As Long, Optional ByRef FuncEx As Exception = Nothing) As DataRow
        Dim drReturnRecord As DataRow = Nothing
        ' The caller passes its loop counter, which it last set to the previously kept row, so
        ' lngLoop - 1 is that row; row 0 is the anchor on the first call.
        j = IIf(lngLoop = 0, lngLoop, lngLoop - 1)
        Try
            Try
                ' The names and comm-fail delay are re-read on every call; a malformed parameter
                ' leaves the previous values in place.
                strColProcess = strColumnName.Split("|")(0).Split(",")(0)
                strColPhase = strColumnName.Split("|")(1).Split(",")(0)
                strColCommFail = strColumnName.Split("|")(2).Split(",")(0)
                intCommFail_DelaySec = CInt(strColumnName.Split("|")(2).Split(",")(1))
            Catch ex As Exception
            End Try

            Try
                drProcessRecord = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "' AND " & strColProcess & "<>'" & dtSourceTable.Rows(j)(strColProcess) & "'")).FirstOrDefault()
                ' On the first call, when the first process change goes to '1', the anchor moves
                ' onto that row. The phase and comm-fail searches then start from it, and since
                ' the change row's time equals the anchor's, it comes before every other change
                ' and, with a non-negative interval, before the sample, so it is returned first.
                If lngLoop = 0 Then
                    If drProcessRecord(strColProcess).ToString() = "1" Then
                        j = dtSourceTable.Rows.IndexOf(drProcessRecord)
                    End If
                End If
            Catch ex As Exception
            End Try

            Try
                ' First later row whose phase value differs from row j's; a missing phase column
                ' makes the search fail and leaves it unset for this pass.
                drPhaseRecord = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "' AND " & strColPhase & "<>'" & dtSourceTable.Rows(j)(strColPhase) & "'")).FirstOrDefault()
            Catch ex As Exception
            End Try

            Try
                ' A comm-fail value that reads as empty is not treated as a change.
                drCommFail = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "' AND " & strColCommFail & "<>'" & dtSourceTable.Rows(j)(strColCommFail) & "'")).FirstOrDefault()
                If Not drCommFail Is Nothing Then
                    If drCommFail(strColCommFail).ToString() = String.Empty Then
                        drCommFail = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try

            ' All three changes lie ahead: the earliest wins and an equal time goes to the
            ' later-listed kind, so a process change tied with a phase change is handled as the
            ' phase change. Whichever change wins, the sample at j + intLogInterval is returned
            ' instead when it is strictly earlier.
            If Not drProcessRecord Is Nothing AndAlso Not drPhaseRecord Is Nothing AndAlso Not drCommFail Is Nothing Then
                If CDate(drProcessRecord("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                    If CDate(drProcessRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                        ' Example: interval 60, row j at 10:00:00, process change at 10:05:00.
                        ' 10:01:00 is earlier, so the row at exactly 10:01:00 is returned and all
                        ' three fields are cleared, which the caller reads as a sample. With the
                        ' change at 10:00:40, the change row is returned and only drProcessRecord
                        ' stays set.
                        If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime")) Then
                            ' With no row at exactly the sample time this gives Nothing, the
                            ' caller keeps nothing, and its loop moves the anchor on by one row.
                            drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                            drProcessRecord = Nothing
                            drPhaseRecord = Nothing
                            drCommFail = Nothing
                        Else
                            drReturnRecord = drProcessRecord
                            drPhaseRecord = Nothing
                            drCommFail = Nothing
                        End If
                    Else
                        ' The comm-fail change comes first; an equal sample time does not beat it,
                        ' because the test is strictly less than.
                        If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                            drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                            drCommFail = Nothing
                        Else
                            drReturnRecord = drCommFail
                        End If
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    End If
                ElseIf CDate(drPhaseRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                        drCommFail = Nothing
                    End If
                Else
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            ElseIf Not drProcessRecord Is Nothing AndAlso Not drPhaseRecord Is Nothing AndAlso drCommFail Is Nothing Then
                If CDate(drProcessRecord("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                Else
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                    End If
                End If
            ElseIf Not drProcessRecord Is Nothing AndAlso drPhaseRecord Is Nothing AndAlso Not drCommFail Is Nothing Then
                If CDate(drProcessRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                    drCommFail = Nothing
                Else
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            ElseIf drProcessRecord Is Nothing AndAlso Not drPhaseRecord Is Nothing AndAlso Not drCommFail Is Nothing Then
                If CDate(drPhaseRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                    End If
                    drCommFail = Nothing
                Else
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            Else
                ' Only one change ahead, or none: the change is returned unless the sample comes
                ' strictly first.
                If Not drProcessRecord Is Nothing Then
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                ElseIf Not drPhaseRecord Is Nothing Then
                    If DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                    End If
                Else
                    ' This path is reached when no change lies ahead or when only a comm-fail
                    ' change does. In the second case the earlier of the sample and the comm-fail
                    ' change is returned, and drCommFail stays set only for the change itself.
                    If Not drCommFail Is Nothing AndAlso Not (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                        drReturnRecord = drCommFail
                    Else
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            End If
            ' Reports the returned row's position through the ByRef loop index; when nothing is
            ' returned the caller's index stays as it was.
            If Not drReturnRecord Is Nothing Then
                lngLoopIndex = dtSourceTable.Rows.IndexOf(drReturnRecord)
            End If
        Catch ex As Exception
            ' Errors from reading or converting times end up in FuncEx; any row chosen before the
            ' error is still returned.
            FuncEx = ex
        End Try
        Return drReturnRecord
    End Function

#End Region

#End Region

#Region "Rolling Mill Group (Common Function)"

#Region "PROCESSTABLE"

    '*"3 stands complete rolling mill process table (3 Stands)1|** 3 stands complete rolling mill process table (3 Stands)"
    'example:   UC1_DWN|PROCESS_FLG@PROCESS_NUM1,1,NM_1_ON_CON2,PCT_FD_CL_UC1_ON_SS1,NM_1_COAST_D3,NM_1_OFF_CON3,PCT_FD_CL_UC1_OFF_SS1@PR|ISP_1_BUS1,PROCESS_NUM1,ISP_1_ST_CL,ISP_1_ST_SEQ1,PCT_FD_CL1,SPD_ST1@PR
    Public Shared Function GetRMGProcessTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' Builds a rolling-mill process table from a parameter of the form
        ' PROC@v1#s1,v2#s2,...@ignored|CF. Rows with an ignored value are dropped; for active
        ' values, the ones listed between the first two @, rows are kept every s seconds while
        ' that value lasts; other values keep only the first row of each run. A communication
        ' change between kept rows adds the comm-fail rows. The intLogInterval argument is not
        ' used for sampling; each active value's own #seconds is.
        Dim Targetdt As DataTable = Nothing
        Dim dtProcessTable As DataTable = Nothing
        Dim dtOtherTable As DataTable = Nothing
        Dim dtEndTable As DataTable = Nothing
        Dim dtResult As DataTable = Nothing
        Dim dtRowSearch As DataTable = Nothing
        Dim lngIndex As Long = 0
        Dim intFindRowProcessIndex As Integer = 0

        Try
            If Not Sourcedt Is Nothing Then
                If Sourcedt.Rows.Count > 0 Then
                    ' Rename renames the passed table's columns in place as well as in the copy it
                    ' returns; the filters below use the TId_ names.
                    Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                    strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")
                    Try

                        ' strActProcess is rebuilt from empty on each call; the other fields are
                        ' overwritten.
                        strActProcess = String.Empty

                        ' Example: TId_P@1#30,2,3#60@9|TId_C gives process column TId_P, active
                        ' values 1,2,3 with intervals 30, none and 60, ignored value 9 and
                        ' comm-fail column TId_C.
                        strColProcess = strColumnName.Split("@")(0)
                        For lngIndex = 0 To strColumnName.Split("@")(1).Split(",").Length - 1
                            strActProcess = strActProcess + strColumnName.Split("@")(1).Split(",")(lngIndex).Split("#")(0) + ","
                        Next
                        strActProcess = strActProcess.TrimEnd(",")

                        strIgnoreProcess = strColumnName.Split("|")(0).Split("@")(2)

                        strColCommFail = strColumnName.Split("|")(1)

                    Catch ex As Exception
                    End Try

                    dtProcessTable = Sourcedt.Clone()
                    dtEndTable = Sourcedt.Clone()

                    'Get Active Process Record
                    Dim drSelect As DataRow() = Sourcedt.Select(strColProcess + " IN  (" + strActProcess + ")")
                    ' Active rows are collected first; CopyToDataTable throws on an empty array,
                    ' hence the Nothing check before copying.
                    dtOtherTable = If(drSelect.Length > 0, drSelect.CopyToDataTable(), Nothing)
                    If dtOtherTable Is Nothing = False Then
                        dtProcessTable = dtOtherTable.Copy()
                    End If
                    ' dtResult holds the rows whose value is neither active nor ignored; it is
                    ' kept to recognise those values later, so ignored rows never reach the scan.
                    drSelect = Sourcedt.Select(strColProcess + " NOT IN  (" + strActProcess + "," + strIgnoreProcess + ")")
                    dtResult = If(drSelect.Length > 0, drSelect.CopyToDataTable(), Nothing)
                    If dtResult Is Nothing = False Then
                        dtProcessTable.Merge(dtResult)
                    End If

                    ' The merged rows are put in time order, since the scan samples forward by
                    ' time and compares each row with the one before it.
                    dtProcessTable.DefaultView.Sort = "LogDateTime ASC"
                    dtProcessTable = dtProcessTable.DefaultView.ToTable()

                    Try
                        ' intLogInterval is reused as the current value's sample interval, looked
                        ' up only when the value differs from the previous row's.
                        intLogInterval = 0
                        strProcess = strColumnName.Split("@")(1).Split(",")

                        For lngIndex = 0 To dtProcessTable.Rows.Count - 1

                            If lngIndex = 0 OrElse (dtProcessTable.Rows(lngIndex)(strColProcess).ToString() <> dtProcessTable.Rows(lngIndex - 1)(strColProcess).ToString()) Then
                                Try
                                    ' The value's position in the active list selects its
                                    ' strProcess entry; a value without #seconds, or one not in
                                    ' the list (index -1), throws, and the interval becomes 0,
                                    ' which turns sampling off for that run.
                                    intFindRowProcessIndex = Array.IndexOf(strActProcess.Split(","), dtProcessTable.Rows(lngIndex)(strColProcess).ToString())
                                    intLogInterval = strProcess(intFindRowProcessIndex).Split("#")(1)
                                Catch ex As Exception
                                    intLogInterval = 0
                                End Try
                            End If

                            If Array.IndexOf(strActProcess.Split(","), dtProcessTable.Rows(lngIndex)(strColProcess).ToString()) >= 0 Then
                                ' Sampling applies when this and the previous row are both active
                                ' and the interval is positive. The previous row is where the last
                                ' pass left the index, normally the last row kept.
                                If lngIndex > 0 AndAlso intLogInterval > 0 AndAlso Array.IndexOf(strActProcess.Split(","), dtProcessTable.Rows(lngIndex - 1)(strColProcess).ToString()) >= 0 Then
                                    If dtRowSearch Is Nothing = False Then
                                        dtRowSearch = Nothing
                                    End If
                                    ' All rows with the current value, used to confirm that a
                                    ' sampled row still belongs to this value.
                                    dtRowSearch = (dtProcessTable.Select(strColProcess & "='" & dtProcessTable.Rows(lngIndex)(strColProcess) & "'")).CopyToDataTable()

                                    ' Example: interval 30 and previous row at 10:00:00 with value
                                    ' 1: the row at 10:00:30 is taken if it exists and still has
                                    ' the current value; otherwise it is discarded.
                                    drProcessRecord = GetIntervalRecord(dtProcessTable, intLogInterval, lngIndex - 1)
                                    If drProcessRecord Is Nothing = False Then
                                        If dtRowSearch.Select("LogDateTime='" & drProcessRecord("LogDateTime") & "'").Count = 0 Then
                                            drProcessRecord = Nothing
                                        End If
                                    End If
                                    ' With no usable sample, the earlier is taken of the first
                                    ' later row with another value and the first row at or after
                                    ' the sample time that still has the previous value. Example:
                                    ' previous at 10:00:00, interval 30, no row at 10:00:30 but
                                    ' one at 10:00:35 with the same value, and a change at
                                    ' 10:02:00: the 10:00:35 row is kept.
                                    If drProcessRecord Is Nothing Then
                                        Try
                                            drProcessRecord = (dtProcessTable.Select("LogDateTime>'" & dtProcessTable.Rows(lngIndex - 1)("LogDateTime") & "' AND " & strColProcess & "<>'" & dtProcessTable.Rows(lngIndex - 1)(strColProcess) & "'")).FirstOrDefault()
                                            If drProcessRecord Is Nothing = False Then
                                                drBeforePhaseChange = (dtProcessTable.Select("LogDateTime>='" & DateAdd(DateInterval.Second, intLogInterval, dtProcessTable.Rows(lngIndex - 1)("LogDateTime")) & "' AND " & strColProcess & "='" & dtProcessTable.Rows(lngIndex - 1)(strColProcess) & "'")).FirstOrDefault()
                                                If drBeforePhaseChange Is Nothing = False Then
                                                    If CDate(drBeforePhaseChange("LogDateTime")) < CDate(drProcessRecord("LogDateTime")) Then
                                                        drProcessRecord = drBeforePhaseChange
                                                        drBeforePhaseChange = Nothing
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    End If
                                Else
                                    ' Without sampling, the current row is kept as it is.
                                    drProcessRecord = dtProcessTable.Rows(lngIndex)
                                End If
                            Else
                                drProcessRecord = dtProcessTable.Rows(lngIndex)
                            End If

                            If drProcessRecord Is Nothing = False Then
                                ' From the second row on, the candidate is checked against the
                                ' last kept row over the full source; when the earliest change
                                ' between them is a communication change, the comm-fail change row
                                ' is kept first. If that change goes to '1', the candidate becomes
                                ' the next source row whose comm-fail value is '0', and the walk
                                ' stops if there is none.
                                If lngIndex > 0 Then
                                    drCurrRow = dtEndTable.Rows(dtEndTable.Rows.Count - 1)
                                    If Check_Process_Or_Phase_Change(Sourcedt, drCurrRow, drProcessRecord, FuncEx) Then
                                        If strValueChange = "COMMUNICATION" Then
                                            Try
                                                ' '*' values and values equal to the last kept row's
                                                ' are not counted as a comm-fail change.
                                                drCommFail = (Sourcedt.Select("LogDateTime>'" & drCurrRow("LogDateTime") & "'  AND " & strColCommFail & "<>'*' AND " & strColCommFail & "<>'" & drCurrRow(strColCommFail) & "'")).FirstOrDefault()
                                                If Not drCommFail Is Nothing AndAlso drCommFail(strColCommFail).ToString() = String.Empty Then
                                                    drCommFail = Nothing
                                                Else
                                                    dtEndTable.ImportRow(drCommFail)
                                                    If drCommFail.Item(strColCommFail) = "1" Then
                                                        drProcessRecord = (Sourcedt.Select("LogDateTime>'" & drCommFail("LogDateTime") & "' AND " & strColCommFail & "='0'")).FirstOrDefault()
                                                        If drProcessRecord Is Nothing Then
                                                            Exit For
                                                        End If
                                                    End If
                                                    drCommFail = Nothing
                                                End If
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    End If
                                End If
                                ' The chosen row is kept. After a comm-fail jump it comes from the
                                ' source table rather than dtProcessTable, which the index lookup
                                ' below allows for.
                                dtEndTable.ImportRow(drProcessRecord)

                                If dtResult Is Nothing = False Then
                                    Try
                                        ' A value outside the active list keeps only the first row
                                        ' of its run: the index moves to just before the next row
                                        ' with another value, so the Next lands on that row.
                                        If dtResult.Select(strColProcess & "='" & drProcessRecord(strColProcess) & "'").Count > 0 Then
                                            Try
                                                drProcessRecord = (dtProcessTable.Select("LogDateTime>'" & drProcessRecord("LogDateTime") & "' AND " & strColProcess & "<>'" & drProcessRecord(strColProcess) & "'")).FirstOrDefault()
                                                lngIndex = dtProcessTable.Rows.IndexOf(drProcessRecord) - 1
                                            Catch ex As Exception

                                            End Try
                                        Else
                                            ' Otherwise the walk continues from the kept row. A
                                            ' row taken from the source table is not in
                                            ' dtProcessTable, so IndexOf gives -1 and its place is
                                            ' found by time: the row with the same time, or else
                                            ' the first later row minus one so the Next lands on
                                            ' it; no later row ends the walk.
                                            lngIndex = dtProcessTable.Rows.IndexOf(drProcessRecord)
                                            If lngIndex < 0 Then
                                                Try
                                                    drCurrRow = Nothing
                                                    drCurrRow = (dtProcessTable.Select("LogDateTime='" & drProcessRecord("LogDateTime") & "'")).FirstOrDefault()
                                                    If drCurrRow Is Nothing Then
                                                        drCurrRow = (dtProcessTable.Select("LogDateTime>'" & drProcessRecord("LogDateTime") & "'")).FirstOrDefault()
                                                        If drCurrRow Is Nothing Then
                                                            Exit For
                                                        Else
                                                            lngIndex = dtProcessTable.Rows.IndexOf(drCurrRow) - 1
                                                        End If
                                                    Else
                                                        lngIndex = dtProcessTable.Rows.IndexOf(drCurrRow)
                                                    End If
                                                Catch ex As Exception

                                                End Try
                                            End If
                                        End If
                                    Catch ex As Exception
                                        lngIndex = dtProcessTable.Rows.IndexOf(drProcessRecord)
                                    End Try
                                Else
                                    lngIndex = dtProcessTable.Rows.IndexOf(drProcessRecord)
                                End If
                            End If
                        Next
                    Catch ex As Exception
                    End Try

                    dtEndTable = Rename_DataTable_ColumnName(dtEndTable, "A")
                    dtEndTable.AcceptChanges()

                    If Not dtEndTable Is Nothing Then
                        ' The result is a copy, so disposing dtEndTable in Finally does not affect
                        ' it.
                        Targetdt = dtEndTable.Copy
                        Targetdt.AcceptChanges()
                    End If
                End If

            End If

        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
            ' The working tables are local to this call and are disposed here whatever path was
            ' taken.
            If Not dtOtherTable Is Nothing Then
                dtOtherTable.Dispose()
            End If
            If Not dtResult Is Nothing Then
                dtResult.Dispose()
            End If
            If Not dtProcessTable Is Nothing Then
                dtProcessTable.Dispose()
            End If
            If Not dtEndTable Is Nothing Then
                dtEndTable.Dispose()
            End If
            If Not dtRowSearch Is Nothing Then
                dtRowSearch.Dispose()
            End If

        End Try

        Return Targetdt
    End Function
#End Region

#End Region

#Region "Blender Group (Common Function)"

#Region "PROCESSTABLE"

    '*"Blender cycle values (1 cycle)2|** Blender cycle values (1 cycle)"
    Public Shared Function GetBlenderProcessTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' Builds a blender cycle table from three bare column names, PROC|PHASE|CF. It walks the
        ' sorted source with GetBlenderProcessRecord, keeping samples and change rows; after a
        ' change to '0' in the process or phase column it jumps to the next '1' in that column,
        ' and after a comm-fail change to '1' to the next '0', so the rows in between are left
        ' out.
        Dim Targetdt As DataTable = Nothing
        Try
            If Not Sourcedt Is Nothing Then
                Dim drCycle As DataRow
                Dim strErrMsg As String = String.Empty
                Dim blnValidationCheck As Boolean = True
                If Not Sourcedt Is Nothing Then
                    If Sourcedt.Rows.Count > 0 Then
                        Try
                            Dim strCheckColumn As String = String.Empty
                            ' Each of the three groups must be a single field; only the process
                            ' and phase columns are checked against the source.
                            If Not strColumnName.Split("|").Length = 3 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(0).Split(",").Length = 1 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(1).Split(",").Length = 1 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(2).Split(",").Length = 1 Then
                                blnValidationCheck = False
                            End If
                            If blnValidationCheck Then
                                strCheckColumn = strColumnName.Split("|")(0)
                                If Not strCheckColumn = String.Empty Then
                                    If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                        strErrMsg = "Process Change Column Not Found In Source Table"
                                        blnValidationCheck = False
                                    End If
                                End If
                                strCheckColumn = strColumnName.Split("|")(1)
                                If Not strCheckColumn = String.Empty Then
                                    If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                        strErrMsg = "Phase Name Column Not Found In Source Table"
                                        blnValidationCheck = False
                                    End If
                                End If
                            Else
                                strErrMsg = "Custom Parameter Input Not Proper"
                            End If

                        Catch ex As Exception
                            FuncEx = ex
                        Finally
                            If Not strErrMsg = String.Empty Then
                                WriteErrorLogFileXml("Report Processing", String.Empty, "Customize Business Logic", String.Empty, String.Empty, TranslateDateTime(Now()), strErrMsg)
                            End If
                        End Try
                        If blnValidationCheck Then

                            Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                            Targetdt = Sourcedt.Clone
                            ' Each group becomes a TId_ name, for example P|H|C becomes
                            ' TId_P|TId_H|TId_C.
                            strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")
                            Sourcedt.DefaultView.Sort = "LogDateTime ASC"
                            Sourcedt = Sourcedt.DefaultView.ToTable
                            Sourcedt.AcceptChanges()
                            ' As in GetProcessTable, lt is moved by the finder and again below, so
                            ' each pass anchors on the last row handled.
                            For lt As Long = 0 To Sourcedt.Rows.Count - 1
                                drCycle = GetBlenderProcessRecord(Sourcedt, strColumnName, intLogInterval, lt, lt, FuncEx)
                                If Not drCycle Is Nothing Then
                                    Try
                                        If Not drProcessRecord Is Nothing Then
                                            Targetdt.ImportRow(drCycle)
                                            ' From the second kept row on, a process change to '0'
                                            ' is followed by a jump to the next row after it whose
                                            ' process value is '1', which is kept; with no such
                                            ' row the walk stops.
                                            If Targetdt.Rows.Count > 1 Then
                                                If drProcessRecord(strColProcess) = "0" Then
                                                    drCycle = Nothing
                                                    drCycle = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColProcess & "='1'")).FirstOrDefault()
                                                    If drCycle Is Nothing = False Then
                                                        Targetdt.ImportRow(drCycle)
                                                    Else
                                                        Exit For
                                                    End If
                                                End If
                                            End If
                                        ElseIf Not drPhaseRecord Is Nothing Then
                                            Targetdt.ImportRow(drCycle)

                                            ' A phase change to '0' also keeps the phase row
                                            ' unless it is the row just kept; the two differ when
                                            ' the finder returned a sample with drPhaseRecord
                                            ' still set. The walk then jumps to the next row after
                                            ' the phase row with phase '1'.
                                            If Targetdt.Rows.Count > 1 Then
                                                If drPhaseRecord(strColPhase) = "0" Then
                                                    If drCycle("LogDateTime") <> drPhaseRecord("LogDateTime") Then
                                                        Targetdt.ImportRow(drPhaseRecord)
                                                    End If
                                                    drCycle = Nothing
                                                    drCycle = (Sourcedt.Select("LogDateTime>'" & drPhaseRecord("LogDateTime") & "' AND " & strColPhase & "='1'")).FirstOrDefault()
                                                    If drCycle Is Nothing = False Then
                                                        Targetdt.ImportRow(drCycle)
                                                    Else
                                                        Exit For
                                                    End If
                                                End If
                                            End If

                                        ElseIf Not drCommFail Is Nothing Then
                                            Targetdt.ImportRow(drCycle)

                                            ' A comm-fail change to '1' skips ahead to the next
                                            ' row whose comm-fail value is '0'; with none the walk
                                            ' stops.
                                            If drCommFail(strColCommFail) = "1" Then
                                                drCycle = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColCommFail & "='0'")).FirstOrDefault()
                                                If drCycle Is Nothing = False Then
                                                    Targetdt.ImportRow(drCycle)
                                                Else
                                                    Exit For
                                                End If
                                            End If
                                        Else
                                            Targetdt.ImportRow(drCycle)
                                        End If
                                        If Not drCycle Is Nothing Then
                                            ' Move lt to the last row handled; the Next adds one,
                                            ' so the next finder call anchors on this row.
                                            lt = Sourcedt.Rows.IndexOf(drCycle)
                                        End If
                                    Catch ex As Exception
                                        FuncEx = ex
                                    End Try
                                End If
                            Next
                            Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                            Targetdt.AcceptChanges()
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function

    ''' <summary>
    ''' Next-row finder for the blender table. Like GetProcessRecord it returns the earliest of the
    ''' next process, phase and comm-fail changes after anchor row j, or the row at j +
    ''' intLogInterval when that is strictly earlier. Here the first call seeks the first phase '1'
    ''' instead of the first process change, a process change tied with a phase change wins, and a
    ''' phase change within two intervals keeps drPhaseRecord set even when the sample is returned.
    ''' </summary>
    Private Shared Function GetBlenderProcessRecord(ByVal dtSourceTable As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, ByVal lngLoop As Long, ByRef lngLoopIndex As Long, Optional ByRef FuncEx As Exception = Nothing) As DataRow
        Dim drReturnRecord As DataRow = Nothing
        j = IIf(lngLoop = 0, lngLoop, lngLoop - 1)
        Try
            Try
                ' The three groups are bare column names here, with no offsets.
                strColProcess = strColumnName.Split("|")(0)
                strColPhase = strColumnName.Split("|")(1)
                strColCommFail = strColumnName.Split("|")(2)
            Catch ex As Exception

            End Try
            Try
                If lngLoop = 0 Then
                    ' First call: the first row from the start whose phase equals 1, compared as a
                    ' number rather than as text.
                    drPhaseRecord = (dtSourceTable.Select("LogDateTime>='" & dtSourceTable.Rows(0)("LogDateTime") & "' AND " & strColPhase & "=1")).FirstOrDefault()
                Else
                    ' Later calls: the first later row whose phase value differs from row j's.
                    drPhaseRecord = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "' AND " & strColPhase & "<>'" & dtSourceTable.Rows(j)(strColPhase) & "'")).FirstOrDefault()

                End If
                If lngLoop = 0 Then
                    ' When a first phase '1' is found, the anchor moves to it, so the process and
                    ' comm-fail searches start from that row.
                    If drPhaseRecord(strColPhase).ToString() = "1" Then
                        j = dtSourceTable.Rows.IndexOf(drPhaseRecord)
                    End If
                End If
            Catch ex As Exception
            End Try

            Try
                drProcessRecord = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "' AND " & strColProcess & "<>'" & dtSourceTable.Rows(j)(strColProcess) & "'")).FirstOrDefault()
            Catch ex As Exception
            End Try

            Try
                drCommFail = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "' AND " & strColCommFail & "<>'" & dtSourceTable.Rows(j)(strColCommFail) & "'")).FirstOrDefault()
                If Not drCommFail Is Nothing Then
                    ' A comm-fail value that reads as empty is not treated as a change.
                    If drCommFail(strColCommFail).ToString() = String.Empty Then
                        drCommFail = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try

            If Not drProcessRecord Is Nothing = True AndAlso Not drPhaseRecord Is Nothing = True AndAlso Not drCommFail Is Nothing = True Then
                ' Not (process > phase) sends a process change that ties with a phase change down
                ' the process path.
                If Not (CDate(drProcessRecord("LogDateTime")) > CDate(drPhaseRecord("LogDateTime"))) Then
                    If (CDate(drProcessRecord("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                        If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                            drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                            drProcessRecord = Nothing
                            drPhaseRecord = Nothing
                            drCommFail = Nothing
                        Else
                            drReturnRecord = drProcessRecord
                            drPhaseRecord = Nothing
                            drCommFail = Nothing
                        End If
                    Else
                        If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                            drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                            drCommFail = Nothing
                        Else
                            drReturnRecord = drCommFail
                        End If
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    End If
                ElseIf CDate(drPhaseRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                        drCommFail = Nothing
                    End If
                Else
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            ElseIf Not drProcessRecord Is Nothing = True AndAlso Not drPhaseRecord Is Nothing = True AndAlso drCommFail Is Nothing = True Then
                If CDate(drProcessRecord("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                Else
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        ' The sample is returned, but when the phase change is no more than two
                        ' intervals after row j, drPhaseRecord stays set so the caller handles the
                        ' phase row too. Example: interval 60, j at 10:00:00, phase change at
                        ' 10:01:30: the 10:01:00 row is returned, 10:02:00 is not before 10:01:30,
                        ' and the phase row stays in view.
                        If DateAdd(DateInterval.Second, intLogInterval * 2, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime")) Then
                            drProcessRecord = Nothing
                            drPhaseRecord = Nothing
                        Else
                            drProcessRecord = Nothing
                        End If
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                    End If
                End If
            ElseIf Not drProcessRecord Is Nothing = True AndAlso drPhaseRecord Is Nothing = True AndAlso Not drCommFail Is Nothing = True Then
                If CDate(drProcessRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                    drCommFail = Nothing
                Else
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            ElseIf drProcessRecord Is Nothing = True AndAlso Not drPhaseRecord Is Nothing = True AndAlso Not drCommFail Is Nothing = True Then
                If CDate(drPhaseRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                    End If
                    drCommFail = Nothing
                Else
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            Else
                ' Only one change ahead, or none: the change is returned unless the sample comes
                ' strictly first.
                If Not drProcessRecord Is Nothing Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                ElseIf drPhaseRecord Is Nothing = False Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drPhaseRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drPhaseRecord
                        drProcessRecord = Nothing
                    End If
                Else
                    ' Only a comm-fail change ahead, or nothing: the sample is returned and
                    ' drCommFail is left as found, so with a comm-fail change ahead the caller
                    ' handles the sample through its comm-fail branch.
                    drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            End If
            If Not drReturnRecord Is Nothing Then
                ' Reports the returned row's position through the ByRef loop index; with nothing
                ' returned the caller's index stays as it was.
                lngLoopIndex = dtSourceTable.Rows.IndexOf(drReturnRecord)
            End If
        Catch ex As Exception
            FuncEx = ex
        End Try
        Return drReturnRecord
    End Function

#End Region

#End Region

#Region "Compression Group (Common Function)"


#Region "PROCESSTABLE"

    ''' <summary>
    ''' Builds a compression process table from PROC,startValue,delay|CF. Using
    ''' GetCompressionProcessRecord it keeps the first row with the start value and each process
    ''' change. After a change to the start value it also keeps the row delay seconds later when
    ''' nothing changes in between. Interval samples are kept only while the process value equals
    ''' the start value, and comm-fail changes are kept with the rows up to recovery left out.
    ''' </summary>
    Public Shared Function GetCompressionProcessTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        Dim Targetdt As DataTable = Nothing
        Try
            If Not Sourcedt Is Nothing Then
                Dim drProcess As DataRow
                Dim strErrMsg As String = String.Empty
                Dim blnValidationCheck As Boolean = True
                If Not Sourcedt Is Nothing Then
                    If Sourcedt.Rows.Count > 0 Then
                        Try
                            Dim strCheckColumn As String = String.Empty
                            ' Two groups: three comma fields, then a single comm-fail column; only
                            ' the process column is checked against the source.
                            If Not strColumnName.Split("|").Length = 2 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(0).Split(",").Length = 3 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(1).Split(",").Length = 1 Then
                                blnValidationCheck = False
                            End If
                            If blnValidationCheck Then
                                strCheckColumn = strColumnName.Split("|")(0).Split(",")(0)
                                If Not strCheckColumn = String.Empty Then
                                    If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                        strErrMsg = "Process Change Column Not Found In Source Table"
                                        blnValidationCheck = False
                                    End If
                                End If
                            Else
                                strErrMsg = "Custom Parameter Input Not Proper"
                            End If
                        Catch ex As Exception
                            FuncEx = ex
                        Finally
                            If Not strErrMsg = String.Empty Then
                                WriteErrorLogFileXml("Report Processing", String.Empty, "Customize Business Logic", String.Empty, String.Empty, TranslateDateTime(Now()), strErrMsg)
                            End If
                        End Try
                        If blnValidationCheck Then
                            Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                            Targetdt = Sourcedt.Clone
                            strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")
                            ' As in the other builders, lt is moved by the finder and again below,
                            ' so each pass anchors on the last row handled.
                            For lt As Long = 0 To Sourcedt.Rows.Count - 1
                                drProcess = GetCompressionProcessRecord(Sourcedt, strColumnName, intLogInterval, lt, lt, FuncEx)
                                If Not drProcess Is Nothing Then
                                    Try
                                        If Not drProcessRecord Is Nothing Then
                                            Targetdt.ImportRow(drProcess)
                                            '(",CN","CN,STARTED,CN1")
                                            If drProcessRecord(strColProcess) = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                drProcess = Nothing
                                                drProcess = GetIntervalRecord(Sourcedt, strColumnName.Split("|")(0).Split(",")(2), Sourcedt.Rows.IndexOf(drProcessRecord))
                                                If Not drProcess Is Nothing = True Then
                                                    If Not Check_Process_Or_Phase_Change(Sourcedt, drProcessRecord, drProcess, FuncEx) Then
                                                        Targetdt.ImportRow(drProcess)
                                                    Else
                                                        drProcess = drProcessRecord
                                                    End If
                                                End If
                                            ElseIf Targetdt.Rows.Count > 1 AndAlso drProcessRecord(strColProcess) <> strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                drProcess = Nothing
                                                drProcess = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColProcess & "<>'*' AND " & strColProcess & "<>'" & Sourcedt.Rows(lt)(strColProcess) & "'")).FirstOrDefault()
                                                If Not drProcess Is Nothing Then
                                                    If Not Check_Process_Or_Phase_Change(Sourcedt, drProcessRecord, Sourcedt.Rows(Sourcedt.Rows.IndexOf(drProcess) - 1), FuncEx) Then
                                                        Targetdt.ImportRow(drProcess)
                                                        If drProcess(strColProcess) = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                            drCurrRow = drProcess
                                                            drProcess = Nothing
                                                            drProcess = GetIntervalRecord(Sourcedt, strColumnName.Split("|")(0).Split(",")(2), Sourcedt.Rows.IndexOf(drCurrRow))
                                                            If drProcess Is Nothing = False Then
                                                                If Not Check_Process_Or_Phase_Change(Sourcedt, drCurrRow, drProcess, FuncEx) Then
                                                                    Targetdt.ImportRow(drProcess)
                                                                Else
                                                                    drProcess = drCurrRow
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        drProcess = drProcessRecord
                                                    End If
                                                Else
                                                    Exit For
                                                End If
                                            End If
                                        ElseIf Not drCommFail Is Nothing Then
                                            Targetdt.ImportRow(drProcess)
                                            ' A comm-fail change to '1' skips ahead to the next
                                            ' row with '0', which is kept; with none the walk
                                            ' stops.
                                            If drCommFail(strColCommFail) = "1" Then
                                                drProcess = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColCommFail & "='0'")).FirstOrDefault()
                                                If Not drProcess Is Nothing Then
                                                    Targetdt.ImportRow(drProcess)
                                                Else
                                                    Exit For
                                                End If
                                            End If
                                        Else
                                            ' Plain samples are kept only while the process value
                                            ' equals the start value.
                                            If drProcess(strColProcess) = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                Targetdt.ImportRow(drProcess)
                                            End If
                                        End If
                                        If Not drProcess Is Nothing Then
                                            lt = Sourcedt.Rows.IndexOf(drProcess)
                                        End If
                                    Catch ex As Exception
                                        FuncEx = ex
                                    End Try
                                End If
                            Next

                            Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                            Targetdt.AcceptChanges()
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function

    ''' <summary>
    ''' Next-row finder for the compression, CFM and roll-compactor tables: only process and
    ''' comm-fail changes are considered, and a '*' value never counts as a change. It returns the
    ''' earlier of the change and the row at j + intLogInterval, taking the sample only when
    ''' strictly earlier, writes the returned row's index to lngLoopIndex, and leaves
    ''' drProcessRecord or drCommFail set to mark a change.
    ''' </summary>
    Private Shared Function GetCompressionProcessRecord(ByVal dtSourceTable As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, ByVal lngLoop As Long, ByRef lngLoopIndex As Long, Optional ByRef FuncEx As Exception = Nothing) As DataRow
        Dim drReturnRecord As DataRow = Nothing
        j = IIf(lngLoop = 0, lngLoop, lngLoop - 1)
        Try
            Try
                'Compression "Basic Functions" 
                '1. Get Process Record.
                '2. Get Process Change Record.
                '3. Get Communication Fail Record according to Record.
                strColProcess = strColumnName.Split("|")(0).Split(",")(0)
                strColCommFail = strColumnName.Split("|")(1)
            Catch ex As Exception

            End Try
            Try
                'Get Process, from this record "LogDateTime" to continue process.
                If lngLoop = 0 Then
                    ' First call: the first row with the start value; if found, the anchor moves
                    ' there so the scan begins where the process first takes that value.
                    drProcessRecord = (dtSourceTable.Select("LogDateTime>='" & dtSourceTable.Rows(0)("LogDateTime") & "' AND " & strColProcess & "='" & strColumnName.Split("|")(0).Split(",")(1) & "'")).FirstOrDefault()
                Else
                    ' Later calls: the first later row whose process value is neither '*' nor row
                    ' j's value.
                    drProcessRecord = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "'  AND " & strColProcess & "<>'*' AND " & strColProcess & "<>'" & dtSourceTable.Rows(j)(strColProcess) & "'")).FirstOrDefault()
                End If
                If lngLoop = 0 Then
                    If drProcessRecord(strColProcess).ToString() = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                        j = dtSourceTable.Rows.IndexOf(drProcessRecord)
                    End If
                End If
            Catch ex As Exception
            End Try

            Try
                ' First later row with a different comm-fail value other than '*'; an empty value
                ' is then discarded.
                drCommFail = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "'  AND " & strColCommFail & "<>'*' AND " & strColCommFail & "<>'" & dtSourceTable.Rows(j)(strColCommFail) & "'")).FirstOrDefault()
                If Not drCommFail Is Nothing Then
                    If drCommFail(strColCommFail).ToString() = String.Empty Then
                        drCommFail = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Only a process change ahead: the sample is returned when strictly earlier and
            ' drProcessRecord is cleared, so the caller treats it as a sample; otherwise the
            ' change row is returned.
            If Not drProcessRecord Is Nothing AndAlso drCommFail Is Nothing Then
                If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                    drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                    If DateAdd(DateInterval.Second, intLogInterval * 2, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime")) Then
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drProcessRecord = Nothing
                    End If
                Else
                    drReturnRecord = drProcessRecord
                End If
            ElseIf Not drProcessRecord Is Nothing AndAlso Not drCommFail Is Nothing = True Then
                ' Both ahead: the earliest wins, a tie going to the comm-fail change.
                If CDate(drProcessRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                    drCommFail = Nothing
                Else
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            Else
                If Not drProcessRecord Is Nothing Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                Else

                    ' No process change ahead: the sample is returned and drCommFail is left as
                    ' found.
                    drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If

            End If
            If Not drReturnRecord Is Nothing Then
                ' Reports the returned row's position through the ByRef loop index.
                lngLoopIndex = dtSourceTable.Rows.IndexOf(drReturnRecord)
            End If
        Catch ex As Exception
            FuncEx = ex
        End Try
        Return drReturnRecord
    End Function

    ''' <summary>
    ''' Builds a table from PROC,startValue,endValue|CF using GetCompressionProcessRecord. Process
    ''' changes to the start value are kept, the first change to the end value is kept and ends the
    ''' walk, samples are kept only while the value equals the start value, and comm-fail handling
    ''' matches the compression table. Here the third field is only compared with row values, not
    ''' used as an offset.
    ''' </summary>
    Public Shared Function GetCFMProcessTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        Dim Targetdt As DataTable = Nothing
        Try
            If Not Sourcedt Is Nothing Then
                Dim drProcess As DataRow
                Dim strErrMsg As String = String.Empty
                Dim blnValidationCheck As Boolean = True
                If Not Sourcedt Is Nothing Then
                    If Sourcedt.Rows.Count > 0 Then
                        Try
                            Dim strCheckColumn As String = String.Empty
                            If Not strColumnName.Split("|").Length = 2 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(0).Split(",").Length = 3 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(1).Split(",").Length = 1 Then
                                blnValidationCheck = False
                            End If
                            If blnValidationCheck Then
                                strCheckColumn = strColumnName.Split("|")(0).Split(",")(0)
                                If Not strCheckColumn = String.Empty Then
                                    If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                        strErrMsg = "Process Change Column Not Found In Source Table"
                                        blnValidationCheck = False
                                    End If
                                End If
                            Else
                                strErrMsg = "Custom Parameter Input Not Proper"
                            End If
                        Catch ex As Exception
                            FuncEx = ex
                        Finally
                            If Not strErrMsg = String.Empty Then
                                WriteErrorLogFileXml("Report Processing", String.Empty, "Customize Business Logic", String.Empty, String.Empty, TranslateDateTime(Now()), strErrMsg)
                            End If
                        End Try
                        If blnValidationCheck Then
                            Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                            Targetdt = Sourcedt.Clone
                            strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")
                            For lt As Long = 0 To Sourcedt.Rows.Count - 1
                                drProcess = GetCompressionProcessRecord(Sourcedt, strColumnName, intLogInterval, lt, lt, FuncEx)
                                If Not drProcess Is Nothing Then
                                    Try
                                        If Not drProcessRecord Is Nothing Then
                                            If drProcess(strColProcess) = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                Targetdt.ImportRow(drProcess)
                                            ElseIf drProcess(strColProcess) = strColumnName.Split("|")(0).Split(",")(2).ToString Then
                                                Targetdt.ImportRow(drProcess)
                                                Exit For
                                            End If
                                        ElseIf Not drCommFail Is Nothing Then
                                            Targetdt.ImportRow(drProcess)
                                            ' A comm-fail change to '1' skips ahead to the next
                                            ' row with '0', which is kept; with none the walk
                                            ' stops.
                                            If drCommFail(strColCommFail) = "1" Then
                                                drProcess = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColCommFail & "='0'")).FirstOrDefault()
                                                If Not drProcess Is Nothing Then
                                                    Targetdt.ImportRow(drProcess)
                                                Else
                                                    Exit For
                                                End If

                                            End If
                                        Else
                                            If drProcess(strColProcess) = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                Targetdt.ImportRow(drProcess)
                                            End If
                                        End If
                                        If Not drProcess Is Nothing Then
                                            lt = Sourcedt.Rows.IndexOf(drProcess)
                                        End If
                                    Catch ex As Exception
                                        FuncEx = ex
                                    End Try
                                End If
                            Next

                            Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                            Targetdt.AcceptChanges()
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function


#Region "Backup Code"
    ''' <summary>
    ''' Next-row finder for a compression-style scan whose start value is the literal '2', not a
    ''' parameter field. Otherwise its rules are those of GetCompressionProcessRecord: process and
    ''' comm-fail changes other than '*', the earlier of the change and the interval sample, and the
    ''' returned row's index written to lngLoopIndex.
    ''' </summary>
    Private Shared Function GetCompressionProcessRecord_BAK(ByVal dtSourceTable As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, ByVal lngLoop As Long, ByRef lngLoopIndex As Long, Optional ByRef FuncEx As Exception = Nothing) As DataRow
        Dim drReturnRecord As DataRow = Nothing
        j = IIf(lngLoop = 0, lngLoop, lngLoop - 1)
        Try
            Try
                'Compression "Basic Functions" 
                '1. Get Process Record.
                '2. Get Process Change Record.
                '3. Get Communication Fail Record according to Record.
                strColProcess = strColumnName.Split("|")(0).Split(",")(0)
                strColCommFail = strColumnName.Split("|")(1)
            Catch ex As Exception

            End Try
            Try
                'Get Process, from this record "LogDateTime" to continue process.
                If lngLoop = 0 Then
                    drProcessRecord = (dtSourceTable.Select("LogDateTime>='" & dtSourceTable.Rows(0)("LogDateTime") & "' AND " & strColProcess & "='2'")).FirstOrDefault()
                Else
                    drProcessRecord = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "'  AND " & strColProcess & "<>'*' AND " & strColProcess & "<>'" & dtSourceTable.Rows(j)(strColProcess) & "'")).FirstOrDefault()
                End If
                If lngLoop = 0 Then
                    ' When the first '2' row is found the anchor moves to it, so the comm-fail
                    ' search starts from there.
                    If drProcessRecord(strColProcess).ToString() = "2" Then
                        j = dtSourceTable.Rows.IndexOf(drProcessRecord)
                    End If
                End If
            Catch ex As Exception
            End Try

            Try
                drCommFail = (dtSourceTable.Select("LogDateTime>'" & dtSourceTable.Rows(j)("LogDateTime") & "'  AND " & strColCommFail & "<>'*' AND " & strColCommFail & "<>'" & dtSourceTable.Rows(j)(strColCommFail) & "'")).FirstOrDefault()
                If Not drCommFail Is Nothing Then
                    If drCommFail(strColCommFail).ToString() = String.Empty Then
                        drCommFail = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try

            If Not drProcessRecord Is Nothing AndAlso drCommFail Is Nothing Then
                If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                    drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                    If DateAdd(DateInterval.Second, intLogInterval * 2, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime")) Then
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drProcessRecord = Nothing
                    End If
                Else
                    drReturnRecord = drProcessRecord
                End If
            ElseIf Not drProcessRecord Is Nothing AndAlso Not drCommFail Is Nothing = True Then
                If CDate(drProcessRecord("LogDateTime")) < CDate(drCommFail("LogDateTime")) Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                    drCommFail = Nothing
                Else
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drCommFail("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drCommFail = Nothing
                    Else
                        drReturnRecord = drCommFail
                    End If
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If
            Else
                If Not drProcessRecord Is Nothing Then
                    If (DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) < CDate(drProcessRecord("LogDateTime"))) Then
                        drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                        drProcessRecord = Nothing
                        drPhaseRecord = Nothing
                    Else
                        drReturnRecord = drProcessRecord
                        drPhaseRecord = Nothing
                    End If
                Else

                    drReturnRecord = (dtSourceTable.Select("LogDateTime='" + DateAdd(DateInterval.Second, intLogInterval, dtSourceTable.Rows(j)("LogDateTime")) + "'")).FirstOrDefault()
                    drProcessRecord = Nothing
                    drPhaseRecord = Nothing
                End If

            End If
            If Not drReturnRecord Is Nothing Then
                lngLoopIndex = dtSourceTable.Rows.IndexOf(drReturnRecord)
            End If
        Catch ex As Exception
            FuncEx = ex
        End Try
        Return drReturnRecord
    End Function

#End Region

#End Region

#End Region

#Region "ROLLCOMPACTOR"

    ''' <summary>
    ''' Builds a roll-compactor table from PROC,startValue,delay|CF with
    ''' GetCompressionProcessRecord. A change to the start value is replaced by the row delay
    ''' seconds after it, a change to '0' is kept as it is, other changes are not kept, samples are
    ''' kept only while the value equals the start value, and comm-fail handling matches the
    ''' compression table.
    ''' </summary>
    Public Shared Function GetROLLCOMPACTORProcessTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        Dim Targetdt As DataTable = Nothing
        Try
            If Not Sourcedt Is Nothing Then
                Dim drProcess As DataRow
                Dim strErrMsg As String = String.Empty
                Dim blnValidationCheck As Boolean = True
                If Not Sourcedt Is Nothing Then
                    If Sourcedt.Rows.Count > 0 Then
                        Try
                            Dim strCheckColumn As String = String.Empty
                            If Not strColumnName.Split("|").Length = 2 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(0).Split(",").Length = 3 Then
                                blnValidationCheck = False
                            ElseIf Not strColumnName.Split("|")(1).Split(",").Length = 1 Then
                                blnValidationCheck = False
                            End If
                            If blnValidationCheck Then
                                strCheckColumn = strColumnName.Split("|")(0).Split(",")(0)
                                If Not strCheckColumn = String.Empty Then
                                    If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                        strErrMsg = "Process Change Column Not Found In Source Table"
                                        blnValidationCheck = False
                                    End If
                                End If
                            Else
                                strErrMsg = "Custom Parameter Input Not Proper"
                            End If
                        Catch ex As Exception
                            FuncEx = ex
                        Finally
                            If Not strErrMsg = String.Empty Then
                                WriteErrorLogFileXml("Report Processing", String.Empty, "Customize Business Logic", String.Empty, String.Empty, TranslateDateTime(Now()), strErrMsg)
                            End If
                        End Try
                        If blnValidationCheck Then
                            Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                            Targetdt = Sourcedt.Clone
                            strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")
                            For lt As Long = 0 To Sourcedt.Rows.Count - 1
                                drProcess = GetCompressionProcessRecord(Sourcedt, strColumnName, intLogInterval, lt, lt, FuncEx)
                                If Not drProcess Is Nothing Then
                                    Try
                                        If Not drProcessRecord Is Nothing Then
                                            If drProcess(strColProcess) = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                ' Only the delayed row is kept, not the change row;
                                                ' the walk resumes from it, or from the change row
                                                ' when no row exists at that time, because the
                                                ' finder already moved lt there.
                                                drProcess = GetIntervalRecord(Sourcedt, strColumnName.Split("|")(0).Split(",")(2), Sourcedt.Rows.IndexOf(drProcessRecord))
                                                If Not drProcess Is Nothing Then
                                                    Targetdt.ImportRow(drProcess)
                                                End If
                                            ElseIf drProcess(strColProcess) = "0" Then
                                                Targetdt.ImportRow(drProcess)
                                            End If
                                        ElseIf Not drCommFail Is Nothing Then
                                            Targetdt.ImportRow(drProcess)
                                            ' A comm-fail change to '1' skips ahead to the next
                                            ' row with '0', which is kept; with none the walk
                                            ' stops.
                                            If drCommFail(strColCommFail) = "1" Then
                                                drProcess = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt)("LogDateTime") & "' AND " & strColCommFail & "='0'")).FirstOrDefault()
                                                If Not drProcess Is Nothing Then
                                                    Targetdt.ImportRow(drProcess)
                                                Else
                                                    Exit For
                                                End If
                                            End If
                                        Else
                                            If drProcess(strColProcess) = strColumnName.Split("|")(0).Split(",")(1).ToString Then
                                                Targetdt.ImportRow(drProcess)
                                            End If
                                        End If
                                        If Not drProcess Is Nothing Then
                                            lt = Sourcedt.Rows.IndexOf(drProcess)
                                        End If
                                    Catch ex As Exception
                                        FuncEx = ex
                                    End Try
                                End If
                            Next

                            Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                            Targetdt.AcceptChanges()
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function

#End Region

#Region "Washer Group (Common Function)"

#Region "PROCESSTABLE"

    '*"Bin Washer parameters  list1|** Bin Washer parameters  list"
    'WSHR_PRG_CD,120,WSHR_PRG_CD
    Public Shared Function GetBINWASHERParameterTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' Returns one row of parameters: the row delay seconds after the first row whose column
        ' equals the given value, with every '*' removed from its fields. The parameter is
        ' COL,value,delay; when no row has that value the first source row is used instead.
        Dim Targetdt As DataTable = Nothing
        Try
            Dim drRow, drSearchedRow As DataRow
            Dim strErrMsg As String = String.Empty
            Dim blnValidationCheck As Boolean = True
            If Not Sourcedt Is Nothing Then
                If Sourcedt.Rows.Count > 0 Then
                    Try
                        Dim strCheckColumn As String = String.Empty
                        ' Exactly one group of three comma fields; only the column in the first
                        ' field is checked against the source.
                        If Not strColumnName.Split("|").Length = 1 Then
                            blnValidationCheck = False
                        ElseIf Not strColumnName.Split("|")(0).Split(",").Length = 3 Then
                            blnValidationCheck = False
                        End If
                        If blnValidationCheck Then
                            strCheckColumn = strColumnName.Split("|")(0).Split(",")(0)
                            If Not strCheckColumn = String.Empty Then
                                If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                    strErrMsg = "Process Change Column Not Found In Source Table"
                                    blnValidationCheck = False
                                End If
                            End If
                        Else
                            strErrMsg = "Custom Parameter Input Not Proper"
                        End If
                    Catch ex As Exception
                        FuncEx = ex
                    Finally
                        If Not strErrMsg = String.Empty Then
                            WriteErrorLogFileXml("Report Processing", String.Empty, "Customize Business Logic", String.Empty, String.Empty, TranslateDateTime(Now()), strErrMsg)
                        End If
                    End Try
                    If blnValidationCheck Then
                        Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                        Targetdt = Sourcedt.Clone
                        strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")
                        ' Example: TId_PRG,5,120 finds the first row whose PRG value is 5, then
                        ' the row exactly 120 seconds after it.
                        drSearchedRow = (Sourcedt.Select(strColumnName.Split(",")(0) + "='" + strColumnName.Split(",")(1) + "'")).FirstOrDefault
                        If Not drSearchedRow Is Nothing Then
                            drRow = GetIntervalRecord(Sourcedt, strColumnName.Split(",")(2), Sourcedt.Rows.IndexOf(drSearchedRow))
                        Else
                            drRow = Sourcedt.Rows(0)
                        End If
                        Targetdt.ImportRow(drRow)
                        Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                        Targetdt.AcceptChanges()
                        ' Each field is rewritten as text without '*'; only row 0 is touched, the
                        ' single row imported above.
                        For intCol As Integer = 0 To Targetdt.Columns.Count - 1
                            Targetdt.Rows(0)(intCol) = Targetdt.Rows(0)(intCol).ToString().Replace("*", "")
                        Next
                        Targetdt.AcceptChanges()
                    End If
                End If
            End If

        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function
    '*"Bin Washer Cycle list2|** Bin Washer Cycle list"
    Public Shared Function GetBINWASHERCycleTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' Builds a single summary row. For each String or Object column it stores the LogDateTime
        ' of the first row whose value equals strColumnName, which is a value to search for rather
        ' than a column list. Other columns, and text columns with no match, get the first row's
        ' value with '*' removed.
        Dim Targetdt As DataTable = Nothing
        Try
            If Not Sourcedt Is Nothing Then
                If Sourcedt.Rows.Count > 0 Then

                    ' The rename is skipped when the last column already has a TId_ name, so a
                    ' table renamed earlier is not prefixed twice.
                    If Not Sourcedt.Columns(Sourcedt.Columns.Count - 1).ColumnName.ToString.Contains("TId_") Then
                        Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")

                    End If
                    Targetdt = Sourcedt.Clone()
                    Dim dr As DataRow = Targetdt.NewRow()
                    Dim drRow As DataRow
                    For i As Integer = 0 To Sourcedt.Columns.Count - 1
                        drRow = Nothing
                        ' Only String and Object columns are searched by value.
                        If Sourcedt.Columns(i).DataType Is GetType(String) Or Sourcedt.Columns(i).DataType Is GetType(Object) Then
                            drRow = (Sourcedt.Select((Sourcedt.Columns(i).ColumnName.ToString) + "='" + strColumnName + "'")).FirstOrDefault
                        End If
                        If Not drRow Is Nothing = True Then
                            dr(Sourcedt.Columns(i).ColumnName) = drRow("LogDateTime")
                        Else
                            dr(Sourcedt.Columns(i).ColumnName) = Sourcedt.Rows(0)(Sourcedt.Columns(i).ColumnName).ToString().Replace("*", "")
                        End If
                    Next
                    ' The built row is added once, after every column is filled.
                    Targetdt.Rows.Add(dr)
                    Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                    Targetdt.AcceptChanges()
                    ' Rename changes the passed table's columns in place, so the source is renamed
                    ' back as well and the caller sees bracketed names again.
                    Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "A")
                    Sourcedt.AcceptChanges()
                End If
            End If

        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function

#End Region

#End Region

#Region "AlarmEVent Group (Common Function)"

    '*"Alarm Status Table1|** Alarm Status List"
    ' DEXCELL_TAGS => @_S_08F2A_P_INH_EM_ST,Disabled
    ' DEXCELL_TAGS => @_S_08F2A_P_INH_EM_ST,*_OPT,ON_OPT@_S_08F2A_P_INH_EM_ST,*_OPT,ON_OPT
    Public Shared Function GetAlarmEventTable(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal dtControl As DataTable, ByVal dtReportFormDataTable As DataTable, ByVal objBackgroundWorker As BackgroundWorker, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' Builds an alarm or event list from long-format rows holding LogDateTime, TagConfigId,
        ' Value and Quality. The parameter is ALARM|tag or EVENT|tag|tag@value,..., optionally
        ' several alternatives joined by $. The output holds the time, tag and value of each
        ' OPCGOOD row for the candidate tags, plus a column named after the given tag holding
        ' another tag's value at the same time, sorted by time.
        Dim Targetdt As DataTable = Nothing
        Dim drProcessRecord As DataRow

        Dim dtAlarmSearchRow As DataTable = Nothing
        Dim dtOtherTable As DataTable = Nothing
        Dim dtProcessTable As DataTable = Nothing
        Dim dtEndTable As DataTable = Nothing
        Dim dv As DataView
        Dim lngIndex As Long = 0
        Dim strSearchTagid As String = String.Empty
        Dim strProcessVal As String = String.Empty
        Dim strArrVal As String = String.Empty

        Try

            ' With $-separated alternatives, the first whose tag ids exist in dtControl for this
            ' unit, report and product is used.
            Dim strCalArr As String() = strColumnName.Split("$")
            If strCalArr.Length > 1 Then
                strColumnName = GetInputUnitwise(strCalArr, dtControl, dtReportFormDataTable)
            End If

            dtAlarmSearchRow = New DataTable()
            dtAlarmSearchRow.Columns.Add("LogDateTime", GetType(Date))
            dtAlarmSearchRow.Columns.Add("TagConfigId", GetType(String))
            dtAlarmSearchRow.Columns.Add("Value", GetType(String))
            ' The extra column's name is the bracketed tag id from the second field.
            dtAlarmSearchRow.Columns.Add("[" + strColumnName.Split("|")(1) + "]", GetType(String))

            dtAlarmSearchRow.AcceptChanges()

            If strColumnName.Split("|")(0).ToUpper = "ALARM" Then
                Try
                    ' For alarms, rows identical in tag, time, value and quality collapse to one,
                    ' the last of each group; if this fails the source is used as it is.
                    Sourcedt = (From drAlarm In Sourcedt.AsEnumerable() Group drAlarm By Column1 = drAlarm("TagConfigId"), Column2 = drAlarm("LogDateTime"), Column3 = drAlarm("Value"), Column4 = drAlarm("Quality") Into Group Select Group.Last()).CopyToDataTable()
                Catch ex As Exception

                End Try
            End If


            dtOtherTable = New DataTable()
            If (strColumnName.Split("|")(0).ToUpper = "ALARM") Then
                ' Alarm candidates are the sub-unit's tags whose TagPath contains _A_; in a
                ' DataColumn LIKE only * and % are wildcards, so _ matches itself. Event
                ' candidates are its tags with a non-empty path other than the given tag.
                ' CopyToDataTable throws when nothing matches, which ends the call with an empty
                ' result.
                dtOtherTable = (dtControl.Select("UnitId=" & CStr(Val(dtReportFormDataTable.Rows(0)("Sub_UnitId"))) & " AND TagPath LIKE '%_A_%'")).CopyToDataTable()
            Else
                dtOtherTable = (dtControl.Select("UnitId=" & CStr(Val(dtReportFormDataTable.Rows(0)("Sub_UnitId"))) & " AND TagPath<>'' AND TagConfigId<>" & strColumnName.Split("|")(1) & "")).CopyToDataTable()
            End If

            If Not dtOtherTable Is Nothing AndAlso dtOtherTable.Rows.Count > 0 Then
                ' Field(Of Int64) throws if TagConfigId is held as another type in the control
                ' table.
                strSearchTagid = String.Join(",", dtOtherTable.AsEnumerable().[Select](Function(r) r.Field(Of Int64)("TagConfigId")).ToArray())
                Try
                    dtProcessTable = (Sourcedt.Select("TagConfigId IN (" + strSearchTagid + ")")).CopyToDataTable
                    If strColumnName.Split("|")(0).ToUpper = "EVENT" Then
                        If Not dtProcessTable Is Nothing AndAlso dtProcessTable.Rows.Count > 0 Then
                            Try
                                strProcessVal = strColumnName.Split("|")(2)
                            Catch ex As Exception

                            End Try
                            ' Progress starts at -1 percent, then reports index over count as the
                            ' exclusion pairs are processed.
                            UpdateProgressBar(-1, 100, objBackgroundWorker)
                            For lngIndex = 0 To strProcessVal.Split(",").Length - 1
                                UpdateProgressBar(lngIndex, strProcessVal.Split(",").Length, objBackgroundWorker)
                                Try
                                    strArrVal = strProcessVal.Split(",")(lngIndex).ToString
                                    ' Each tag@value pair removes that tag's rows whose Value is
                                    ' exactly that value; for example 12@0 drops tag 12's rows
                                    ' with Value 0. A malformed pair is skipped.
                                    dtProcessTable.Select("TagConfigId='" + strArrVal.Split("@")(0) + "' AND Value='" + strArrVal.Split("@")(1) + "'").ToList().ForEach(Sub(drRemove) dtProcessTable.Rows.Remove(drRemove))
                                Catch ex As Exception

                                End Try
                            Next
                            dtProcessTable.AcceptChanges()
                        End If
                    End If
                Catch ex As Exception

                End Try

                Try
                    ' Rows of all tags outside the candidate list supply the values for the extra
                    ' column.
                    dtEndTable = (Sourcedt.Select("TagConfigId NOT IN (" + strSearchTagid + ")")).CopyToDataTable
                Catch ex As Exception
                End Try

                If Not dtProcessTable Is Nothing AndAlso dtProcessTable.Rows.Count > 0 Then
                    For lngIndex = 0 To dtProcessTable.Rows.Count - 1
                        If dtProcessTable.Rows(lngIndex)("Quality").ToString().ToUpper() = "OPCGOOD" Then
                            drProcessRecord = dtAlarmSearchRow.NewRow()
                            drProcessRecord("LogDateTime") = CDate(dtProcessTable.Rows(lngIndex)("LogDateTime"))
                            drProcessRecord("TagConfigId") = dtProcessTable.Rows(lngIndex)("TagConfigId").ToString()
                            drProcessRecord("Value") = dtProcessTable.Rows(lngIndex)("Value").ToString()

                            If Not dtEndTable Is Nothing AndAlso dtEndTable.Rows.Count > 0 Then
                                Try
                                    ' The extra column gets the Value of the first other-tag row
                                    ' at the same time; with no such row the lookup throws and the
                                    ' cell stays empty.
                                    drProcessRecord("[" + strColumnName.Split("|")(1) + "]") = dtEndTable.Select("LogDateTime='" + CDate(dtProcessTable.Rows(lngIndex)("LogDateTime")) + "'").FirstOrDefault()(("Value")).ToString
                                Catch ex As Exception

                                End Try
                            End If

                            dtAlarmSearchRow.Rows.Add(drProcessRecord)
                        Else
                            Try
                                ' After a non-OPCGOOD row, a following OPCGOOD row is skipped as
                                ' well: rows bad, good, good list only the third.
                                If dtProcessTable.Rows(lngIndex + 1)("Quality").ToString().ToUpper() = "OPCGOOD" Then
                                    lngIndex = lngIndex + 1
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Next

                    If Not dtAlarmSearchRow Is Nothing AndAlso dtAlarmSearchRow.Rows.Count > 0 Then
                        dv = New DataView(dtAlarmSearchRow)
                        ' The column's ToString gives its name, so the view sorts by LogDateTime.
                        dv.Sort = (dtAlarmSearchRow.Columns("LogDateTime")).ToString()
                        dtAlarmSearchRow = dv.ToTable()
                    End If

                    dtAlarmSearchRow.AcceptChanges()
                    Targetdt = dtAlarmSearchRow.Copy()
                    Targetdt.AcceptChanges()


                End If
            End If
        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                ' Fallback: the output columns with no rows.
                Targetdt = dtAlarmSearchRow.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
            If Not dtAlarmSearchRow Is Nothing Then
                ' Targetdt is a copy, so disposing the working tables does not touch it.
                dtAlarmSearchRow.Dispose()
            End If
            If Not dtOtherTable Is Nothing Then
                dtOtherTable.Dispose()
            End If
            If Not dtProcessTable Is Nothing Then
                dtProcessTable.Dispose()
            End If
            If Not dtEndTable Is Nothing Then
                dtEndTable.Dispose()
            End If
        End Try
        Return Targetdt
    End Function

#End Region

#Region "Modification Needed"

#Region "QUADANO PROCESS TABLE"

    'example:   UC1_DWN|PROCESS_FLG@PROCESS_NUM1,1,NM_1_ON_CON2,PCT_FD_CL_UC1_ON_SS1,NM_1_COAST_D3,NM_1_OFF_CON3,PCT_FD_CL_UC1_OFF_SS1@PR
    Public Shared Function QUADANO_PROCESS_TABLE(ByVal Sourcedt As DataTable, ByVal strColumnName As String, ByVal intLogInterval As Integer, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' Builds a process table from |-separated groups: a comm-fail group COL,CF and an optional
        ' process group COL@values@PR listing active values. It steps intLogInterval seconds from
        ' the last row landed on. A communication change in that span keeps the comm-fail rows; a
        ' process change keeps the change row, plus the next change when the new value is not
        ' active. With @PR, plain samples are kept only while the process value is active.
        Dim Targetdt As DataTable = Nothing
        ' The shared change rows are cleared first because the first pass tests them before
        ' anything in this call sets them.
        drCommFail = Nothing
        drProcessRecord = Nothing
        Try
            If Not Sourcedt Is Nothing Then
                Dim drCurrRecord As DataRow = Nothing
                Dim strErrMsg As String = String.Empty

                Dim blnValidationCheck As Boolean = True
                If Not Sourcedt Is Nothing Then
                    If Sourcedt.Rows.Count > 0 Then
                        Try
                            Dim strCheckColumn As String = String.Empty
                            If Not strColumnName = String.Empty Then
                                If strColumnName.Split("|").Length > 0 Then
                                    For splt As Integer = 0 To strColumnName.Split("|").Length - 1
                                        ' Each group is recognised by its marker: ,CF means a
                                        ' two-field comm-fail group, @PR a three-part process
                                        ' group whose column and active values are stored at once;
                                        ' any other group's first field is checked as a column
                                        ' unless its last field is CF.
                                        If strColumnName.Split("|")(splt).Trim().ToUpper().Contains(",CF") Then
                                            If Not strColumnName.Split("|")(splt).Split(",").Length = 2 Then
                                                blnValidationCheck = False
                                                Exit For
                                            End If
                                            strCheckColumn = String.Empty
                                        ElseIf strColumnName.Split("|")(splt).Trim().ToUpper().Contains("@PR") Then
                                            If Not strColumnName.Split("|")(splt).Split("@").Length = 3 Then
                                                blnValidationCheck = False
                                                Exit For
                                            End If
                                            If strColumnName.Split("|")(splt).Split("@")(strColumnName.Split("|")(splt).Split("@").Length - 1).Trim.ToUpper = "PR" Then
                                                strCheckColumn = strColumnName.Split("|")(splt).Split("@")(0)
                                            End If
                                            ' strColProcess is stored in TId_ form ready for the
                                            ' renamed table, since validation runs before the
                                            ' rename.
                                            strColProcess = "TId_" + strColumnName.Split("|")(splt).Split("@")(0)
                                            ' The leading comma stays; values are matched whole
                                            ' after splitting. Example: values 1,3 give ,1,3.
                                            strActProcess = "," + strColumnName.Split("|")(splt).Split("@")(1)

                                        Else
                                            If Not strColumnName.Split("|")(splt).Split(",")(strColumnName.Split("|")(splt).Split(",").Length - 1).Trim().ToUpper = "CF" Then
                                                strCheckColumn = strColumnName.Split("|")(splt).Split(",")(0)
                                            End If
                                        End If

                                        If blnValidationCheck Then
                                            If Not strCheckColumn = String.Empty Then
                                                If Not Sourcedt.Columns.Contains("[" + strCheckColumn + "]") Then
                                                    strErrMsg = "Provided Column Not Found In Source Table"
                                                    blnValidationCheck = False
                                                End If
                                            End If
                                        Else
                                            strErrMsg = "Custom Parameter Input Not Proper"
                                        End If

                                    Next
                                End If
                            End If

                        Catch ex As Exception
                            FuncEx = ex
                        Finally
                            If Not strErrMsg = String.Empty Then
                                WriteErrorLogFileXml("Report Processing", String.Empty, "Customize Business Logic", String.Empty, String.Empty, TranslateDateTime(Now()), strErrMsg)
                            End If
                        End Try
                        If blnValidationCheck Then
                            Sourcedt = Rename_DataTable_ColumnName(Sourcedt, "T")
                            Targetdt = Sourcedt.Clone
                            strColumnName = "TId_" + strColumnName.Replace("|", "|TId_")

                            Try
                                ' The comm-fail column is taken from the first group's first
                                ' field.
                                strColCommFail = strColumnName.Split("|")(0).Split(",")(0)
                            Catch ex As Exception

                            End Try

                            For lt As Long = 0 To Sourcedt.Rows.Count - 1

                                ' The first pass starts at row 0, which is kept; later passes work
                                ' from row lt - 1, the last row landed on, because lt was set to
                                ' it before the Next.
                                If lt = 0 Then
                                    drCurrRecord = Sourcedt.Rows(lt)
                                End If
                                If Not drCurrRecord Is Nothing = True Then
                                    Try
                                        If lt > 0 Then
                                            drCurrRow = Targetdt.Rows(Targetdt.Rows.Count - 1)
                                            ' Sample intLogInterval after the last landing row;
                                            ' with no row at that exact time the last source row
                                            ' is used, so the walk jumps to the end. Example:
                                            ' interval 60, landing row at 10:00:00 and no row at
                                            ' 10:01:00: the final row is examined and the loop
                                            ' ends after it.
                                            drCurrRecord = GetIntervalRecord(Sourcedt, intLogInterval, lt - 1)
                                            If drCurrRecord Is Nothing Then
                                                drCurrRecord = Sourcedt.Rows(Sourcedt.Rows.Count - 1)
                                            End If
                                            ' A change between the last kept row and the sample
                                            ' picks the branch: a communication change looks up
                                            ' the next comm-fail change after the landing row, a
                                            ' process change the next process change; a phase
                                            ' change leads to neither.
                                            If Check_Process_Or_Phase_Change(Sourcedt, drCurrRow, drCurrRecord, FuncEx) Then
                                                If strValueChange = "COMMUNICATION" Then
                                                    Try
                                                        drCommFail = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt - 1)("LogDateTime") & "'  AND " & strColCommFail & "<>'*' AND " & strColCommFail & "<>'" & Sourcedt.Rows(lt - 1)(strColCommFail) & "'")).FirstOrDefault()
                                                        If Not drCommFail Is Nothing AndAlso drCommFail(strColCommFail).ToString() = String.Empty Then
                                                            drCommFail = Nothing
                                                        End If
                                                    Catch ex As Exception

                                                    End Try
                                                ElseIf strValueChange = "PROCESS" Then
                                                    Try
                                                        drProcessRecord = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt - 1)("LogDateTime") & "'  AND " & strColProcess & "<>'*' AND " & strColProcess & "<>'" & Sourcedt.Rows(lt - 1)(strColProcess) & "'")).FirstOrDefault()
                                                    Catch ex As Exception

                                                    End Try
                                                End If
                                            End If
                                        End If
                                        If Not drCommFail Is Nothing Then
                                            Targetdt.ImportRow(drCommFail)
                                            ' After a comm-fail change to '1', the next row with
                                            ' '0' is kept and the walk continues from it; with
                                            ' none the walk stops. Otherwise it continues from the
                                            ' sample.
                                            If drCommFail.Item(strColCommFail) = "1" Then
                                                drCurrRecord = (Sourcedt.Select("LogDateTime>'" & Sourcedt.Rows(lt - 1)("LogDateTime") & "' AND " & strColCommFail & "='0'")).FirstOrDefault()
                                                If Not drCurrRecord Is Nothing Then
                                                    Targetdt.ImportRow(drCurrRecord)
                                                Else
                                                    Exit For
                                                End If
                                            End If
                                            drCommFail = Nothing
                                        ElseIf Not drProcessRecord Is Nothing Then
                                            ' An active new value keeps the change row and
                                            ' continues from it. Any other value keeps the change
                                            ' row and also the next change after it, continuing
                                            ' from that row, or from the change row when there is
                                            ' none.
                                            If Array.IndexOf(strActProcess.Split(","), drProcessRecord(strColProcess).ToString()) >= 0 Then
                                                Targetdt.ImportRow(drProcessRecord)
                                                drCurrRecord = drProcessRecord
                                            Else
                                                Targetdt.ImportRow(drProcessRecord)
                                                Try
                                                    drCurrRecord = (Sourcedt.Select("LogDateTime>'" & drProcessRecord("LogDateTime") & "'  AND " & strColProcess & "<>'*' AND " & strColProcess & "<>'" & drProcessRecord(strColProcess) & "'")).FirstOrDefault()
                                                    If drCurrRecord Is Nothing Then
                                                        drCurrRecord = drProcessRecord
                                                    Else
                                                        Targetdt.ImportRow(drCurrRecord)
                                                    End If

                                                Catch ex As Exception

                                                End Try
                                            End If
                                            If Not drProcessRecord Is Nothing Then
                                                drProcessRecord = Nothing
                                            End If

                                        Else
                                            ' Plain sample: with a process group it is kept only
                                            ' when its process value is in the active list, though
                                            ' the first row is kept regardless; without one every
                                            ' sample is kept.
                                            If strColumnName.Trim().ToUpper().Contains("@PR") Then
                                                If lt > 0 Then
                                                    If Array.IndexOf(strActProcess.Split(","), drCurrRecord(strColProcess).ToString()) >= 0 Then
                                                        Targetdt.ImportRow(drCurrRecord)
                                                    End If

                                                Else
                                                    Targetdt.ImportRow(drCurrRecord)
                                                End If
                                            Else
                                                Targetdt.ImportRow(drCurrRecord)
                                            End If

                                        End If

                                        If Not drCurrRecord Is Nothing = True Then
                                            ' Land on the row just handled; the Next moves one
                                            ' past it, so Rows(lt - 1) is this row on the next
                                            ' pass.
                                            lt = Sourcedt.Rows.IndexOf(drCurrRecord)
                                        End If
                                    Catch ex As Exception
                                        FuncEx = ex
                                    End Try
                                End If
                            Next

                            Targetdt = Rename_DataTable_ColumnName(Targetdt, "A")
                            Targetdt.AcceptChanges()
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            FuncEx = ex
        Finally
            If Targetdt Is Nothing = True Then
                Targetdt = Sourcedt.Clone
                Targetdt.NewRow()
                Targetdt.AcceptChanges()
            End If
        End Try
        Return Targetdt
    End Function

#End Region

#End Region

#End Region

#Region "PRIVATE FUNCTIONS"

    ''' <summary>
    ''' Returns the row whose LogDateTime equals row lngCurrRow's time plus intInterval seconds, or
    ''' Nothing when no row has exactly that time; a negative interval looks back. With
    ''' blnIgnoreSecond the target is cut to the whole minute first, so 10:00:45 plus 30 gives
    ''' 10:01:00 rather than 10:01:15. On an error the catch returns the current row itself.
    ''' </summary>
    Private Shared Function GetIntervalRecord(ByVal dt As DataTable, ByVal intInterval As Integer, ByVal lngCurrRow As Long, Optional ByVal blnIgnoreSecond As Boolean = False) As DataRow
        Dim drReturnRow As DataRow = Nothing
        Try
            If blnIgnoreSecond Then
                Dim dtTarget As Date = DateAdd(DateInterval.Second, intInterval, CDate(dt.Rows(lngCurrRow)("LogDateTime")))
                strLogDateTime = New Date(dtTarget.Year, dtTarget.Month, dtTarget.Day, dtTarget.Hour, dtTarget.Minute, 0)
            Else
                strLogDateTime = DateAdd(DateInterval.Second, intInterval, CDate(dt.Rows(lngCurrRow)("LogDateTime")))
            End If

            drReturnRow = (dt.Select("LogDateTime='" + strLogDateTime + "'")).FirstOrDefault

        Catch ex As Exception
            drReturnRow = dt.Rows(lngCurrRow)
        End Try
        Return drReturnRow
    End Function

    ''' <summary>
    ''' Switches every column name except column 0 between the bracketed and TId_ forms: T turns [X]
    ''' into TId_X, A turns TId_X back into [X]. The TId_ form can be named in Select filters
    ''' without brackets. The passed table's own columns are renamed in place, and a copy is
    ''' returned even when renaming stops part way.
    ''' </summary>
    Private Shared Function Rename_DataTable_ColumnName(ByVal dt As DataTable, ByVal strRenameType As String) As DataTable
        Dim ReturnTable As DataTable = Nothing
        Try
            If strRenameType = "T" Then
                For intCol As Integer = 1 To dt.Columns.Count - 1
                    dt.Columns(intCol).ColumnName = "TId_" + dt.Columns(intCol).ColumnName.Replace("[", String.Empty).Replace("]", String.Empty).ToString()
                Next
            ElseIf strRenameType = "A" Then
                For intCol As Integer = 1 To dt.Columns.Count - 1
                    ' A name without the TId_ prefix would only gain a trailing ], so A restores
                    ' only names made by T.
                    dt.Columns(intCol).ColumnName = dt.Columns(intCol).ColumnName.Replace("TId_", "[") + "]".ToString()
                Next
            End If
        Catch ex As Exception

        Finally
            ReturnTable = dt.Copy()
        End Try
        Return ReturnTable
    End Function

    ''' <summary>
    ''' Reports CurrentRecord over TotalRecord as a whole percentage to the background worker; 3 of
    ''' 8 gives 38. Nothing is reported without a worker, and any error from the division or the
    ''' report is swallowed.
    ''' </summary>
    Private Shared Sub UpdateProgressBar(ByVal CurrentRecord As Long, ByVal TotalRecord As Long, ByVal objBackgroundWorker As BackgroundWorker)
        If objBackgroundWorker Is Nothing Then
            Exit Sub
        End If
        Try
            lngProgress = Math.Round((CurrentRecord / TotalRecord) * 100)
            objBackgroundWorker.ReportProgress(lngProgress)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the first alternative whose tag ids, its second |-field, exist in the control table
    ''' for the report's sub-unit and report, and for its product when one is set; returns an empty
    ''' string when none match. CopyToDataTable throws on no match, and the catch moves on to the
    ''' next alternative.
    ''' </summary>
    Private Shared Function GetInputUnitwise(ByVal strInputArray As String(), ByVal dtControlTag As DataTable, ByVal dtReportFormDataTable As DataTable) As String
        GetInputUnitwise = String.Empty
        If Not TempDataTable Is Nothing Then
            TempDataTable = Nothing
        End If
        For lngI As Integer = 0 To strInputArray.Length - 1

            ' Example: an alternative EVENT|12,14|... searches TagConfigId IN (12,14) for this
            ' unit and report.
            strQuery = "UnitId=" & CStr(Val(dtReportFormDataTable.Rows(0)("Sub_UnitId"))) & " AND ReportId=" & dtReportFormDataTable.Rows(0)("ReportId") & " AND TagConfigId IN (" & strInputArray(lngI).Split("|")(1).ToString() & ")"
            If (dtReportFormDataTable.Rows(0)("ProductId") & "") <> String.Empty Then
                strQuery = strQuery & " AND ProductId='" & dtReportFormDataTable.Rows(0)("ProductId") & "'"
            End If

            Try
                TempDataTable = (dtControlTag.Select(strQuery)).CopyToDataTable
                If Not TempDataTable Is Nothing AndAlso TempDataTable.Rows.Count > 0 Then
                    GetInputUnitwise = strInputArray(lngI)
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

        If Not TempDataTable Is Nothing Then
            TempDataTable = Nothing
        End If
        Return GetInputUnitwise
    End Function

    ''' <summary>
    ''' Tells whether any process, phase or comm-fail value changes between drSource and drDestn,
    ''' both times included. For each column it finds the first row in that span whose value is not
    ''' '*' and differs from drSource's; if any exist it returns True and sets strValueChange to the
    ''' kind of the earliest. A tie goes to the later-listed kind, and a column missing from the
    ''' table makes its search fail and count as no change.
    ''' </summary>
    Private Shared Function Check_Process_Or_Phase_Change(ByVal dtSourceTable As DataTable, ByVal drSource As DataRow, ByVal drDestn As DataRow, Optional ByRef FuncEx As Exception = Nothing) As Boolean
        Dim blnReturn As Boolean = False
        Dim rowRecord As DataRow = Nothing
        Dim drSearchedProcess, drSearchedPhase, drSearchedCommFail As DataRow
        drSearchedProcess = Nothing
        drSearchedPhase = Nothing
        drSearchedCommFail = Nothing
        Try
            If Not dtSourceTable Is Nothing Then
                If dtSourceTable.Rows.Count > 0 Then
                    Try
                        ' Example: drSource at 10:00:00 with process 1 and drDestn at 10:00:30; a
                        ' row at 10:00:20 with process 0 is found, while '*' rows and rows still
                        ' at 1 are not.
                        drSearchedProcess = (dtSourceTable.Select("(LogDateTime >= '" & drSource("LogDateTime") & "' AND  LogDateTime <= '" & drDestn("LogDateTime") & "')  AND " & strColProcess & "<>'*' AND " & strColProcess & "<>'" & drSource(strColProcess) & "'")).FirstOrDefault()
                    Catch ex As Exception

                    End Try

                    Try
                        drSearchedPhase = (dtSourceTable.Select("(LogDateTime >= '" & drSource("LogDateTime") & "' AND  LogDateTime <= '" & drDestn("LogDateTime") & "')  AND " & strColPhase & "<>'*' AND " & strColPhase & "<>'" & drSource(strColPhase) & "'")).FirstOrDefault()
                    Catch ex As Exception

                    End Try
                    Try
                        drSearchedCommFail = (dtSourceTable.Select("(LogDateTime >= '" & drSource("LogDateTime") & "' AND  LogDateTime <= '" & drDestn("LogDateTime") & "') AND " & strColCommFail & "<>'*' AND " & strColCommFail & "<>'" & drSource(strColCommFail) & "'")).FirstOrDefault()
                    Catch ex As Exception

                    End Try


                    ' The branches below choose the earliest of whichever searches found a row,
                    ' with strict less-than so equal times fall to the later kind.
                    If Not drSearchedProcess Is Nothing AndAlso Not drSearchedPhase Is Nothing AndAlso Not drSearchedCommFail Is Nothing Then
                        If CDate(drSearchedProcess("LogDateTime")) < CDate(drSearchedPhase("LogDateTime")) Then
                            If CDate(drSearchedProcess("LogDateTime")) < CDate(drSearchedCommFail("LogDateTime")) Then
                                rowRecord = drSearchedProcess
                                strValueChange = "PROCESS"
                                drSearchedPhase = Nothing
                                drSearchedCommFail = Nothing
                            Else
                                rowRecord = drSearchedCommFail
                                strValueChange = "COMMUNICATION"
                                drSearchedProcess = Nothing
                                drSearchedPhase = Nothing
                            End If
                        ElseIf CDate(drSearchedPhase("LogDateTime")) < CDate(drSearchedCommFail("LogDateTime")) Then
                            rowRecord = drSearchedPhase
                            strValueChange = "PHASE"
                            drSearchedProcess = Nothing
                            drSearchedCommFail = Nothing
                        Else
                            rowRecord = drSearchedCommFail
                            strValueChange = "COMMUNICATION"
                            drSearchedProcess = Nothing
                            drSearchedPhase = Nothing
                        End If
                    Else
                        If Not drSearchedProcess Is Nothing AndAlso Not drSearchedPhase Is Nothing AndAlso drSearchedCommFail Is Nothing Then
                            If CDate(drSearchedProcess("LogDateTime")) < CDate(drSearchedPhase("LogDateTime")) Then
                                rowRecord = drSearchedProcess
                                strValueChange = "PROCESS"
                                drSearchedPhase = Nothing
                                drSearchedCommFail = Nothing
                            Else
                                rowRecord = drSearchedPhase
                                strValueChange = "PHASE"
                                drSearchedProcess = Nothing
                                drSearchedCommFail = Nothing
                            End If
                        Else
                            If Not drSearchedProcess Is Nothing AndAlso drSearchedPhase Is Nothing AndAlso Not drSearchedCommFail Is Nothing Then
                                If CDate(drSearchedProcess("LogDateTime")) < CDate(drSearchedCommFail("LogDateTime")) Then
                                    rowRecord = drSearchedProcess
                                    strValueChange = "PROCESS"
                                    drSearchedPhase = Nothing
                                    drSearchedCommFail = Nothing
                                Else
                                    rowRecord = drSearchedCommFail
                                    strValueChange = "COMMUNICATION"
                                    drSearchedProcess = Nothing
                                    drSearchedPhase = Nothing
                                End If
                            Else
                                If drSearchedProcess Is Nothing AndAlso Not drSearchedPhase Is Nothing AndAlso Not drSearchedCommFail Is Nothing Then
                                    If CDate(drSearchedPhase("LogDateTime")) < CDate(drSearchedCommFail("LogDateTime")) Then
                                        rowRecord = drSearchedPhase
                                        strValueChange = "PHASE"
                                        drSearchedCommFail = Nothing
                                    Else
                                        rowRecord = drSearchedCommFail
                                        strValueChange = "COMMUNICATION"
                                        drSearchedPhase = Nothing
                                    End If
                                Else
                                    If Not drSearchedProcess Is Nothing = True Then
                                        rowRecord = drSearchedProcess
                                        strValueChange = "PROCESS"
                                    ElseIf Not drSearchedPhase Is Nothing = True Then
                                        rowRecord = drSearchedPhase
                                        strValueChange = "PHASE"
                                    ElseIf Not drSearchedCommFail Is Nothing = True Then
                                        rowRecord = drSearchedCommFail
                                        strValueChange = "COMMUNICATION"
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' strValueChange is written only when a change is found; on False it keeps its
                    ' previous value.
                    If Not rowRecord Is Nothing Then
                        blnReturn = True
                    End If
                End If
            End If
        Catch ex As Exception
            FuncEx = ex
        End Try
        Return blnReturn
    End Function

    ''' <summary>
    ''' Appends to the last row a suffix built from the fourth |-field, read as
    ''' target,separator,source: the target column becomes its own value, then the separator, then
    ''' the value of TId_ plus source. Example: A,-,B makes A of the last row its old value followed
    ''' by - and the TId_B value. Any failure leaves the table as it was.
    ''' </summary>
    Private Shared Function MergeColumnData(ByVal dtProcess As DataTable, ByVal strCol As String) As DataTable
        Try
            Try
                strMergeColData = strCol.Split("|")(3)
                If Not dtProcess Is Nothing Then
                    If dtProcess.Rows.Count > 0 Then
                        lngRowIndex = dtProcess.Rows.Count - 1
                        dtProcess.Rows(lngRowIndex)(strMergeColData.Split(",")(0)) = CStr(dtProcess.Rows(lngRowIndex)(strMergeColData.Split(",")(0)) & strMergeColData.Split(",")(1) & dtProcess.Rows(lngRowIndex)("TId_" + strMergeColData.Split(",")(2)))
                    End If
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
        Return dtProcess
    End Function

    ''' <summary>
    ''' Fills an empty column with a default: the third |-field is read as col,default, and when the
    ''' row's value for col equals an empty string it is set to default. The same row is returned
    ''' either way.
    ''' </summary>
    Private Shared Function SetEmptyColumnValue(ByVal dr As DataRow, ByVal strColumnName As String) As DataRow
        Dim drReturn As DataRow = dr
        Try
            If dr(strColumnName.Split("|")(2).ToString.Split(",")(0)) = String.Empty Then
                dr(strColumnName.Split("|")(2).ToString.Split(",")(0)) = strColumnName.Split("|")(2).ToString.Split(",")(1)
                drReturn = dr
            End If
        Catch ex As Exception

        End Try
        Return drReturn
    End Function

#End Region

End Class
