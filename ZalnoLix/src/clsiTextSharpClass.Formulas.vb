' Evaluates report cell formulas and picks logo images for the iTextSharp report output.
' ExecuteAtFormula puts a tag value into a control's formula text, evaluates it with
' objEvalProvider and formats any numeric result. ExecuteFormula takes a pipe-separated list of
' conditions and builds an IIF expression for each one. It fills in a comparison value from
' ReportFormDataTable or MyFormulaDataTable and returns the first result that differs from the
' default. Both methods work through class-level fields such as strTempString, strFormulaArray,
' FormulaInputValue and dr, so those fields keep the last call's values.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.Drawing
Imports System.Drawing.Printing
Imports NPOI.SS.Util

Imports System.Web.Script.Serialization

Imports NPOI.XSSF.UserModel
Imports System.Math
Imports System.Net.Mime.MediaTypeNames
Imports System.Web
Imports Newtonsoft
Imports OpcNetApi
Imports OpcNetApi.Com
Imports Proficy.Historian.ClientAccess.API
Imports Proficy.Historian.ClientAccess.API.Extensibility.IndustrySystems

Partial Public Class clsiTextSharpClass

#Region "Private Variable"


#End Region

#Region "Calculation Method"

    Private Function ExecuteAtFormula(MyFormulaDataRow As DataRow, strTagValue As String)

        ' The tag value is the default result, so it comes back unchanged when evaluation throws
        ' or gives a non-numeric result.
        ExecuteAtFormula = strTagValue

        strTempString = MyFormulaDataRow("ControlText")
        ' The "@Formula" marker is stripped and the literal "TagValue" is replaced with the value;
        ' String.Replace is case-sensitive, so other casings stay as written.
        strTempString = strTempString.Replace("@Formula", String.Empty)
        strTempString = strTempString.Replace("TagValue", strTagValue)
        Try
            strTempString = objEvalProvider.Eval(strTempString)

            If IsNumeric(strTempString) Then

                ' ControlFormat is the number of decimals. For example, an Eval result of
                ' "1234.5678" with ControlFormat 2 rounds to 1234.57 and formats as "1234.57".
                ' With 0 the rounding step is skipped, and FormatNumber with 0 digits gives
                ' "1235".
                If MyFormulaDataRow("ControlFormat") > 0 Then
                    strTempString = Math.Round(CDbl(strTempString), CInt(MyFormulaDataRow("ControlFormat")))
                End If

                ' The final TriState.False turns off digit grouping, so no thousands separators
                ' appear in the output.
                ExecuteAtFormula = FormatNumber(strTempString, CInt(MyFormulaDataRow("ControlFormat")), TriState.UseDefault, TriState.UseDefault, TriState.False)
            End If

        Catch ex As Exception
            WriteErrorLogFile("MyFormulaDataRow TagValue:-" & strTagValue & vbCrLf & ex.Message)
        End Try

    End Function

    Private Function ExecuteFormula(ReplaceCondition As String, strValue As String, strFontColorValue As String, Optional RowIndex As Integer = 0) As String
        ' The default result is the font colour value when one is given, otherwise the cell value.
        ' The loop below returns this value unless a condition changes it.
        ExecuteFormula = IIf(strFontColorValue = String.Empty, strValue, strFontColorValue)

        Try

            strReplaceCondition = ReplaceCondition.Split(CChar("|"))

            For intReplaceLoop = 0 To strReplaceCondition.Length - 1
                ' Empty segments, such as one after a trailing "|", are skipped.
                If strReplaceCondition(intReplaceLoop) = String.Empty Then Continue For
                ' Positions used below count after empty fields are removed: 0 is a column name, 2
                ' a TagConfigId, 4 an operator, 6 the comparison value, 8 the result and 12
                ' another column name.
                strFormulaArray = strReplaceCondition(intReplaceLoop).Split(New String() {"^"}, StringSplitOptions.RemoveEmptyEntries)

                ' A comparison value such as "x~Col" takes the value of column Col from row 0 of
                ' MyFormulaDataTable. The bracketed name is tried first and the plain name is used
                ' if that throws.
                If strFormulaArray(6).Contains("~") Then
                    strTemp = strFormulaArray(6).Split(CChar("~"))
                    If MyFormulaDataTable IsNot Nothing AndAlso MyFormulaDataTable.Rows.Count > 0 Then
                        Try
                            strFormulaArray(6) = MyFormulaDataTable.Rows(0)("[" & strTemp(1) & "]" & "")
                        Catch ex As Exception
                            strFormulaArray(6) = MyFormulaDataTable.Rows(0)(strTemp(1))
                        End Try
                    End If
                End If

                Try
                    If IsNumeric(strFormulaArray(6)) Then
                        ' Numeric comparison values stay unquoted and text values are quoted;
                        ' doubled quotes are removed. For example, operator ">", value "50",
                        ' result "Red" and cell value "42" give "IIF(Condition > 50,'Red','42')".
                        FormulaInputValue = "IIF(Condition " & strFormulaArray(4) & " " & strFormulaArray(6).Replace("''", "") & ",'" & strFormulaArray(8).Replace("''", "") & "','" & IIf(strFontColorValue = String.Empty, strValue, strFontColorValue) & "')"
                    Else

                        FormulaInputValue = "IIF(Condition " & strFormulaArray(4) & " '" & strFormulaArray(6).Replace("''", "") & "','" & strFormulaArray(8).Replace("''", "") & "','" & IIf(strFontColorValue = String.Empty, strValue, strFontColorValue) & "')"
                    End If
                Catch ex As Exception
                    ' If fields are missing and the expression can't be built, the result falls
                    ' back to the cell value.
                    ExecuteFormula = strValue
                End Try

                strReportFormDataTableValue = String.Empty
                ' The value under test is looked up in a fixed order. ReportFormDataTable row 0 by
                ' field 0 comes first. Then MyFormulaDataTable at RowIndex is tried by field 0,
                ' then by field 2 bracketed and plain, then by field 12 bracketed and plain.
                If ReportFormDataTable.Columns.Contains(strFormulaArray(0)) Then
                    strReportFormDataTableValue = ReportFormDataTable.Rows(0)(strFormulaArray(0)) & ""

                ElseIf MyFormulaDataTable IsNot Nothing AndAlso MyFormulaDataTable.Rows.Count > 0 Then

                    If MyFormulaDataTable.Columns.Contains(strFormulaArray(0)) Then
                        strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)(strFormulaArray(0)) & ""

                    ElseIf MyFormulaDataTable.Columns.Contains("[" & strFormulaArray(2) & "]") Then
                        strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)("[" & strFormulaArray(2) & "]") & ""

                    ElseIf MyFormulaDataTable.Columns.Contains(strFormulaArray(2)) Then
                        strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)(strFormulaArray(2)) & ""

                    ElseIf MyFormulaDataTable.Columns.Contains("[" & strFormulaArray(12) & "]") Then
                        strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)("[" & strFormulaArray(12) & "]") & ""

                    ElseIf MyFormulaDataTable.Columns.Contains(strFormulaArray(12)) Then
                        strReportFormDataTableValue = MyFormulaDataTable.Rows(RowIndex)(strFormulaArray(12)) & ""
                    Else

                        Try
                            ' This runs only when no column matched. OPCGOOD in the expression is
                            ' replaced in any casing with the cell value, because Strings.Replace
                            ' is called with CompareMethod.Text and a count of -1.
                            If strFormulaArray(6).ToUpper = "OPCGOOD" Then

                                FormulaInputValue = Microsoft.VisualBasic.Strings.Replace(FormulaInputValue, "OPCGOOD", strValue, 1, -1, CompareMethod.Text)

                                If strFormulaArray(8).ToUpper.Contains("{TAGVALUE}") Then
                                    ' Only these five spellings of the placeholder are replaced.
                                    FormulaInputValue = FormulaInputValue.Replace("{TAGVALUE}", strValue).Replace("{TagValue}", strValue).Replace("{tagvalue}", strValue).Replace("{tagValue}", strValue).Replace("{Tagvalue}", strValue)
                                End If

                                If strFormulaArray(8).ToUpper.Contains("{OLDVALUE}") Then
                                    If dr IsNot Nothing Then
                                        dr = Nothing
                                    End If
                                    ' The previous value is the latest row for the same
                                    ' TagConfigId with a LogDateTime earlier than the current row;
                                    ' the descending sort makes FirstOrDefault pick it.
                                    dr = MyFormulaDataTable.Select("TagConfigId=" & strFormulaArray(2) & " AND LogDateTime<'" & MyFormulaDataTable.Rows(RowIndex)("LogDateTime").ToString & "'", "LogDateTime DESC").FirstOrDefault
                                    If dr IsNot Nothing Then
                                        FormulaInputValue = FormulaInputValue.Replace("{OLDVALUE}", dr("Value").ToString).Replace("{OldValue}", dr("Value").ToString).Replace("{oldvalue}", dr("Value").ToString).Replace("{oldValue}", dr("Value").ToString).Replace("{Oldvalue}", dr("Value").ToString)
                                    Else
                                        If MyDataTable_3 IsNot Nothing Then
                                            MyDataTable_3 = Nothing
                                        End If
                                        ' When there is no earlier row, the value comes from a
                                        ' copy of the EventTag_OldValue table. If that table has
                                        ' no matching row, the placeholder is blanked; if the
                                        ' table is empty, the placeholder stays in the expression.
                                        MyDataTable_3 = MySourceDataSet.Tables("EventTag_OldValue").Copy
                                        If MyDataTable_3 IsNot Nothing AndAlso MyDataTable_3.Rows.Count > 0 Then
                                            If dr IsNot Nothing Then
                                                dr = Nothing
                                            End If
                                            dr = MyDataTable_3.Select("TagConfigId=" & strFormulaArray(2) & "").FirstOrDefault
                                            If dr IsNot Nothing Then
                                                FormulaInputValue = FormulaInputValue.Replace("{OLDVALUE}", dr("Value").ToString).Replace("{OldValue}", dr("Value").ToString).Replace("{oldvalue}", dr("Value").ToString).Replace("{oldValue}", dr("Value").ToString).Replace("{Oldvalue}", dr("Value").ToString)
                                            Else
                                                FormulaInputValue = FormulaInputValue.Replace("{OLDVALUE}", "").Replace("{OldValue}", "").Replace("{oldvalue}", "").Replace("{oldValue}", "").Replace("{Oldvalue}", "")
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        Catch ex As Exception
                            WriteErrorLogFile("ExecuteFormula OldValue TagConfigId:-" & strFormulaArray(2) & vbCrLf & ex.Message)
                        End Try

                    End If
                End If

                ' When the decrypted ESignature setting is "Y" and the signature log has a column
                ' named by field 0, the cell value becomes that column's first-row value, or empty
                ' if the log has no rows. Errors here are ignored.
                If clsCryptography.Decrypt(CStr(ApplicationSetup_DT.Rows(0)("ESignature"))) = "Y" Then
                    Try
                        If Reports_ESignature_Log IsNot Nothing Then
                            If Reports_ESignature_Log.Columns.Contains(strFormulaArray(0)) Then
                                If Reports_ESignature_Log.Rows.Count = 0 Then
                                    strValue = String.Empty
                                Else
                                    strValue = Reports_ESignature_Log.Rows(0)(strFormulaArray(0)) & ""
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If

                ' When the looked-up value equals the comparison value after trimming, it replaces
                ' the cell value for the evaluation below.
                If strReportFormDataTableValue <> String.Empty AndAlso strReportFormDataTableValue.Trim = strFormulaArray(6).Trim Then
                    strValue = strReportFormDataTableValue
                End If

                Try
                    ' When the condition names a different tag than the control's own tag and
                    ' field 0 is not "REPORTTAG", the looked-up value is tested. Otherwise the
                    ' cell's own value is tested. Numeric strings are passed as Double.
                    If strFormulaArray(2).ToString <> MyControlTagDataTable.Rows(0)("TagConfigId").ToString AndAlso strFormulaArray(0).ToUpper <> "REPORTTAG" Then
                        If IsNumeric(strReportFormDataTableValue) Then
                            ExecuteFormula = EvaluateExpression(Of Double, String)(CDbl(strReportFormDataTableValue), FormulaInputValue)
                        Else
                            ExecuteFormula = EvaluateExpression(Of String, String)(strReportFormDataTableValue, FormulaInputValue)
                        End If
                    Else
                        If IsNumeric(strValue) Then
                            ExecuteFormula = EvaluateExpression(Of Double, String)(CDbl(strValue), FormulaInputValue)
                        Else
                            ExecuteFormula = EvaluateExpression(Of String, String)(strValue, FormulaInputValue)
                        End If
                    End If

                Catch ex As Exception
                    ' If the lookup path throws, for example because MyControlTagDataTable has no
                    ' rows, the cell value is tested instead.
                    If IsNumeric(strValue) Then
                        ExecuteFormula = EvaluateExpression(Of Double, String)(CDbl(strValue), FormulaInputValue)
                    Else
                        ExecuteFormula = EvaluateExpression(Of String, String)(strValue, FormulaInputValue)
                    End If
                End Try

                ' The first condition whose result differs from the default ends the loop, so
                ' earlier conditions in the list take priority.
                If Not ExecuteFormula Is Nothing Then
                    If IIf(strFontColorValue = String.Empty, strValue, strFontColorValue) <> ExecuteFormula Then
                        Exit For
                    End If
                End If
            Next

            If ExecuteFormula Is Nothing Then
                If strFontColorValue = String.Empty Then
                    ExecuteFormula = strValue
                Else
                    ExecuteFormula = strFontColorValue
                End If
            End If

        Catch ex As Exception
            ExecuteFormula = strValue
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns the cached left or right logo that matches the row's ControlType. It returns Nothing
    ''' for any other control type or when that logo isn't loaded.
    ''' </summary>
    Private Function LogoImage(MyControlDataRow As DataRow) As iTextSharp.text.Image

        LogoImage = Nothing

        If MyControlDataRow("ControlType") = Control_Type.LeftLogo Then
            If imgLogoLeft IsNot Nothing Then
                LogoImage = imgLogoLeft
            End If
        ElseIf MyControlDataRow("ControlType") = Control_Type.RightLogo Then
            If imgLogoRight IsNot Nothing Then
                LogoImage = imgLogoRight
            End If
        End If

    End Function


End Class
