''' <summary>
''' The enumerations the 007 files name and nothing declares. Status columns of this database keep 0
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
''' Brand ids next to 008's constants intWinCC (1), intVelledex (2), intRockWell (3) and
''' intKahanControls (4).
''' </summary>
Public Enum enmBrandId
    app_gmp = 5
End Enum
