' Builds the body of a PDF report table from per-cell layout rows. For the "R" layout it also
' places alarm and event rows between logged data records in time order.
' ReportDataTableWithMergeTable loads the table's layout into shared fields and adds the header
' cells. It then adds 30 repeated template rows, a single empty template row, or one row per data
' record. After each record it calls PrintAlarmEvent for the window up to the next record. Both
' methods share the span-tracking table from RowSpanColSpan_Create_DT and the MyTempDataTable and
' MyControlDataTable fields, so the order of calls matters.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel
Imports ClosedXML.Excel
Imports iTextSharp.text.html
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports AldeBex_Functions.modGeneralFunctions

Partial Public Class clsiTextSharpClass

	''' <summary>
	''' Fills objDataTable and returns it, or returns Nothing when the table has no layout cells.
	''' For the MKT table type it returns the table produced by MKTColumnValue.
	''' </summary>
	Private Function ReportDataTableWithMergeTable(ByVal objDataTable As PdfPTable, ByVal TableIndex As Integer, TableDataTable As DataTable, strMergeTable As String) As PdfPTable
		Try
			' CopyToDataTable throws when Select matches no rows, so a table with no layout cells
			' is logged and abandoned here.
			MyCellDataTable = clsReports_Tables_Cells.Select("TableId=" & clsReports_Tables.Rows(TableIndex).Item("TableId"), "RowNo, ColumnNo").CopyToDataTable
		Catch ex As Exception
			WriteErrorLogFile("ReportDataTable" & vbCrLf & ex.Message)
			Return Nothing
		End Try
		' A title row adds one to HeaderRows, so iTextSharp repeats the title together with the
		' header row on each new page.
		If clsReports_Tables.Rows(TableIndex).Item("TableTitle") & "" <> String.Empty Then
			objDataTable.AddCell(TableTitleCell(clsReports_Tables.Rows(TableIndex), clsReports_Tables.Rows(TableIndex).Item("TableCols")))
			objDataTable.HeaderRows = 2
		Else
			objDataTable.HeaderRows = 1
		End If


		' The span table must exist before any cell is examined, because RowSpanColSpan_Add_Rows
		' and the SkipCell checks record into it and read from it.
		RowSpanColSpan_Create_DT()

		' The first half of the layout rows are the header cells and the second half are the
		' data-row template. For example, 8 layout rows give indices 0 to 3 here and 4 to 7 below.
		For CellLoopIndex = 0 To (MyCellDataTable.Rows.Count / 2) - 1
			Try
				' A cell with no controls makes CopyToDataTable throw, so that cell is left out of
				' the table entirely.
				MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(CellLoopIndex).Item("CellId")).CopyToDataTable
			Catch ex As Exception
				Continue For
			End Try
			' A spanning cell is recorded and then still added. ColSpan is tested as a Boolean, so
			' any nonzero value counts. A plain cell is dropped when an earlier recorded span
			' covers its position.
			If MyCellDataTable.Rows(CellLoopIndex).Item("RowSpan") > 0 _
												 Or MyCellDataTable.Rows(CellLoopIndex).Item("ColSpan") Then
				RowSpanColSpan_Add_Rows(MyCellDataTable.Rows(CellLoopIndex))
			Else
				If MyRowColSpanDataTable IsNot Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
					If RowSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex),
														MyControlDataTable.Rows(0)) = True Then
						Continue For
					End If
					If ColSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex),
															MyControlDataTable.Rows(0)) = True Then
						Continue For
					End If
				End If
			End If
			' Header cells take no data row and pass index 0.
			objDataTable.AddCell(StdardTableCell(MyCellDataTable.Rows(CellLoopIndex), Nothing, Nothing, 0))
		Next

		' Format "P" adds the second-half template 30 times, passing indices 1 to 30.
		If ReportDisplayFormat = "P" Then
			For LoopIndex1 = 1 To 30
				For CellLoopIndex = MyCellDataTable.Rows.Count / 2 To MyCellDataTable.Rows.Count - 1
					Try
						MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(CellLoopIndex).Item("CellId")).CopyToDataTable
					Catch ex As Exception
						Continue For
					End Try
					If MyCellDataTable.Rows(CellLoopIndex).Item("RowSpan") > 0 _
														 Or MyCellDataTable.Rows(CellLoopIndex).Item("ColSpan") Then
						RowSpanColSpan_Add_Rows(MyCellDataTable.Rows(CellLoopIndex))
					Else
						If MyRowColSpanDataTable IsNot Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
							If RowSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex),
																MyControlDataTable.Rows(0)) = True Then
								Continue For
							End If
							If ColSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex),
																	MyControlDataTable.Rows(0)) = True Then
								Continue For
							End If
						End If
					End If
					objDataTable.AddCell(StdardTableCell(MyCellDataTable.Rows(CellLoopIndex), Nothing, Nothing, LoopIndex1))
				Next

			Next
		End If
		strProgress = strProgressSection & " PROCESSING DATA "
		If ReportDisplayFormat = "R" Then
			Try
				' Without records, the template row is added once with index 0, so the table still
				' shows an empty row.
				If TableDataTable Is Nothing OrElse TableDataTable.Rows.Count = 0 Then
					WriteErrorLogFile("No Records for- " & Reports_Tables_DT.Rows(TableIndex).Item("TableId"))
					For LoopIndex1 = 1 To 1
						For CellLoopIndex = MyCellDataTable.Rows.Count / 2 To MyCellDataTable.Rows.Count - 1
							Try
								MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyCellDataTable.Rows(CellLoopIndex).Item("CellId")).CopyToDataTable
							Catch ex As Exception
								Continue For
							End Try
							If MyCellDataTable.Rows(CellLoopIndex).Item("RowSpan") > 0 _
																	Or MyCellDataTable.Rows(CellLoopIndex).Item("ColSpan") Then
								RowSpanColSpan_Add_Rows(MyCellDataTable.Rows(CellLoopIndex))
							Else
								If MyRowColSpanDataTable IsNot Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
									If RowSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex),
																			MyControlDataTable.Rows(0)) = True Then
										Continue For
									End If
									If ColSpan_SkipCell(MyCellDataTable.Rows(CellLoopIndex),
																				MyControlDataTable.Rows(0)) = True Then
										Continue For
									End If
								End If
							End If
							objDataTable.AddCell(StdardTableCell(MyCellDataTable.Rows(CellLoopIndex), Nothing, Nothing, 0))
						Next
					Next
				Else

					If clsReports_Tables.Rows(TableIndex).Item("TableType") = "MKT" Then
						' Clone copies only the columns, giving an empty table with the same
						' schema to collect the MKT terms.
						MyMKTDataTable = TableDataTable.Clone
					End If

					' Alarms logged between the batch start and the first record are printed
					' before it. The window ends one second before that record's time.
					If TranslateDateTime(ReportFormDataTable.Rows(0).Item("BatchStartTime")) < TranslateDateTime(TableDataTable.Rows(0).Item("LogDateTime").ToString) Then _
						PrintAlarmEvent(objDataTable, clsReports_Tables.Rows(TableIndex).Item("CustomFunction_Parameter"), MySourceDataSet,
														ReportFormDataTable.Rows(0).Item("BatchStartTime").ToString, TableDataTable.Rows(0).Item("LogDateTime").ToString, False)

					For LoopIndex1 = 0 To TableDataTable.Rows.Count - 1
						UpdateProgressBar(LoopIndex1, TableDataTable.Rows.Count, objBackgroundWorker)
						' The template (the RowNo=1 cells) is reloaded for each record because
						' PrintAlarmEvent overwrote MyTempDataTable at the end of the previous
						' iteration.
						MyTempDataTable = MyCellDataTable.Select("RowNo=1", "ColumnNo").CopyToDataTable

						If clsReports_Tables.Rows(TableIndex).Item("TableType") = "MKT" Then
							MyMKTDataTable.Rows.Add()
						End If

						For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1
							Try
								MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex).Item("CellId")).CopyToDataTable
							Catch ex As Exception
								Continue For
							End Try
							If MyTempDataTable.Rows(CellLoopIndex).Item("RowSpan") > 0 _
														 Or MyTempDataTable.Rows(CellLoopIndex).Item("ColSpan") Then
								RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
							Else
								If MyRowColSpanDataTable IsNot Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
									If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex),
																		MyControlDataTable.Rows(0)) = True Then
										Continue For
									End If
									If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex),
																				MyControlDataTable.Rows(0)) = True Then
										Continue For
									End If
								End If
							End If
							' Passes the record at position LoopIndex1, so StdardTableCell can
							' fill the cell from that record.
							objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex), TableDataTable.AsEnumerable(LoopIndex1), TableDataTable, LoopIndex1))
							If clsReports_Tables.Rows(TableIndex).Item("TableType") = "MKT" Then
								If CellLoopIndex = 0 Then
									' The first template cell carries the record's timestamp
									' rather than a term.
									MyMKTDataTable.Rows(MyMKTDataTable.Rows().Count - 1).Item("LogDateTime") = TableDataTable.Rows(LoopIndex1).Item("LogDateTime")
								Else
									Try
										' Reads the data column at the same position as the
										' template cell, adds 273, then stores exp(-1000 /
										' result). For example, 25 gives 298, then -3.356, then
										' about 0.0349.
										dblTempValue = Val(TableDataTable.Rows(LoopIndex1).Item(CellLoopIndex)) + 273
										dblTempValue = -1000 / dblTempValue
										MyMKTDataTable.Rows(MyMKTDataTable.Rows().Count - 1).Item(CellLoopIndex) = Math.Exp(dblTempValue)
									Catch ex As Exception
										' Any failure while converting or storing leaves 0 for
										' that column.
										MyMKTDataTable.Rows(MyMKTDataTable.Rows().Count - 1).Item(CellLoopIndex) = 0
									End Try
								End If
							End If
						Next

						' Prints the alarms from this record's time up to one second before the
						' next record's time, so they appear between the two rows.
						Try
							If LoopIndex1 = TableDataTable.Rows.Count - 1 Then
								PrintAlarmEvent(objDataTable, clsReports_Tables.Rows(TableIndex).Item("CustomFunction_Parameter"), MySourceDataSet,
															 TableDataTable.Rows(LoopIndex1).Item("LogDateTime").ToString, TableDataTable.Rows(LoopIndex1 + 1).Item("LogDateTime").ToString, True)
							Else
								PrintAlarmEvent(objDataTable, clsReports_Tables.Rows(TableIndex).Item("CustomFunction_Parameter"), MySourceDataSet,
															 TableDataTable.Rows(LoopIndex1).Item("LogDateTime").ToString, TableDataTable.Rows(LoopIndex1 + 1).Item("LogDateTime").ToString, False)
							End If
						Catch ex As Exception When LoopIndex1 = TableDataTable.Rows.Count - 1
							' On the last record, Rows(LoopIndex1 + 1) does not exist, so building
							' the arguments throws before the call. The filter then prints up to
							' BatchEndTime, and that end time is kept inclusive.
							PrintAlarmEvent(objDataTable, clsReports_Tables.Rows(TableIndex).Item("CustomFunction_Parameter"), MySourceDataSet,
															 TableDataTable.Rows(LoopIndex1).Item("LogDateTime").ToString, ReportFormDataTable.Rows(0).Item("BatchEndTime").ToString, True)
						Catch ex As Exception
							' On a record that is not the last, a failure is logged and the loop
							' goes on to the next record.
							WriteErrorLogFile("ReportLoop " & vbCrLf & ex.Message)
						End Try

					Next

					If clsReports_Tables.Rows(TableIndex).Item("TableType") = "MKT" Then
						' Only the MKT table type goes through MKTColumnValue, whose result
						' replaces objDataTable.
						objDataTable = MKTColumnValue(objDataTable)
					End If

				End If
			Catch ex As Exception
				WriteErrorLogFile("ReportLoop " & vbCrLf & ex.Message)
			End Try
		End If
		' The span table is disposed but the field keeps its reference.
		If MyRowColSpanDataTable IsNot Nothing Then MyRowColSpanDataTable.Dispose()
		Return objDataTable
	End Function

	''' <summary>
	''' Adds one table row per alarm or event logged between strFromDate and strToDate. Each row is
	''' laid out from the template of its own report table.
	''' </summary>
	Private Sub PrintAlarmEvent(objDataTable As PdfPTable, strCustomPara As String, dsDataSource As DataSet,
															strFromDate As String, strToDate As String, blnLastRecord As Boolean)
		' Clears the previous call's result, so stale rows are never printed if the fetch below
		' fails to assign.
		If dtAlarmEvent IsNot Nothing Then dtAlarmEvent = Nothing
		If Not blnLastRecord Then
			' Consecutive windows share a boundary time. For example, records at 10:00:00 and
			' 10:05:00 give the window 10:00:00 to 10:04:59, and the next window starts at
			' 10:05:00. Without this an event at 10:05:00 would print twice. The final window
			' keeps its end time.
			strToDate = TranslateDateTime(DateAdd(DateInterval.Second, -1, CDate(strToDate)))
		End If

		dtAlarmEvent = objActuateControl_Norsabex_AC002_1076.GetAlarmEventData(strCustomPara, dsDataSource, strFromDate, strToDate)

		If dtAlarmEvent IsNot Nothing Then
			If dtAlarmEvent.Rows.Count > 0 Then
				For LoopIndex2 = 0 To dtAlarmEvent.Rows.Count - 1
					Try
						' Each alarm row names its own TableId, so its layout may differ from the
						' calling table. Its RowNo=1 cells form the row template, and a missing
						' layout logs the error and skips that alarm.
						AlarmEventCellDataTable = clsReports_Tables_Cells.Select("TableId=" &
									dtAlarmEvent.Rows(LoopIndex2).Item("TableId").ToString, "RowNo, ColumnNo").CopyToDataTable
						MyTempDataTable = AlarmEventCellDataTable.Select("RowNo=1", "ColumnNo").CopyToDataTable
					Catch ex As Exception
						WriteErrorLogFile("PrintAlarmEvent" & vbCrLf & ex.Message)
						Continue For
					End Try

					For CellLoopIndex = 0 To MyTempDataTable.Rows.Count - 1
						Try
							' Uses the same cell rules as the caller: a cell with no controls is
							' skipped, spans are recorded into the shared span table, and covered
							' cells are dropped.
							MyControlDataTable = clsReports_Tables_Cells_Controls.Select("CellId=" & MyTempDataTable.Rows(CellLoopIndex).Item("CellId")).CopyToDataTable
						Catch ex As Exception
							Continue For
						End Try
						If MyTempDataTable.Rows(CellLoopIndex).Item("RowSpan") > 0 _
														 Or MyTempDataTable.Rows(CellLoopIndex).Item("ColSpan") Then
							RowSpanColSpan_Add_Rows(MyTempDataTable.Rows(CellLoopIndex))
						Else
							If MyRowColSpanDataTable IsNot Nothing And MyRowColSpanDataTable.Rows.Count > 0 Then
								If RowSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex),
																		MyControlDataTable.Rows(0)) = True Then
									Continue For
								End If
								If ColSpan_SkipCell(MyTempDataTable.Rows(CellLoopIndex),
																				MyControlDataTable.Rows(0)) = True Then
									Continue For
								End If
							End If
						End If

						' Passes the alarm row at position LoopIndex2 and its index to
						' StdardTableCell, which builds each cell from them.
						objDataTable.AddCell(StdardTableCell(MyTempDataTable.Rows(CellLoopIndex),
																			 dtAlarmEvent.AsEnumerable(LoopIndex2), dtAlarmEvent, LoopIndex2))
					Next
				Next
			End If
		End If
	End Sub

End Class
