' Builds a SQL query that returns the earliest and latest logged record of one batch, and reduces
' logged tag values to daily averages. The query builder reads column settings from
' MyTempDataTable and the batch key from ReportFormDataTable. It writes into the shared strQuery
' field and briefly uses MyTemp3DataTable. The averaging function groups tag rows by calendar day
' and stores its result in the shared MyMKTDataTable. Both tables must be filled before these
' methods are called.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports System.Data.SQLite
Imports AldeBex_Functions

Partial Public Class clsCreateReport_1_1


    Private Function BatchTableSQlQuery() As String
        Dim strAttArg As String = String.Empty
        Dim strTimeArg As String = String.Empty
        strQuery = String.Empty
        ' Each settings row adds one column to a comma-separated select list. TagValueCol is used
        ' when it is set, otherwise TagPath.
        For indexLoop = 0 To MyTempDataTable.Rows.Count - 1
            If strAttArg <> String.Empty Then
                strAttArg = strAttArg & ","
            End If
            ' The row naming the first row's DateTimeCol is the timestamp column, which is shifted
            ' by TimeOffSet minutes. strTimeArg keeps that expression so the outer query can swap
            ' it out later.
            If MyTempDataTable.Rows(indexLoop)("TagPath") = MyTempDataTable.Rows(0)("DateTimeCol") Then
                strTimeArg = " DateAdd(n, " & MyTempDataTable.Rows(indexLoop)("TimeOffSet").ToString & ",[" & MyTempDataTable.Rows(indexLoop)("TagPath") & "]) as [" & MyTempDataTable.Rows(indexLoop)("TagPath") & "]"
                strAttArg = strAttArg & strTimeArg
            Else
                ' Appending an empty string lets a null cell compare as empty.
                If MyTempDataTable.Rows(indexLoop)("TagValueCol") & "" <> String.Empty Then
                    strAttArg = strAttArg & MyTempDataTable.Rows(indexLoop)("TagValueCol")
                Else
                    strAttArg = strAttArg & MyTempDataTable.Rows(indexLoop)("TagPath")
                End If
            End If
        Next
        strQuery = String.Empty
        ' Pass 0 builds a TOP 1 ascending subquery T0 followed by UNION ALL. Pass 1 builds a TOP 1
        ' descending subquery T1. The union yields at most two rows, the first and last record of
        ' the batch.
        For indexLoop1 = 0 To 1
            strQuery = strQuery & "SELECT * FROM ("
            'Check if the tag to sort the information has special characters
            If Not ContainsSpecialChars(MyTempDataTable.Rows(0)("DateTimeCol")) Then
                strQuery = strQuery & "SELECT Top 1 [" & MyTempDataTable.Rows(0)("DateTimeCol") & "] as LogDateTime," & strAttArg
            Else
                strQuery = strQuery & "SELECT Top 1 " & MyTempDataTable.Rows(0)("DateTimeCol") & " as LogDateTime," & strAttArg
            End If
            strQuery = strQuery & " FROM [" & MyTempDataTable.Rows(0)("DataTable") & "](NoLock)"
            ' The filter uses BatchId when TagIdValueCol is set, otherwise BatchNo against
            ' TagValueCol. Single quotes are doubled to keep the literal intact.
            If MyTempDataTable.Rows(0)("TagIdValueCol") & "" <> String.Empty Then
                strQuery = strQuery & " WHERE [" & MyTempDataTable.Rows(0)("TagIdValueCol") & "] = '" & ReportFormDataTable.Rows(0)("BatchId").ToString.Replace("'", "''") & "'"
            Else
                strQuery = strQuery & " WHERE [" & MyTempDataTable.Rows(0)("TagValueCol") & "] = '" & ReportFormDataTable.Rows(0)("BatchNo").ToString.Replace("'", "''") & "'"
            End If
            If Not IsNothing(MyTempDataTable) AndAlso MyTempDataTable.Rows.Count > 0 Then
                If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing
                ' The extra clause from SQLWhereCaluse is added only when every settings row
                ' shares one distinct TableId.
                MyTemp3DataTable = MyTempDataTable.DefaultView.ToTable(True, "TableId")
                If MyTemp3DataTable.Rows.Count = 1 Then
                    strQuery = strQuery & " " & SQLWhereCaluse()
                End If
                If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing
                If MyTempDataTable.Rows(0)("SourceFilter").ToString & "" <> String.Empty Then
                    strQuery = strQuery & " " & MyTempDataTable.Rows(0)("SourceFilter").ToString
                End If
            End If
            If indexLoop1 = 0 Then
                strQuery = strQuery & " ORDER BY [" & MyTempDataTable.Rows(0)("DateTimeCol") & "] ASC) T0"
                strQuery = strQuery & vbNewLine & " UNION ALL " & vbNewLine
            Else
                strQuery = strQuery & " ORDER BY [" & MyTempDataTable.Rows(0)("DateTimeCol") & "] DESC) T1"
            End If
        Next

        ' The outer query applies the first row's TimeOffSet to LogDateTime. It refers to the
        ' timestamp column by its bare name, because the inner query already aliased the shifted
        ' value under that name.
        strQuery = "SELECT DateAdd(n, " & MyTempDataTable.Rows(0)("TimeOffSet").ToString & ",[LogDateTime]) as LogDateTime, " & If(strTimeArg = String.Empty, strAttArg, strAttArg.Replace(strTimeArg, " [" & MyTempDataTable.Rows(0)("DateTimeCol") & "]")) & " FROM (" & strQuery
        strQuery = strQuery & ")DT"

        Return strQuery
    End Function

    Private Function GetMKTDataTable(ByVal TableDataTable As DataTable) As DataTable
        Dim datosProm As Object = Nothing
        Try
            Try
                ' Rows are grouped by TagConfigId, TagPath and the date part of LogDateTime, and
                ' TagValue is averaged per group. For example, readings 2.0, 4.0 and 6.0 for one
                ' tag on one day give a single row of 4.0.
                datosProm = From detalle In TableDataTable.AsEnumerable Group By grupoClave = New With _
                        {Key .TagConfigId = detalle("TagConfigId"), Key .TagPath = detalle("TagPath"), Key .LogDateTime = detalle.Field(Of Date)("LogDateTime").Date} Into a = Group _
                    Select promed = New With {Key .TagConfigId = a(0).Field(Of Long)("TagConfigId"), Key .TagPath = a(0).Field(Of String)("TagPath"), Key .LogDateTime = a(0).Field(Of Date)("LogDateTime").Date, Key .TagValue = a.Average(Function(fact) fact.Field(Of Decimal)("TagValue"))}
            Catch ex As Exception

            End Try
            MyMKTDataTable = New DataTable
            MyMKTDataTable.Columns.Add("TagConfigId", GetType(Long))
            MyMKTDataTable.Columns.Add("TagPath", GetType(String))
            MyMKTDataTable.Columns.Add("LogDateTime", GetType(Date))
            MyMKTDataTable.Columns.Add("TagValue", GetType(Decimal))
            ' The query runs lazily, so bad rows raise errors here rather than above. The outer
            ' handler logs them and returns Nothing.
            For Each promedItem In datosProm
                MyMKTDataTable.Rows.Add()
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("TagConfigId") = promedItem.TagConfigId
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("TagPath") = promedItem.TagPath
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("LogDateTime") = TranslateDateTime(promedItem.LogDateTime)
                MyMKTDataTable.Rows(MyMKTDataTable.Rows.Count - 1)("TagValue") = promedItem.TagValue
            Next
            MyMKTDataTable.AcceptChanges()
            ' The result is also left in the shared MyMKTDataTable field.
            GetMKTDataTable = MyMKTDataTable
        Catch ex As Exception
            WriteErrorLogFile("GetMKTDataTable" & vbNewLine & ex.Message)
            GetMKTDataTable = Nothing
        End Try
    End Function
End Class
