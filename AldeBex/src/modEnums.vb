''' <summary>
''' The enumerations the AldeBex files name and nothing declares. Status columns of this database keep 0
''' for active (ReportStatus, ScheduleStatus, TagStatus), so Users.UserStatus does the same.
''' </summary>
Partial Module modDeclaration
    Public Enum enmApplicationType
        Development_Tool = 0
        Run_Time_Tool = 1
        Web_Report_Applicaiton = 2
    End Enum
End Module

Public Enum enmUserStatus
    Active = 0
    Inactive = 1
End Enum

''' <summary>
''' Brand ids next to ZalnoLix's constants intWinCC (1), intVelledex (2), intRockWell (3) and
''' intKahanControls (4).
''' </summary>
Public Enum enmBrandId
    app_gmp = 5
End Enum

''' <summary>
''' The choices TableCellControlProperties offers in its property grid for the Reports_Tables and
''' Reports_Tables_Cells columns the engine reads: PageBreakAfter 1 starts a new page after the table,
''' TableFlowBreak numbers the rows of horizontally flowing tables (0 none), ControlAlignment 0 stacks
''' a cell's controls and any other value sets them side by side.
''' </summary>
Public Enum Page_Break
    <System.ComponentModel.Description("0")> No = 0
    <System.ComponentModel.Description("1")> Yes = 1
End Enum

Public Enum Table_Border
    <System.ComponentModel.Description("0")> No = 0
    <System.ComponentModel.Description("1")> Yes = 1
End Enum

Public Enum Table_Flow_Break
    No_Break = 0
    Break_1 = 1
    Break_2 = 2
    Break_3 = 3
    Break_4 = 4
    Break_5 = 5
End Enum

Public Enum Control_Aligment
    Vertical = 0
    Horizontal = 1
End Enum
