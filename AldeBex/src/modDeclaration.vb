''' <summary>
''' Holds settings and session state shared across the whole application as public module fields,
''' which any form can read or change. The executable and data folder paths are computed from the
''' startup folder when the module initializes. The toolbar RGB values default to white, and
''' FormSettings uses them as the form background.
''' </summary>
Module modDeclaration
    Public strProjectName As String = "Reporting_Tool_Config"
    Public strFormAccess As String
    Public strConfigDBName As String = "Config_DB.db"
    Public strDBPath As String = Application.StartupPath + "\Data\"
    Public strBatchDBName As String = "Batch.sqlite"
    Public strDBPassword As String = String.Empty
    ''Modulewise menu form width and height
    Public intPropsWidth As Integer = 350
    Public intPropsHeight As Integer = 500
    Public strSchedularFilePath As String = Application.StartupPath & "\Schedular.exe"
    Public strPasswordChange As String = "N"
    Public ProcessStep As Integer
    Public intToolBarR As Integer = 255
    Public intToolBarG As Integer = 255
    Public intToolBarB As Integer = 255
    Public strStartupPath As String
    Public strApplicationName As String
    Public intUserId As Integer
    Public intGroupId As Integer
    Public strUserName As String
    Public strLoginName As String
    Public strUserGroupID As String
End Module
