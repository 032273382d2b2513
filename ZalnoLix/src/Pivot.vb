Imports System.ComponentModel

Public Enum AggregateFunction
    Max
End Enum

''' <summary>
''' Turns long rows (one value per time and tag) into one row per time, in time order, with one column
''' "[tag]" per tag, the form the report tables read. The time moves by intTimeOffSet minutes.
''' </summary>
Public Class Pivot
    Private SourceDataTable As DataTable
    Private objBackGroundWorker As BackgroundWorker
    Private intTimeOffSet As Integer

    Public Sub New(ByVal dt As DataTable, ByVal objBackGroundWorker As BackgroundWorker, Optional ByVal intTimeOffSet As Integer = 0, Optional ByRef OutEx As Exception = Nothing)
        SourceDataTable = dt
        Me.objBackGroundWorker = objBackGroundWorker
        Me.intTimeOffSet = intTimeOffSet
    End Sub

    ''' <summary>A later value for the same time and tag replaces the earlier one.</summary>
    Public Function PivotData(ByVal strRowField As String, ByVal strDataField As String, ByVal strColumnField As String) As DataTable
        Return PivotTable(strRowField, strDataField, strColumnField, False)
    End Function

    ''' <summary>The largest value for the same time and tag is kept.</summary>
    Public Function PivotData_BAK(ByVal strRowField As String, ByVal strDataField As String, ByVal objAggregate As AggregateFunction, ByVal strColumnField As String) As DataTable
        Return PivotTable(strRowField, strDataField, strColumnField, True)
    End Function

    Private Function PivotTable(ByVal strRowField As String, ByVal strDataField As String, ByVal strColumnField As String, ByVal blnMax As Boolean) As DataTable
        Dim MyPivotDataTable As New DataTable
        If SourceDataTable Is Nothing Then Return MyPivotDataTable
        MyPivotDataTable.Columns.Add(strRowField, IIf(intTimeOffSet = 0, SourceDataTable.Columns(strRowField).DataType, GetType(DateTime)))
        Dim MyRows As New Dictionary(Of Object, DataRow)
        Dim lngRecord As Long = 0
        For Each MySourceRow As DataRow In SourceDataTable.Select("", strRowField)
            Dim objKey As Object = MySourceRow(strRowField)
            If intTimeOffSet <> 0 Then objKey = CDate(objKey).AddMinutes(intTimeOffSet)
            Dim strColumnName As String = "[" & MySourceRow(strColumnField).ToString & "]"
            If Not MyPivotDataTable.Columns.Contains(strColumnName) Then MyPivotDataTable.Columns.Add(strColumnName, GetType(String))
            If Not MyRows.ContainsKey(objKey) Then
                MyRows(objKey) = MyPivotDataTable.Rows.Add(objKey)
            End If
            Dim objValue As Object = MySourceRow(strDataField)
            Dim objOldValue As Object = MyRows(objKey)(strColumnName)
            If Not blnMax OrElse IsDBNull(objOldValue) OrElse (IsNumeric(objValue) AndAlso IsNumeric(objOldValue) AndAlso CDbl(objValue) > CDbl(objOldValue)) Then
                MyRows(objKey)(strColumnName) = objValue
            End If
            lngRecord += 1
            UpdateProgressBar(lngRecord, SourceDataTable.Rows.Count, objBackGroundWorker)
        Next
        MyPivotDataTable.AcceptChanges()
        Return MyPivotDataTable
    End Function
End Class
