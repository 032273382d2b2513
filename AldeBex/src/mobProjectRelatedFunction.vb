' Fills WinForms combo boxes and checked list boxes with report types, control types, units,
' products, tags, sources and fixed option lists, most of them read from the SQLite configuration
' database named by strConfigDBName through modSQLite. It also checks a login against the Users
' table, appends entries to a daily scheduler XML log, checks a configured unit count limit and
' decides whether a report screen control is shown. Many methods read row 0 of the shared
' ApplicationSetup_DT, so GetApplicationSetup has to run before them. The module-level strQuery
' and MyDataTable are scratch state that each call overwrites. Dictionary-backed lists bind
' through a BindingSource that shows "Value" and returns "Key", and table-backed lists often get a
' placeholder row with id 0 inserted at index 0.
Imports System.Threading 
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports Microsoft.Win32
Imports System.Net.Mail
Imports AldeBex_Class

Module mobProjectRelatedFunction

    ''' <summary>
    ''' Shared scratch tables. MyDataTable is reassigned by PopulateSource, PopulateTags,
    ''' MaxAllowedUnit and ControlDisply_ReportScreen, so its contents only hold until the next of
    ''' those calls.
    ''' </summary>
    Dim MyDataTable, MyTagDataTable, MyReportQueryDataTable, MyReportScreenDataTable As DataTable
    ''' <summary>
    ''' Shared query text. PopulateUnitListBox reads it back through PopulateUnitQuery, which both
    ''' sets it and returns it.
    ''' </summary>
    Dim strQuery As String
    Dim strArrayString() As String

    ''' <summary>
    ''' Only the app_gmp brand maps to "DateAndTime". Every other brand id falls through the Select
    ''' Case and gets String.Empty.
    ''' </summary>
    Public Function GetDataDateTimeColumnName() As String
        Dim strDateTime As String = String.Empty

        Select Case intBrandId
            Case enmBrandId.app_gmp
                strDateTime = "DateAndTime"
        End Select

        Return strDateTime
    End Function

    ''' <summary>
    ''' Builds the report type list from a flag string derived from the decrypted ProductCode.
    ''' Character 0 enables Batch, 1 Data Log, 2 MKT, 3 Alarm, 4 Audit and 5 Shift. For example,
    ''' "10110100" adds Alarm, Batch, MKT and Shift. If any step throws, the exception is swallowed
    ''' and the combo stays cleared with no data source.
    ''' </summary>
    Public Sub PopulateReportType(ByVal cmbObj As System.Windows.Forms.ComboBox)
        Try
            'Product Code-ProductId
            strProductCode = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0).Item("ProductCode"))
            ' Keeps the part after the first hyphen. A code with no hyphen throws here, which
            ' leaves the list empty. The shared strProductCode is overwritten by this call.
            strProductCode = strProductCode.ToString.Split("-")(1).ToString
            ' Removing the dots turns the version into an integer of its digits. Digits reading
            ' 2003 give width 7, 2005 gives width 8, and 2008 or above gives width 9 for the
            ' binary form of the product number.
            If CInt(ApplicationSetup_DT.Rows(0).Item("App_DBVersion").ToString.Replace(".", "")) < 2004 Then
                strProductCode = MakeString(Convert.ToString(CInt(strProductCode), 2), 7)
            ElseIf CInt(ApplicationSetup_DT.Rows(0).Item("App_DBVersion").ToString.Replace(".", "")) < 2008 Then
                strProductCode = MakeString(Convert.ToString(CInt(strProductCode), 2), 8)
            Else
                strProductCode = MakeString(Convert.ToString(CInt(strProductCode), 2), 9)
            End If

            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()
            Dim cmbDataSource As New Dictionary(Of String, String)()
            ' The empty-key entry is the prompt that SelectedIndex = 0 selects, so callers read ""
            ' when no real type is chosen.
            cmbDataSource.Add("", "Select Report Type")
            ' Substring throws if the flag string has fewer than six characters, and the catch
            ' then leaves the combo without a data source.
            If strProductCode.Substring(3, 1) = "1" Then
                cmbDataSource.Add("AL", "Alarm")
            End If
            If strProductCode.Substring(4, 1) = "1" Then
                cmbDataSource.Add("AU", "Audit")
            End If
            If strProductCode.Substring(0, 1) = "1" Then
                cmbDataSource.Add("BH", "Batch")
            End If
            If strProductCode.Substring(1, 1) = "1" Then
                cmbDataSource.Add("DL", "Data Log")
            End If
            If strProductCode.Substring(2, 1) = "1" Then
                cmbDataSource.Add("MKT", "MKT")
            End If
            If strProductCode.Substring(5, 1) = "1" Then
                cmbDataSource.Add("SH", "Shift")
            End If

            ' Or evaluates all three settings. Application Audit is added when any one of
            ' ESignature (stored encrypted), AuditLog or PrintLog is "Y".
            If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0).Item("ESignature")) = "Y" Or
                ApplicationSetup_DT.Rows(0).Item("AuditLog") = "Y" Or
                ApplicationSetup_DT.Rows(0).Item("PrintLog") = "Y" Then
                cmbDataSource.Add("AAU", "Application Audit")
            End If

            ' The data source is bound only after every entry is added, so the list appears
            ' complete in one step.
            cmbObj.DataSource = New BindingSource(cmbDataSource, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' strTagOption is tested as a substring, "DT" before "BT". An option containing both gets only
    ''' Date &amp; Time, and any other option, including the empty default, gets the three
    ''' text-entry types.
    ''' </summary>
    Public Sub PopulateScreenControlType(ByVal cmbObj As System.Windows.Forms.ComboBox, Optional ByVal strTagOption As String = "")
        Try
            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()
            Dim cmbDataSource As New Dictionary(Of String, String)()
            cmbDataSource.Add("", "Select Control Type")
            If strTagOption.Contains("DT") Then
                cmbDataSource.Add("DT", "Date & Time")
            ElseIf strTagOption.Contains("BT") Then
                cmbDataSource.Add("BT", "Button")
            Else
                cmbDataSource.Add("TD", "Dropdown")
                cmbDataSource.Add("TT", "Text Box")
                cmbDataSource.Add("TN", "Text Numeric")
            End If
            cmbObj.DataSource = New BindingSource(cmbDataSource, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists units from PopulateUnitQuery: each sub unit labelled with its parent, or the top-level
    ''' unit itself when it has no sub units. On an empty result, SelectedIndex = 0 throws after the
    ''' binding is already set, and the throw is swallowed.
    ''' </summary>
    Public Sub PopulateUnitListBox(ByVal cmbObj As System.Windows.Forms.CheckedListBox)
        Try
            Dim _dt As DataTable = Nothing
            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()

            strQuery = PopulateUnitQuery()
            _dt = modSQLite.GetSQLLiteDataSet(strQuery, strConfigDBName).Tables(0)
            cmbObj.DataSource = _dt
            cmbObj.DisplayMember = "UnitName"
            cmbObj.ValueMember = "UnitId"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' strUnitIds is a comma-separated id list, as produced by GetCheckListIds. Products in any of
    ''' those units are returned once each.
    ''' </summary>
    Public Sub PopulateProductListBox(ByVal cmbObj As System.Windows.Forms.CheckedListBox, ByVal strUnitIds As String)
        Try
            Dim _dt As DataTable = Nothing
            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()
            strArrayString = strUnitIds.Split(",")
            strQuery = String.Empty

            ' One SELECT per id is joined with UNION ALL. Wrapping UnitIds in commas makes the
            ' LIKE match whole ids: for id 3, ",1,3," matches "%,3,%" but ",13," does not. An
            ' empty strUnitIds splits into one empty id, giving the pattern "%,,%".
            For i = 0 To strArrayString.Length - 1
                If strQuery <> String.Empty Then
                    strQuery &= vbNewLine & " UNION ALL "
                End If
                strQuery &= "SELECT ProductId,ProductName from Products WHERE (',' || UnitIds || ',')  like ('%," + Replace(strArrayString(i), "'", "''") + ",%')"
            Next
            ' DISTINCT collapses products that belong to several of the requested units into one
            ' row.
            strQuery = "SELECT DISTINCT ProductId,ProductName FROM ( " & strQuery & " )"

            _dt = modSQLite.GetSQLLiteDataSet(strQuery, strConfigDBName).Tables(0)
            cmbObj.DataSource = _dt
            cmbObj.DisplayMember = "ProductName"
            cmbObj.ValueMember = "ProductId"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The self join pairs each top-level unit (GroupLevel 0) with its sub units. A unit with sub
    ''' units yields one row per sub unit labelled "Sub ( Unit )" and no row for itself, while a
    ''' unit without sub units yields its own row.
    ''' </summary>
    Public Sub PopulateUnitSubUnitCombo(ByVal cmbObj As System.Windows.Forms.ComboBox, ByVal strName As String, Optional ByVal strUnitIds As String = "")
        Try
            strQuery = String.Empty
            strQuery = "Select Case When SU.UnitId Is NULL Then U.Unitid Else SU.UnitId End As UnitId,
                        Case WHEN SU.UnitId is NULL  Then U.UnitName Else (SU.UnitName || ' ( ' || U.UnitName  || ' ) ') End as UnitName From Units U Left OUTER JOIN Units SU On U.UnitId= SU.UnitGroupId Where U.GroupLevel=0"

            ' strUnitIds is inserted into IN ( ) unchanged, so it must be a comma-separated
            ' numeric list. Empty or "All" means no filter.
            If strUnitIds <> String.Empty And strUnitIds <> "All" Then
                strQuery &= " AND Case WHEN SU.UnitId IS NULL Then U.Unitid Else SU.UnitId End IN ( " & strUnitIds & ")"
            End If
            ' SortRecordBy "A" sorts by the shown unit's name; any other setting sorts by its
            ' UnitSrno.
            If ApplicationSetup_DT.Rows(0).Item("SortRecordBy") = "A" Then
                strQuery &= " ORDER BY Case WHEN SU.UnitId IS NULL Then U.UnitName Else SU.UnitName End"
            Else
                strQuery &= " ORDER BY Case WHEN SU.UnitId IS NULL Then U.UnitSrno Else SU.UnitSrno End"
            End If

            Dim _dt As DataTable = Nothing
            _dt = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            ' The placeholder row gets id 0 and the text "SELECT " plus the upper-cased name. No
            ' SelectedIndex is set here, so the bound position decides what is shown first.
            Dim dr As DataRow = _dt.NewRow()
            dr(0) = 0
            dr(1) = "SELECT " & strName.ToUpper
            _dt.Rows.InsertAt(dr, 0)
            cmbObj.DataSource = _dt
            cmbObj.DisplayMember = "UnitName"
            cmbObj.ValueMember = "UnitId"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same list as the other overload. When no unit ids are passed and lngReportId is positive,
    ''' the report's stored UnitId value becomes the filter, and the drop-down is then widened to
    ''' fit its items.
    ''' </summary>
    Public Sub PopulateUnitSubUnitCombo(ByVal cmbObj As System.Windows.Forms.ComboBox, ByVal strName As String, ByVal lngReportId As Long, Optional ByVal strUnitIds As String = "")
        Try
            strQuery = String.Empty
            strQuery = "Select Case When SU.UnitId Is NULL Then U.Unitid Else SU.UnitId End As UnitId,
                        Case WHEN SU.UnitId is NULL  Then U.UnitName Else (SU.UnitName || ' ( ' || U.UnitName  || ' ) ') End as UnitName From Units U Left OUTER JOIN Units SU On U.UnitId= SU.UnitGroupId Where U.GroupLevel=0"

            If strUnitIds <> String.Empty And strUnitIds <> "All" Then
                strQuery &= " AND Case WHEN SU.UnitId IS NULL Then U.Unitid Else SU.UnitId End IN ( " & strUnitIds & ")"
            End If
            ' A failed lookup of the report's units is caught here, so the list is still built,
            ' just without that filter.
            Try
                If lngReportId > 0 AndAlso strUnitIds = String.Empty Then
                    strUnitIds = modSQLite.GetSQLiteDataString("SELECT UnitId FROM Reports WHERE ReportId=" & lngReportId, strConfigDBName)
                    If strUnitIds <> String.Empty And strUnitIds <> "All" Then
                        strQuery &= " AND Case WHEN SU.UnitId IS NULL Then U.Unitid Else SU.UnitId End IN ( " & strUnitIds & ")"
                    End If
                End If
            Catch
            End Try

            If ApplicationSetup_DT.Rows(0).Item("SortRecordBy") = "A" Then
                strQuery &= " ORDER BY Case WHEN SU.UnitId IS NULL Then U.UnitName Else SU.UnitName End"
            Else
                strQuery &= " ORDER BY Case WHEN SU.UnitId IS NULL Then U.UnitSrno Else SU.UnitSrno End"
            End If

            Dim _dt As DataTable = Nothing
            _dt = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

            Dim dr As DataRow = _dt.NewRow()
            dr(0) = 0
            dr(1) = "SELECT " & strName.ToUpper
            _dt.Rows.InsertAt(dr, 0)
            cmbObj.DataSource = _dt
            cmbObj.DisplayMember = "UnitName"
            cmbObj.ValueMember = "UnitId"
            SetDropDownWidth(cmbObj)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Measures each item's ToString text with the combo's font. The scroll bar width is added when
    ''' the items exceed MaxDropDownItems, and the result is doubled. For example, a 120 px widest
    ''' item with a 17 px scroll bar gives (120+17)*2 = 274. The drop-down width is only ever
    ''' raised, never shrunk.
    ''' </summary>
    Public Sub SetDropDownWidth(ByVal cmbDropDown As System.Windows.Forms.ComboBox)
        Try
            Dim intWidth As Integer = cmbDropDown.DropDownWidth
            Using g As Graphics = cmbDropDown.CreateGraphics()
            Dim cmbFont As Font = cmbDropDown.Font

            Dim vertScrollBarWidth As Integer = If((cmbDropDown.Items.Count > cmbDropDown.MaxDropDownItems), System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)
            Dim newWidth As Integer
            For i As Integer = 0 To cmbDropDown.Items.Count - 1
                newWidth = CInt(g.MeasureString(cmbDropDown.Items(i).ToString(), cmbFont).Width + vertScrollBarWidth)
                If intWidth < (newWidth * 2) Then
                    intWidth = newWidth * 2
                End If
            Next
            End Using
            cmbDropDown.DropDownWidth = intWidth
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists every unit of both levels by name, with a "Select &lt;name&gt;" placeholder of id 0
    ''' selected first.
    ''' </summary>
    Public Sub PopulateUnit(ByVal cmbObj As System.Windows.Forms.ComboBox, Optional strUnitName As String = "Unit")
        Try
            Dim _dt As DataTable = Nothing
            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()

            _dt = modSQLite.GetSQLiteDataTable("Select UnitId,UnitName from Units order by UnitName", strConfigDBName, True, Nothing)
            Dim dr As DataRow = _dt.NewRow()
            dr(0) = 0
            dr(1) = "Select " & strUnitName
            _dt.Rows.InsertAt(dr, 0)
            cmbObj.DataSource = _dt
            cmbObj.DisplayMember = "UnitName"
            cmbObj.ValueMember = "UnitId"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Matches one unit id against the comma-wrapped UnitIds list, so only whole-id matches are
    ''' returned. Quotes in the id are doubled before it goes into the SQL text.
    ''' </summary>
    Public Sub PopulateProduct(ByVal cmbObj As System.Windows.Forms.ComboBox, ByVal strUnitId As String, Optional strProductName As String = "Product")
        Try
            Dim _dt As DataTable = Nothing
            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()

            strQuery = "Select ProductId,ProductName from Products WHERE  ',' || UnitIds || ',' like '%," & Replace(strUnitId, "'", "''") & ",%' Order By ProductName"
            _dt = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            Dim dr As DataRow = _dt.NewRow()
            dr(0) = 0
            dr(1) = "Select " & strProductName
            _dt.Rows.InsertAt(dr, 0)
            cmbObj.DataSource = _dt
            cmbObj.DisplayMember = "ProductName"
            cmbObj.ValueMember = "ProductId"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Try, so a failing query or a repeated SourceId on Add goes up to the
    ''' caller. There is no placeholder entry in this list.
    ''' </summary>
    Public Sub PopulateSource(ByVal cmbObj As System.Windows.Forms.ComboBox)
        Dim cmbDropDown As New Dictionary(Of String, String)()
        MyDataTable = modSQLite.GetSQLiteDataTable("Select SourceId,SourceAlias FROM Source_Config Order By SourceAlias", strConfigDBName, True, Nothing)
        If MyDataTable.Rows.Count > 0 Then
            For i_sourceId = 0 To MyDataTable.Rows.Count - 1
                cmbDropDown.Add(MyDataTable.Rows(i_sourceId).Item("SourceId"), MyDataTable.Rows(i_sourceId).Item("SourceAlias"))
            Next
        End If

        cmbObj.DisplayMember = "Value"
        cmbObj.ValueMember = "Key"
        cmbObj.DataSource = New BindingSource(cmbDropDown, Nothing)

        ' The dictionary already holds the source ids and aliases, so the table is disposed once
        ' binding is set up.
        If MyDataTable IsNot Nothing Then
            MyDataTable.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Lists tags as "TagName (SourceAlias )", restricted to one source when SourceId is positive.
    ''' The "Select Tag" row of id 0 is added only when at least one tag exists, so an empty result
    ''' binds with no prompt.
    ''' </summary>
    Public Sub PopulateTags(ByVal cmbObj As System.Windows.Forms.ComboBox, Optional ByVal SourceId As Long = 0, Optional ByVal strTagGroup As String = "")
        cmbObj.DataSource = Nothing
        strQuery = "Select TagConfigId,  TagName || ' (' || SourceAlias || ' )' as TagName 
        FROM Tag_Configuration TC INNER JOIN Source_Config SC ON TC.SourceId=SC.SourceId"
        If SourceId > 0 Then
            strQuery &= " WHERE TC.SourceId=" & SourceId
        End If
        strQuery &= " Order By TagName,TagPath"

        MyDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If Not IsDBNull(MyDataTable) Then
            If MyDataTable.Rows.Count > 0 Then
                Dim dr As DataRow = MyDataTable.NewRow()
                dr(0) = 0
                dr(1) = "Select Tag"
                MyDataTable.Rows.InsertAt(dr, 0)
            End If
        End If
        ' Display and value members are set before the table is bound, and the source is reset to
        ' Nothing first so that rebinding takes effect.
        cmbObj.DisplayMember = "TagName"
        cmbObj.ValueMember = "TagConfigId"
        cmbObj.DataSource = Nothing
        cmbObj.DataSource = MyDataTable
        SetDropDownWidth(cmbObj)
    End Sub

    ''' <summary>
    ''' Fixed keys "0" to "6". Keys 1 to 3 and 4 to 6 show the same step sizes, with and without the
    ''' R suffix.
    ''' </summary>
    Public Sub PopulateResolution(ByVal cmbObj As System.Windows.Forms.ComboBox)
        Dim cmbDataSource As New Dictionary(Of String, String)()
        cmbDataSource.Add("0", "0")
        cmbDataSource.Add("1", "0.1R")
        cmbDataSource.Add("2", "0.01R")
        cmbDataSource.Add("3", "0.001R")
        cmbDataSource.Add("4", "0.1")
        cmbDataSource.Add("5", "0.01")
        cmbDataSource.Add("6", "0.001")
        cmbObj.DisplayMember = "Value"
        cmbObj.ValueMember = "Key"
        cmbObj.DataSource = New BindingSource(cmbDataSource, Nothing)
    End Sub

    ''' <summary>
    ''' Fixed list of table layout codes. The selected key is the code itself, such as "WCC" or
    ''' "PCSA".
    ''' </summary>
    Public Sub PopulateTableType(ByVal cmbObj As System.Windows.Forms.ComboBox)
        Dim cmbDataSource As New Dictionary(Of String, String)()
        cmbDataSource.Add("C", "Column")
        cmbDataSource.Add("R", "Row")
        cmbDataSource.Add("B", "Batch")
        cmbDataSource.Add("WCC", "WinCC")
        cmbDataSource.Add("BR", "BatchRow")
        cmbDataSource.Add("PCS", "PCS7")
        cmbDataSource.Add("PCSA", "PCS(Alarm)")
        cmbDataSource.Add("PCSE", "PCS(Event)")
        cmbObj.DisplayMember = "Value"
        cmbObj.ValueMember = "Key"
        cmbObj.DataSource = New BindingSource(cmbDataSource, Nothing)
    End Sub

    ''' <summary>
    ''' Tag data types keyed by one letter: N, S or D.
    ''' </summary>
    Public Sub PopulateTagType(ByVal cmbObj As System.Windows.Forms.ComboBox)
        Dim cmbDataSource As New Dictionary(Of String, String)()
        cmbDataSource.Add("N", "Numeric")
        cmbDataSource.Add("S", "String")
        cmbDataSource.Add("D", "Date")

        cmbObj.DisplayMember = "Value"
        cmbObj.ValueMember = "Key"
        cmbObj.DataSource = New BindingSource(cmbDataSource, Nothing)
    End Sub

    ''' <summary>
    ''' Portrait is at index 0, so it is preselected.
    ''' </summary>
    Public Sub PopulatePaperOrientation(ByVal cmbObj As System.Windows.Forms.ComboBox)
        Try
            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()
            Dim cmbDataSource As New Dictionary(Of String, String)()
            cmbDataSource.Add("P", "Portrait")
            cmbDataSource.Add("L", "Landscape")
            cmbObj.DataSource = New BindingSource(cmbDataSource, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists the paper sizes of the default printer settings, keyed by RawKind. A repeated RawKind
    ''' throws on Add, and the catch then leaves the combo unbound.
    ''' </summary>
    Public Sub PopulatePaperSize(ByVal cmbObj As System.Windows.Forms.ComboBox)
        Try
            cmbObj.DataSource = Nothing
            cmbObj.Items.Clear()
            Dim cmbDataSource As New Dictionary(Of String, String)()
            Dim objPrintSetting As New System.Drawing.Printing.PrinterSettings
            For Each objPaperSize As System.Drawing.Printing.PaperSize In objPrintSetting.PaperSizes
                cmbDataSource.Add(objPaperSize.RawKind, objPaperSize.PaperName)
            Next
            cmbObj.DataSource = New BindingSource(cmbDataSource, Nothing)
            cmbObj.DisplayMember = "Value"
            cmbObj.ValueMember = "Key"
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends one entry to the current day's file, SYSTEM_DIAGNOSIS\Schedular_yyyyMMdd.xml, under
    ''' the startup path. If the file is missing, it is first created with an empty SchedularLog
    ''' root. The whole document is then loaded, given a new SchedularLogFile element, and saved.
    ''' Any failure is swallowed, so that entry is simply not written.
    ''' </summary>
    Public Sub UpdateScheduleLog(ByVal strEvent As String)
        If Not Directory.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\") Then
            Directory.CreateDirectory(Application.StartupPath & "\SYSTEM_DIAGNOSIS\")
        End If
        Dim doc As XDocument
        Dim writer As XmlWriter = Nothing
        Try
            If Not File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\\Schedular_" & Date.Now.ToString("yyyyMMdd") & ".xml") Then
                Dim settings As New XmlWriterSettings()
                settings.Indent = True
                writer = XmlWriter.Create(Application.StartupPath & "\SYSTEM_DIAGNOSIS\\Schedular_" & Date.Now.ToString("yyyyMMdd") & ".xml")
                With writer
                    .WriteStartDocument(True)
                    .WriteStartElement("SchedularLog")
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If
            ' Each call reloads and rewrites the entire daily file. Each entry holds the
            ' translated current time and the event text.
            doc = XDocument.Load(Application.StartupPath & "\SYSTEM_DIAGNOSIS\\Schedular_" & Date.Now.ToString("yyyyMMdd") & ".xml")
            Dim xelLogDetail As XElement = New XElement("SchedularLogFile")
            xelLogDetail.Add(New XElement("LogDateTime", AldeBex_Functions.modGeneralFunctions.TranslateDateTime(Now)))
            xelLogDetail.Add(New XElement("SchedularLog", strEvent))
            doc.Root.Add(xelLogDetail)
            doc.Save(Application.StartupPath & "\SYSTEM_DIAGNOSIS\\Schedular_" & Date.Now.ToString("yyyyMMdd") & ".xml")

            ' Only the file dated exactly seven days back is deleted. Files from days on which
            ' nothing was logged are never removed.
            If File.Exists(Application.StartupPath & "\SYSTEM_DIAGNOSIS\\Schedular_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml") Then
                File.Delete(Application.StartupPath & "\SYSTEM_DIAGNOSIS\\Schedular_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml")
            End If
        Catch ex As Exception
        Finally
            ' writer is set only when the day's file had to be created, so in other calls there is
            ' nothing to release.
            If Not (writer Is Nothing) Then
                writer.Dispose()
                writer.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the login name finds a user, that user's UserStatus is not Inactive,
    ''' and the stored UserPassword equals the typed password after clsCryptography.Encrypt.
    ''' Matching on the encrypted form only works if Encrypt gives the same output for the same
    ''' input. Each failed check shows a message and returns False; a Nothing data set or an
    ''' exception returns False with no message.
    ''' </summary>
    Public Function CheckLoginPassword(ByVal strLogin As String, ByVal strPasswrd As String) As Boolean
        Try
            CheckLoginPassword = False
            Dim MyDataSet As DataSet

            MyDataSet = modSQLite.GetSQLLiteDataSet("Select * from Users Where LoginName='" & ReplaceStr(strLogin) & "'", strConfigDBName)
            If MyDataSet Is Nothing Then
                Exit Function
            Else
                If MyDataSet.Tables(0).Rows.Count = 0 Then
                    MsgBox("INVALID LOGIN NAME", MsgBoxStyle.Information)
                    Exit Function
                End If

                'Login ID has been lock by user- not able to login
                If MyDataSet.Tables(0).Rows(0).Item("UserStatus") = enmUserStatus.Inactive Then
                    MsgBox("USER ACCOUNT IS LOCKED. PLEASE CONTACT APPLICATION ADMINISTRATOR", MsgBoxStyle.Information)
                    Exit Function
                End If

                ' Only the first matching row is checked if several users share the login name.
                If MyDataSet.Tables(0).Rows(0).Item("UserPassword").ToString <> clsCryptography.Encrypt(strPasswrd).ToString Then
                    MsgBox("INVALID LOGIN PASSWORD", MsgBoxStyle.Information)
                    Exit Function
                End If
            End If
            CheckLoginPassword = True
        Catch ex As Exception
            CheckLoginPassword = False
        End Try
    End Function

    ''' <summary>
    ''' The query runs against the database passed as strActiveDb, not strConfigDBName. Loading and
    ''' the placeholder text are left to PopulateDropDown.
    ''' </summary>
    Public Sub PopulateUserGroup(ByVal objDropDown As System.Windows.Forms.ComboBox, ByVal strActiveDb As String)
        PopulateDropDown("Select UserGroupId,GroupName FROM Users_Group ORDER BY GroupName", objDropDown, strActiveDb, " User Group")
    End Sub

    ''' <summary>
    ''' Replaces the shared setup table. PopulateReportType, the unit queries and MaxAllowedUnit all
    ''' read its row 0, so this must run first.
    ''' </summary>
    Public Sub GetApplicationSetup()
        ApplicationSetup_DT = modSQLite.GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)
    End Sub

    ''' <summary>
    ''' Joins the strKeyName column of the checked items with commas, for example ids 4 and 9 give
    ''' "4,9", the form that PopulateProductListBox and the unit filters take. Items must be
    ''' DataRowView, as when the box is bound to a DataTable; an exception stops the loop and
    ''' returns what was joined so far.
    ''' </summary>
    Public Function GetCheckListIds(ByVal chkListBox As System.Windows.Forms.CheckedListBox, ByVal strKeyName As String) As String
        GetCheckListIds = String.Empty
        For i = 0 To chkListBox.Items.Count - 1
            Try
                If chkListBox.GetItemChecked(i) Then
                    Dim viewrow As DataRowView = chkListBox.Items(i)
                    Dim row As DataRow = viewrow.Row
                    If GetCheckListIds <> String.Empty Then
                        GetCheckListIds &= ","
                    End If
                    GetCheckListIds &= row.Item(strKeyName)
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next
    End Function

    ''' <summary>
    ''' Returns String.Empty when one more unit is allowed, or a message otherwise. The decrypted
    ''' limit is compared with the sub unit count when sub units exist, else with the top-level unit
    ''' count. For example, a limit of 10 with 4 units and no sub units gives "", while a limit of 5
    ''' with 5 sub units gives the message. A limit of "NA" gives the not-configured message.
    ''' </summary>
    Public Function MaxAllowedUnit(ByVal strUnitId As String, ByVal intLevel As Integer) As String
        Dim strRtnMsg As String
        Dim i_UnitSubUnitCount As String = clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0).Item("UnitSubUnitCount"))
        If i_UnitSubUnitCount = "NA" Then
            strRtnMsg = "COUNT OF UNIT / SUB UNIT IS NOT CONFIGURED"
            Return strRtnMsg
        Else
            strRtnMsg = String.Empty

            ' The aggregate always returns one row. With no units at all, SQLite's SUM yields
            ' NULL, both counts read as empty after & "", and the method returns "".
            strQuery = "Select Sum(Case GroupLevel When 0 Then 1 Else 0 End) as Level1,Sum(Case GroupLevel When 1 Then 1 Else 0 End) as Level2 From Units "

            MyDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
            If MyDataTable Is Nothing Then
                Return strRtnMsg
            Else
                If (MyDataTable.Rows(0).Item("Level1") & "" = String.Empty) And (MyDataTable.Rows(0).Item("Level2") & "" = String.Empty) Then
                    Return strRtnMsg
                End If
                If (MyDataTable.Rows(0).Item("Level1") & "" <> String.Empty) And (MyDataTable.Rows(0).Item("Level2") & "" <> String.Empty) Then
                    If Val(MyDataTable.Rows(0).Item("Level2")) > 0 AndAlso Val(i_UnitSubUnitCount) > Val(MyDataTable.Rows(0).Item("Level2")) Then
                        Return strRtnMsg
                    End If
                    If Val(MyDataTable.Rows(0).Item("Level2")) = 0 AndAlso Val(i_UnitSubUnitCount) > Val(MyDataTable.Rows(0).Item("Level1")) Then
                        Return strRtnMsg
                    End If
                    strRtnMsg = "UNIT / SUB UNIT COUNT CANNOT BE GREATER THAN " & i_UnitSubUnitCount
                End If
            End If
        End If
        Return strRtnMsg
    End Function

    ''' <summary>
    ''' Returns "Y" or "N" for whether a control is shown on a report type's screen. The default is
    ''' the lookup's ControlVisible, and a Reports_Screen row for the same lookup id and report type
    ''' overrides it with its ControlVisibleText when that is "Y" or "N". An unknown control code
    ''' gives "N".
    ''' </summary>
    Public Function ControlDisply_ReportScreen(ByVal strReportType As String, ByVal strControlCode As String) As String
        ControlDisply_ReportScreen = "N"
        strQuery = "Select * FROM Reports_Screen_Lookup RSL LEFT OUTER JOIN Reports_Screen RS 
        ON RSL.ReportScreenLockUpId=RS.ReportScreenLockUpId WHERE ControlCode='" & Replace(strControlCode, "'", "''") & "' " & " ORDER BY RSL.ReportScreenLockUpId"
        MyDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)
        If MyDataTable Is Nothing Then
            Exit Function
        End If
        If MyDataTable.Rows.Count = 0 Then
            Exit Function
        End If

        ' Only the first joined row, the one with the lowest lookup id, is used to find that
        ' report type's setting.
        strQuery = "SELECT * FROM Reports_Screen Where ReportScreenLockUpId=" & MyDataTable.Rows(0).Item("ReportScreenLockUpId")
        strQuery &= " AND ReportType='" & Replace(strReportType, "'", "''") & "'"
        MyReportScreenDataTable = modSQLite.GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        If MyDataTable.Rows(0).Item("ControlVisible") = "Y" Then
            ControlDisply_ReportScreen = "Y"
        End If
        If MyReportScreenDataTable IsNot Nothing AndAlso MyReportScreenDataTable.Rows.Count > 0 Then
            ' Values other than "Y" or "N", including NULL, keep the default taken from
            ' ControlVisible.
            If MyReportScreenDataTable.Rows(0).Item("ControlVisibleText") & "" = "Y" Then
                ControlDisply_ReportScreen = "Y"
            ElseIf MyReportScreenDataTable.Rows(0).Item("ControlVisibleText") & "" = "N" Then
                ControlDisply_ReportScreen = "N"
            End If
        End If

        If MyDataTable IsNot Nothing Then
            MyDataTable.Dispose()
        End If
    End Function

    ''' <summary>
    ''' Returns the unit and sub unit query and also leaves it in strQuery. It sorts by the parent
    ''' unit first and then by the shown unit, so sub units stay grouped under their parent, unlike
    ''' the combo queries, which sort on the shown unit alone.
    ''' </summary>
    Public Function PopulateUnitQuery()
        strQuery = "Select Case WHEN SU.UnitId IS NULL Then U.Unitid Else SU.UnitId End as UnitId,
                        Case WHEN SU.UnitId is NULL  Then U.UnitName Else (SU.UnitName || ' ( ' || U.UnitName  || ' ) ') End as UnitName From Units U Left OUTER JOIN Units SU On U.UnitId= SU.UnitGroupId Where U.GroupLevel=0"

        If ApplicationSetup_DT.Rows(0).Item("SortRecordBy") = "A" Then
            strQuery &= " ORDER BY U.UnitName,Case WHEN SU.UnitId IS NULL Then U.UnitName Else SU.UnitName End"
        Else
            strQuery &= " ORDER BY U.UnitSrno,Case WHEN SU.UnitId IS NULL Then U.UnitSrno Else SU.UnitSrno End"
        End If
        Return strQuery
    End Function

End Module
