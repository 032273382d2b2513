''' <summary>
''' The report form values (one row, filled by the caller before CreateReport) and the numbers the
''' configuration stores in Reports_Tables_Cells_Controls.ControlType and ..._Tags.ControlDataPosition.
''' AldeBex lists Control_Type by name; the PDF code reads the same numbers through ControlTypes.
''' </summary>
Public Module modStructures

    ''' <summary>
    ''' Nothing until CreateReportFormDataTable runs; every call to that sub replaces it with a new
    ''' empty table, so a row added before a second call is dropped with the old table.
    ''' </summary>
    Public ReportFormDataTable As DataTable

    ''' <summary>
    ''' Builds only the schema, with no rows: 55 String columns in the array's order (FromDateTime
    ''' at index 0, AddOn7 at 54), then TotalEventDuration at 55, for 56 in all. Dates and ids are
    ''' held as text, so readers parse them, and a repeated name in the array would make Columns.Add
    ''' throw DuplicateNameException.
    ''' </summary>
    Public Sub CreateReportFormDataTable()
        ReportFormDataTable = New DataTable
        For Each strColumn As String In {"FromDateTime", "ToDateTime", "PrintDateTime", "ReportType", "ReportTypeTitle", "ReportId", "ReportName", "ReportCode", "GraphFilterOption",
                                         "UnitId", "Unit_Name", "Unit_Code", "Unit_Desc", "Sub_UnitId", "Sub_Unit_Name", "Sub_Unit_Code", "Sub_Unit_Desc",
                                         "ProductId", "ProductName", "ProductCode", "LogSection", "TagConfigIds", "Tag_Name",
                                         "BatchNo", "BatchId", "BatchStartTime", "BatchEndTime", "BatchEvents", "BatchEvents_Text", "BatchSize",
                                         "ShiftId", "ShiftName", "ShiftStartTime", "ShiftEndTime", "LogInterval", "CurrentUser", "ESignatureLevel", "ESignatureLogId", "LogIntervalType",
                                         "BatchDuration", "LogDateDuration", "EventStartTime", "EventEndTime", "PhaseStartTime", "PhaseEndTime", "PhaseDuration", "LotNo", "LotId",
                                         "AddOn1", "AddOn2", "AddOn3", "AddOn4", "AddOn5", "AddOn6", "AddOn7"}
            ReportFormDataTable.Columns.Add(strColumn, GetType(String))
        Next
        ' The only typed column, added after the loop so it stays last; unlike the text columns it
        ' expects TimeSpan values (or DBNull).
        ReportFormDataTable.Columns.Add("TotalEventDuration", GetType(TimeSpan))
        ' With no rows yet this only leaves the table with nothing pending; rows the caller adds
        ' later stay in the Added state until they are accepted themselves.
        ReportFormDataTable.AcceptChanges()
    End Sub

    ' 1 alarm, 2 audit and 342 tag controls (the "tag_" menu of Report_Config), 20/26 batch and 224/225 lot
    ' sources, 120 graph, 380 text label (the default of an empty cell), 363-371 the summary row.
    Public Enum Control_Type
        ''' <summary>
        ''' These numbers are what gets stored, so a member's value, not its name, is what must not
        ''' change: changing one breaks saved cells and every ControlTypes or NodeType member built
        ''' from it.
        ''' </summary>
        AlarmTag = 1
        AuditTag = 2
        Addon1 = 3
        Addon2 = 4
        Addon3 = 5
        Addon4 = 6
        Addon5 = 7
        CompanyName = 8
        ApplicationName = 9
        ReportName = 10
        ReportCode = 11
        FromDateTime = 12
        ToDateTime = 13
        UnitName = 14
        UnitCode = 15
        UnitDescription = 16
        SubUnitName = 17
        SubUnitCode = 18
        SubUnitDescription = 19
        BatchNo = 20
        ''' <summary>
        ''' Batch_Tag repeats 20 with BatchNo, as LogDateTime repeats 46 with CurrentLogDateTime. A
        ''' stored 20 cannot say which was meant, and Enum.GetName or ToString of 20 may give either
        ''' name.
        ''' </summary>
        Batch_Tag = 20
        ProductName = 21
        ProductCode = 22
        Space = 23
        UserName = 24
        LogInterval = 25
        BatchId = 26
        BatchDuration = 27
        BatchSize = 28
        BatchStartDateTime = 29
        BatchEndDateTime = 30
        BatchEventsText = 31
        ShiftName = 32
        ShiftStartDateTime = 33
        ShiftEndDateTime = 34
        L1DateTime = 35
        L1LoginName = 36
        L1Comments = 37
        L2DateTime = 38
        L2LoginName = 39
        L2Comments = 40
        L3DateTime = 41
        L3LoginName = 42
        L3Comments = 43
        TagName = 44
        LogDate = 45
        CurrentLogDateTime = 46
        LogDateTime = 46
        EventName = 47
        EventDuration = 48
        TableDuration = 49
        NormalTagWithBox = 50
        FormulaField = 51
        LeftLogo = 52
        RightLogo = 53
        PageNumber = 54
        TextControl = 55
        BlankCell = 56
        DataControl = 57
        DataGraphPoint = 58
        ReportTag = 59
        ReportTag_Multiple = 60
        ReportTag_SINGLE = 61
        BatchData = 62
        LotData_BatchSetup = 63
        Event_Parameter = 64
        ''' <summary>
        ''' Numbering jumps from 64 to 90, then to 120, 223, 342, 363 and 380. Numbers in the gaps,
        ''' such as the 65-67 or 304-306 used by ControlTypes, have no member here and print as bare
        ''' numbers when cast.
        ''' </summary>
        EventStartDateTime = 90
        EventEndDateTime = 91
        Graph = 120
        LogDateDuration = 223
        LotNo = 224
        LotId = 225
        TagId = 342
        RowSrNo = 363
        MinValue = 364
        MaxValue = 365
        AvgValue = 366
        SumValue = 367
        MKTValue = 371
        TextLabel = 380
    End Enum

    ''' <summary>
    ''' Each member set from Control_Type takes that member's number at compile time, so a stored
    ''' value can be cast to either enum. The members with literal numbers (65-67, 304-306, 344,
    ''' 368, 369) have no Control_Type counterpart.
    ''' </summary>
    Public Enum ControlTypes
        Add_On_1 = Control_Type.Addon1
        Add_On_2 = Control_Type.Addon2
        Add_On_3 = Control_Type.Addon3
        Add_On_4 = Control_Type.Addon4
        Add_On_5 = Control_Type.Addon5
        Company_Name = Control_Type.CompanyName
        Application_Name = Control_Type.ApplicationName
        Report_Name = Control_Type.ReportName
        ''' <summary>
        ''' Report_ID is 11, the number of ReportCode; Control_Type has no ReportId member.
        ''' </summary>
        Report_ID = Control_Type.ReportCode
        Report_GenerationPeriod_StartTime = Control_Type.FromDateTime
        Report_GenerationPeriod_EndTime = Control_Type.ToDateTime
        Report_GenerationPeriod_Duration = Control_Type.LogDateDuration
        Report_PrintDateTime = Control_Type.LogDate
        Report_User = Control_Type.UserName
        Unit_Name = Control_Type.UnitName
        Unit_Code = Control_Type.UnitCode
        Unit_Desc = Control_Type.UnitDescription
        Sub_Unit_Name = Control_Type.SubUnitName
        Sub_Unit_Code = Control_Type.SubUnitCode
        Sub_Unit_Desc = Control_Type.SubUnitDescription
        Product_Name = Control_Type.ProductName
        Product_Code = Control_Type.ProductCode
        Space = Control_Type.Space
        Log_Interval = Control_Type.LogInterval
        LogDateTime = Control_Type.CurrentLogDateTime
        Tag_Name = Control_Type.TagName
        Tag_Val = Control_Type.NormalTagWithBox
        Batch_No = Control_Type.BatchNo
        Batch_Id = Control_Type.BatchId
        Batch_Size = Control_Type.BatchSize
        Batch_Duration = Control_Type.BatchDuration
        Batch_Running_Status = Control_Type.BatchEventsText
        Batch_Start_DateandTime = Control_Type.BatchStartDateTime
        Batch_End_DateandTime = Control_Type.BatchEndDateTime
        Batch_Phase_Duration = Control_Type.TableDuration
        Shift_Name = Control_Type.ShiftName
        Shift_Start_DateandTime = Control_Type.ShiftStartDateTime
        Shift_End_DateandTime = Control_Type.ShiftEndDateTime
        Signature_L1_LogTime = Control_Type.L1DateTime
        Signature_L1_UserName = Control_Type.L1LoginName
        Signature_L1_Comments = Control_Type.L1Comments
        Signature_L2_LogTime = Control_Type.L2DateTime
        Signature_L2_UserName = Control_Type.L2LoginName
        Signature_L2_Comments = Control_Type.L2Comments
        Signature_L3_LogTime = Control_Type.L3DateTime
        Signature_L3_UserName = Control_Type.L3LoginName
        Signature_L3_Comments = Control_Type.L3Comments
        Signature_L1_ReasonCategory_Name = 65
        Signature_L2_ReasonCategory_Name = 66
        Signature_L3_ReasonCategory_Name = 67
        ''' <summary>
        ''' AutoProcessGraph is 380, the same number as Control_Type.TextLabel and
        ''' ControlType.TextLabel, so a stored 380 read through this enum is named AutoProcessGraph.
        ''' </summary>
        AutoProcessGraph = Control_Type.TextLabel
        Event_Name = Control_Type.EventName
        Event_Start_DateandTime = Control_Type.EventStartDateTime
        Event_End_DateandTime = Control_Type.EventEndDateTime
        Total_Event_Duration = Control_Type.EventDuration
        Lot_No = Control_Type.LotNo
        Lot_Id = Control_Type.LotId
        Phase_Start_DateandTime = 304
        Phase_End_DateandTime = 305
        Phase_Duration = 306
        ''' <summary>
        ''' 342 is also Control_Type.TagId and NodeType.aggregate, so one stored number carries
        ''' three names across the enums.
        ''' </summary>
        Report_Signature_Roles = Control_Type.TagId
        Report_Signature_Role_Name = 344
        Table_Row_S_No = Control_Type.RowSrNo
        Min_Value = Control_Type.MinValue
        Max_Value = Control_Type.MaxValue
        Avg_Value = Control_Type.AvgValue
        Sum_Value = Control_Type.SumValue
        ''' <summary>
        ''' Count_Value takes 371, the number of Control_Type.MKTValue, which differs from
        ''' ControlDataPosition.Count_Value (22).
        ''' </summary>
        Count_Value = Control_Type.MKTValue
        Last_24Hour_Min_Value = 368
        Last_24Hour_Max_Value = 369
    End Enum

    ''' <summary>
    ''' A third enum over the same number space: TextLabel repeats 380, and Line adds 381, which
    ''' neither of the other enums names.
    ''' </summary>
    Public Enum ControlType
        TextLabel = Control_Type.TextLabel
        Line = 381
    End Enum

    ' The first three are the items of AldeBex's data value list (its index is stored); 18-22 are the
    ' aggregate codes GetAggregateValue reads.
    Public Enum ControlDataPosition
        Current_Value = 0
        First_Value = 1
        Last_Value = 2
        ''' <summary>
        ''' 4 lies outside the list's first three positions described above, and 3 and 5-17 have no
        ''' member.
        ''' </summary>
        CurrentRow_Value = 4
        ''' <summary>
        ''' These share names with the ControlTypes summary members but not their numbers (18-22
        ''' here, 364-367 and 371 there), so a ControlDataPosition value cast to ControlTypes lands
        ''' on an unrelated member or on none.
        ''' </summary>
        Sum_Value = 18
        Min_Value = 19
        Max_Value = 20
        Avg_Value = 21
        Count_Value = 22
    End Enum

    ' The section loops run 3 To 5 (RH, DS, RF) for PDF and 0 To 5 for XLSX.
    Public Enum Report_Sections
        Page_Header = 0
        Page_Header_Left = 1
        Page_Header_Right = 2
        Report_Header = 3
        Details = 4
        Report_Footer = 5
        ''' <summary>
        ''' 6 is past the upper bound 5 of both section loops, so those loops never reach
        ''' Page_Footer.
        ''' </summary>
        Page_Footer = 6
    End Enum

    Public Enum NodeType
        ''' <summary>
        ''' These are the same numbers as the Control_Type event times and TagId, so a Control_Type
        ''' compared as Integer with a NodeType matches on 90, 91 and 342.
        ''' </summary>
        EventStartTime = Control_Type.EventStartDateTime
        EventStopTime = Control_Type.EventEndDateTime
        aggregate = Control_Type.TagId
    End Enum

    ' iText's border bits. The descriptions are the codes stored in the Reports_* columns
    ' (GetEnumDescription writes them; GetEnumCellBorder, GetEnumSummaryDisplay and
    ' GetEnumTableWidthType read them back).
    Public Enum Cell_Border
        ''' <summary>
        ''' These are bit values: BOX = 1 + 2 + 4 + 8 = 15. A mix such as TOP_BORDER Or
        ''' BOTTOM_BORDER = 3 has no member and so no Description.
        ''' </summary>
        <System.ComponentModel.Description("0")> NO_BORDER = 0
        <System.ComponentModel.Description("1")> TOP_BORDER = 1
        <System.ComponentModel.Description("2")> BOTTOM_BORDER = 2
        <System.ComponentModel.Description("4")> LEFT_BORDER = 4
        <System.ComponentModel.Description("8")> RIGHT_BORDER = 8
        <System.ComponentModel.Description("15")> BOX = 15
    End Enum

    Public Enum Summary_Display
        ''' <summary>
        ''' There are no explicit values, so Top = 0, Bottom = 1, Bottom_Summary = 2 and Top_Summary
        ''' = 3. The stored code is the Description letter, so inserting a member shifts these
        ''' integers but not the codes.
        ''' </summary>
        <System.ComponentModel.Description("T")> Top
        <System.ComponentModel.Description("B")> Bottom
        <System.ComponentModel.Description("BS")> Bottom_Summary
        <System.ComponentModel.Description("TS")> Top_Summary
    End Enum

    Public Enum Table_Width_Type
        ''' <summary>
        ''' Auto = 0 and User_Defined = 1 by declaration order; the stored codes are "A" and "D".
        ''' </summary>
        <System.ComponentModel.Description("A")> Auto
        <System.ComponentModel.Description("D")> User_Defined
    End Enum

End Module
