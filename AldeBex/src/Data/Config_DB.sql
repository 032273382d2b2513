-- Config_DB.db: schema and seed of the configuration database both programs open at start
-- (StartupPath\Data\Config_DB.db). Built by Config_DB.targets with sqlite3. Tables and columns
-- are named as the code reads and writes them, spelling included (Modifed, Marigns, Limt, Axsis,
-- DropDwon, LockUp, ValidateESiganture). The schema is at the end of the AboutUs upgrade chain.

PRAGMA foreign_keys = OFF;
BEGIN TRANSACTION;

-- Licence and application settings: one row, every UPDATE has no WHERE.
CREATE TABLE ApplicationSetup (
  CompanyName TEXT, ApplicationName TEXT, FilePath TEXT, DataCaching TEXT,
  ProductCode TEXT, TagCount TEXT, UnitSubUnitCount TEXT, ESignature TEXT, ClientInstallation TEXT,
  ActivationKey TEXT,
  BrandId INTEGER, BatchSource TEXT, DataSource TEXT, AlarmSource TEXT, AuditSource TEXT, MKT TEXT,
  App_DBVersion TEXT, App_Name TEXT,
  AuditLog TEXT, PrintLog TEXT, FullScreenApperance TEXT, AllowResize TEXT, AllowSave TEXT, AllowPrint TEXT,
  SortRecordBy TEXT, LogoSectionColor TEXT, ReportTypeColor TEXT, ControlSectionColor TEXT,
  CompanyFontDetails TEXT, ReportTypeFontDetails TEXT, ControlFontDetails TEXT,
  SourceAuthentication TEXT, SourceServer TEXT, SourceDataBase TEXT, SourceUserName TEXT, SourcePassword TEXT, SourcePort TEXT,
  ESignatureLevel INTEGER, EsignatureGroup1 TEXT, EsignatureGroup2 TEXT, EsignatureGroup3 TEXT,
  EsignatureGroupLabel1 TEXT, EsignatureGroupLabel2 TEXT, EsignatureGroupLabel3 TEXT,
  ValidateESiganture TEXT, LoginUserESign TEXT, ValidatePrint TEXT, Display_Draft_Watermark TEXT, ValidateGroupLocal TEXT,
  ESignatureComment1 TEXT, ESignatureComment2 TEXT, ESignatureComment3 TEXT,
  AutoSaveReport TEXT, LogIntervalFilter TEXT,
  ModifedDate TEXT, ModifedBy TEXT);

CREATE TABLE Brand (BrandId INTEGER PRIMARY KEY, BrandName TEXT);

CREATE TABLE ApplicationSetup_WebLicense (WebLicenseId INTEGER PRIMARY KEY AUTOINCREMENT UNIQUE, IPAddress TEXT, MachineName TEXT);

-- Menu and rights (modFunctions.ProjectAccess_ListData, MDIParent1.SetMouldeAccess).
CREATE TABLE Project_Module (ModuleCode TEXT PRIMARY KEY, ModuleName TEXT, ModuleSno INTEGER, ImageName TEXT, ModuleLock TEXT DEFAULT 'N');
CREATE TABLE Project_Menu (MenuCode TEXT, ModuleCode TEXT, MenuSno INTEGER, MenuName TEXT, MenuLock TEXT DEFAULT 'N',
  MenuCommand TEXT, MenuLevel INTEGER, ImageName TEXT, MenuType TEXT, MenuGroup TEXT);
CREATE TABLE Users_Group (UserGroupId INTEGER PRIMARY KEY AUTOINCREMENT, GroupName TEXT);
CREATE TABLE Users_Access (AccessId INTEGER PRIMARY KEY AUTOINCREMENT, MenuCode TEXT, UserGroupId INTEGER,
  MenuShowRight INTEGER DEFAULT 0, MenuAddRight INTEGER DEFAULT 0, MenuEditRight INTEGER DEFAULT 0,
  MenuDeleteRight INTEGER DEFAULT 0, MenuShowPrint INTEGER DEFAULT 0);
CREATE TABLE Users (UserId INTEGER PRIMARY KEY AUTOINCREMENT, UserName TEXT, LoginName TEXT, UserPassword TEXT,
  UserGroupId INTEGER, UserStatus INTEGER, EmailAddress TEXT, BlockStatus INTEGER, PasswordChangeFrequency INTEGER,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);

CREATE TABLE Log_Audit (LogAuditId INTEGER PRIMARY KEY AUTOINCREMENT, LogDate TEXT, UserId INTEGER, LoginName TEXT,
  UserName TEXT, Parameter TEXT, OldValue TEXT, NewValue TEXT, Comments TEXT);

-- Data sources, units, products, shifts, tags.
CREATE TABLE Source_Config (SourceId INTEGER PRIMARY KEY AUTOINCREMENT,
  SourceType TEXT, SourceAlias TEXT, SourceAuthentication TEXT, SourceServer TEXT, SourceDataBase TEXT,
  SourceDataBase_Suffix TEXT, SourceUserName TEXT, SourcePassword TEXT, SourcePort TEXT,
  TagTable TEXT, TableType TEXT, TagIdCol TEXT, TagPathCol TEXT, DataTable TEXT, StringDataTable TEXT, DigitalDataTable TEXT,
  DateTimeCol TEXT, TagValueCol TEXT, TagIdValueCol TEXT, CustomQuery TEXT, UnitFilterCol TEXT, ProductFilterCol TEXT,
  TimeOffset INTEGER DEFAULT 0, PollSimilarDB INTEGER DEFAULT 1, PollSchedule INTEGER,
  CSV_FileName TEXT, CSV_Separator TEXT, SourceFileAction TEXT,
  SplitDataLimit INTEGER DEFAULT 0, SplitDataDelay INTEGER DEFAULT 0,
  BadQuality INTEGER DEFAULT 0, BadQualityText TEXT, BadQualityValue TEXT, RawData TEXT DEFAULT 'N',
  LogInterval TEXT DEFAULT 'M', SourceFilter TEXT,
  StartTimeWhereOpenBracket1 TEXT, StartTimeWhereFieldType1 TEXT, StartTimeWhereField1 TEXT, StartTimeWhereCondition1 TEXT, StartTimeWhereFilter1 TEXT, StartTimeWhereCloseBracket1 TEXT,
  StartTimeWhereOpenBracket2 TEXT, StartTimeWhereFieldType2 TEXT, StartTimeWhereField2 TEXT, StartTimeWhereCondition2 TEXT, StartTimeWhereFilter2 TEXT, StartTimeWhereCloseBracket2 TEXT,
  StartTimeWhereOpenBracket3 TEXT, StartTimeWhereFieldType3 TEXT, StartTimeWhereField3 TEXT, StartTimeWhereCondition3 TEXT, StartTimeWhereFilter3 TEXT, StartTimeWhereCloseBracket3 TEXT,
  StartTimeWhereOpenBracket4 TEXT, StartTimeWhereFieldType4 TEXT, StartTimeWhereField4 TEXT, StartTimeWhereCondition4 TEXT, StartTimeWhereFilter4 TEXT, StartTimeWhereCloseBracket4 TEXT,
  StartTimeWhereOpenBracket5 TEXT, StartTimeWhereFieldType5 TEXT, StartTimeWhereField5 TEXT, StartTimeWhereCondition5 TEXT, StartTimeWhereFilter5 TEXT, StartTimeWhereCloseBracket5 TEXT,
  EndTimeWhereOpenBracket1 TEXT, EndTimeWhereFieldType1 TEXT, EndTimeWhereField1 TEXT, EndTimeWhereCondition1 TEXT, EndTimeWhereFilter1 TEXT, EndTimeWhereCloseBracket1 TEXT,
  EndTimeWhereOpenBracket2 TEXT, EndTimeWhereFieldType2 TEXT, EndTimeWhereField2 TEXT, EndTimeWhereCondition2 TEXT, EndTimeWhereFilter2 TEXT, EndTimeWhereCloseBracket2 TEXT,
  EndTimeWhereOpenBracket3 TEXT, EndTimeWhereFieldType3 TEXT, EndTimeWhereField3 TEXT, EndTimeWhereCondition3 TEXT, EndTimeWhereFilter3 TEXT, EndTimeWhereCloseBracket3 TEXT,
  EndTimeWhereOpenBracket4 TEXT, EndTimeWhereFieldType4 TEXT, EndTimeWhereField4 TEXT, EndTimeWhereCondition4 TEXT, EndTimeWhereFilter4 TEXT, EndTimeWhereCloseBracket4 TEXT,
  EndTimeWhereOpenBracket5 TEXT, EndTimeWhereFieldType5 TEXT, EndTimeWhereField5 TEXT, EndTimeWhereCondition5 TEXT, EndTimeWhereFilter5 TEXT, EndTimeWhereCloseBracket5 TEXT,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Source_Config_Files (SourceFileId INTEGER PRIMARY KEY AUTOINCREMENT, SourceId INTEGER, UnitId INTEGER,
  FilePath TEXT, FTP_URL TEXT, FTP_UserName TEXT, FTP_Password TEXT, LastDataLogDateTime TEXT);

CREATE TABLE Units (UnitId INTEGER PRIMARY KEY AUTOINCREMENT, UnitSrno INTEGER, UnitName TEXT, UnitCode TEXT, UnitDesc TEXT,
  GroupLevel INTEGER DEFAULT 0, UnitGroupId INTEGER, CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Products (ProductId INTEGER PRIMARY KEY AUTOINCREMENT, ProductName TEXT, ProductCode TEXT, UnitIds TEXT,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Shifts (ShiftId INTEGER PRIMARY KEY AUTOINCREMENT, ShiftName TEXT, FromTime TEXT, ToTime TEXT,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);

CREATE TABLE Tag_Configuration (TagConfigId INTEGER PRIMARY KEY AUTOINCREMENT, SourceId INTEGER, SourceType TEXT,
  TagGroup TEXT, TagName TEXT, TagPath TEXT, TagId TEXT, TagStatus INTEGER DEFAULT 0,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Tag_Grouping (GroupingId INTEGER UNIQUE, SourceId INTEGER, UnitId INTEGER, TagConfigIds TEXT,
  CreateDate TEXT DEFAULT CURRENT_TIMESTAMP, CreatedBy TEXT, ModifiedDate TEXT DEFAULT CURRENT_TIMESTAMP, ModifiedBy TEXT,
  PRIMARY KEY(GroupingId AUTOINCREMENT),
  FOREIGN KEY(UnitId) REFERENCES Units(UnitId) ON DELETE CASCADE,
  FOREIGN KEY(SourceId) REFERENCES Source_Config(SourceId) ON DELETE CASCADE);

-- Report definitions. The id is the first column of every Reports_* table (CopySection skips
-- column 0 of PRAGMA table_info); parent ids are named TableId, CellId, ControlId, ControlTagId.
CREATE TABLE Reports (ReportId INTEGER PRIMARY KEY AUTOINCREMENT, ReportName TEXT, ReportAlias TEXT, ReportCode TEXT,
  ReportType TEXT, ReportStatus INTEGER DEFAULT 0, ReportSrNo INTEGER, UnitId TEXT, ProductId TEXT, SourceID INTEGER,
  PaperOrientation TEXT DEFAULT 'P', PageMarigns TEXT, PageSize TEXT, GraphFilterOption TEXT, ReportOutput TEXT DEFAULT 'PDF',
  PHControlFlow TEXT DEFAULT 'V', PHLControlFlow TEXT DEFAULT 'V', PHRControlFlow TEXT DEFAULT 'V', RHControlFlow TEXT DEFAULT 'V',
  DSControlFlow TEXT DEFAULT 'V', RFControlFlow TEXT DEFAULT 'V', PFControlFlow TEXT DEFAULT 'V',
  ESignatureLevel INTEGER, ESignatureGroup1 TEXT, ESignatureGroup2 TEXT, ESignatureGroup3 TEXT,
  ESignatureGroupLabel1 TEXT, ESignatureGroupLabel2 TEXT, ESignatureGroupLabel3 TEXT, ValidateESignature TEXT,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Reports_Tables (TableId INTEGER PRIMARY KEY AUTOINCREMENT, ReportId INTEGER, TableNo INTEGER,
  TableType TEXT, ReportSection TEXT, TableSrNo INTEGER DEFAULT 0, TableRows INTEGER DEFAULT 0, TableCols INTEGER DEFAULT 0,
  SummaryTableRows INTEGER DEFAULT 0, TableTitle TEXT, TableBorder INTEGER DEFAULT 0, TablePadding TEXT DEFAULT '2', TableAlignment INTEGER DEFAULT 1,
  PageBreakAfter INTEGER DEFAULT 0, SpacingBefore INTEGER DEFAULT 5, SpacingAfter INTEGER DEFAULT 0,
  TitleBgColor TEXT, TitleBorder TEXT, TitleColor TEXT, TitleFonts TEXT, TtitleAlignment TEXT,
  SummarySectionDisplay TEXT, TableFlowBreak INTEGER DEFAULT 0, SplitColRowsCount INTEGER DEFAULT 25,
  PivotDateCols INTEGER DEFAULT 1, Table_Width_Type TEXT, StartSourceId INTEGER DEFAULT 0,
  CustomFunction TEXT, CustomFunction_Parameter TEXT, ChangeValue_ColumnNo INTEGER DEFAULT 0,
  WhereOpenBracket1 TEXT, WhereFieldType1 TEXT, WhereField1 TEXT, WhereCondition1 TEXT, WhereFilter1 TEXT, WhereCloseBracket1 TEXT,
  WhereOpenBracket2 TEXT, WhereFieldType2 TEXT, WhereField2 TEXT, WhereCondition2 TEXT, WhereFilter2 TEXT, WhereCloseBracket2 TEXT,
  WhereOpenBracket3 TEXT, WhereFieldType3 TEXT, WhereField3 TEXT, WhereCondition3 TEXT, WhereFilter3 TEXT, WhereCloseBracket3 TEXT,
  WhereOpenBracket4 TEXT, WhereFieldType4 TEXT, WhereField4 TEXT, WhereCondition4 TEXT, WhereFilter4 TEXT, WhereCloseBracket4 TEXT,
  WhereOpenBracket5 TEXT, WhereFieldType5 TEXT, WhereField5 TEXT, WhereCondition5 TEXT, WhereFilter5 TEXT, WhereCloseBracket5 TEXT,
  EventStartTimeWhereOpenBracket1 TEXT, EventStartTimeWhereFieldType1 TEXT, EventStartTimeWhereField1 TEXT, EventStartTimeWhereCondition1 TEXT, EventStartTimeWhereFilter1 TEXT, EventStartTimeWhereCloseBracket1 TEXT,
  EventStartTimeWhereOpenBracket2 TEXT, EventStartTimeWhereFieldType2 TEXT, EventStartTimeWhereField2 TEXT, EventStartTimeWhereCondition2 TEXT, EventStartTimeWhereFilter2 TEXT, EventStartTimeWhereCloseBracket2 TEXT,
  EventStartTimeWhereOpenBracket3 TEXT, EventStartTimeWhereFieldType3 TEXT, EventStartTimeWhereField3 TEXT, EventStartTimeWhereCondition3 TEXT, EventStartTimeWhereFilter3 TEXT, EventStartTimeWhereCloseBracket3 TEXT,
  EventStartTimeWhereOpenBracket4 TEXT, EventStartTimeWhereFieldType4 TEXT, EventStartTimeWhereField4 TEXT, EventStartTimeWhereCondition4 TEXT, EventStartTimeWhereFilter4 TEXT, EventStartTimeWhereCloseBracket4 TEXT,
  EventStartTimeWhereOpenBracket5 TEXT, EventStartTimeWhereFieldType5 TEXT, EventStartTimeWhereField5 TEXT, EventStartTimeWhereCondition5 TEXT, EventStartTimeWhereFilter5 TEXT, EventStartTimeWhereCloseBracket5 TEXT,
  EventEndTimeWhereOpenBracket1 TEXT, EventEndTimeWhereFieldType1 TEXT, EventEndTimeWhereField1 TEXT, EventEndTimeWhereCondition1 TEXT, EventEndTimeWhereFilter1 TEXT, EventEndTimeWhereCloseBracket1 TEXT,
  EventEndTimeWhereOpenBracket2 TEXT, EventEndTimeWhereFieldType2 TEXT, EventEndTimeWhereField2 TEXT, EventEndTimeWhereCondition2 TEXT, EventEndTimeWhereFilter2 TEXT, EventEndTimeWhereCloseBracket2 TEXT,
  EventEndTimeWhereOpenBracket3 TEXT, EventEndTimeWhereFieldType3 TEXT, EventEndTimeWhereField3 TEXT, EventEndTimeWhereCondition3 TEXT, EventEndTimeWhereFilter3 TEXT, EventEndTimeWhereCloseBracket3 TEXT,
  EventEndTimeWhereOpenBracket4 TEXT, EventEndTimeWhereFieldType4 TEXT, EventEndTimeWhereField4 TEXT, EventEndTimeWhereCondition4 TEXT, EventEndTimeWhereFilter4 TEXT, EventEndTimeWhereCloseBracket4 TEXT,
  EventEndTimeWhereOpenBracket5 TEXT, EventEndTimeWhereFieldType5 TEXT, EventEndTimeWhereField5 TEXT, EventEndTimeWhereCondition5 TEXT, EventEndTimeWhereFilter5 TEXT, EventEndTimeWhereCloseBracket5 TEXT,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Reports_Tables_Cells (CellId INTEGER PRIMARY KEY AUTOINCREMENT, TableId INTEGER, ReportId INTEGER,
  RowNo INTEGER, RowSpan INTEGER, ColumnNo INTEGER, ColSpan INTEGER, CellBgColor TEXT, CellBorder INTEGER,
  CellAlignment INTEGER, CellWidth REAL, CellHeight REAL, CellPadding TEXT, ControlAlignment INTEGER, CellRotation INTEGER,
  CellLeading NUMERIC DEFAULT 0, CellTextRise NUMERIC DEFAULT 5,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Reports_Tables_Cells_Controls (ControlId INTEGER PRIMARY KEY AUTOINCREMENT, CellId INTEGER, ReportId INTEGER,
  ControlType INTEGER);
CREATE TABLE Reports_Tables_Cells_Controls_Tags (ControlTagId INTEGER PRIMARY KEY AUTOINCREMENT, ControlId INTEGER,
  ReportId INTEGER, UnitId INTEGER, ProductId INTEGER DEFAULT 0, TagConfigId INTEGER, TagType TEXT,
  ControlText TEXT, ControlColor TEXT, ControlFonts TEXT, ControlFormat TEXT, ControlVisibility INTEGER DEFAULT 1,
  ControlDataPosition TEXT DEFAULT '0', DataPosition_Condition TEXT,
  ReplaceTextCondition TEXT, ReplaceFontCondition TEXT, ReplaceColorCondition TEXT,
  TagValueSeparator TEXT, TagValuePosition TEXT,
  GraphType TEXT, GraphTitle TEXT, Display_Legends TEXT, LegendFont TEXT, Legend_Display_Position TEXT,
  LegendTextColor TEXT, Legend_Alignment TEXT, Ledgend_Border_Color TEXT, Legend_Border_Width TEXT,
  Axis_X_Title TEXT, Axis_X_Label_Angle TEXT, Axis_X_MajorGrid_Interval TEXT,
  Axis_X_MinorGrid_Interval TEXT, Axis_X_Label_Font TEXT, Axis_X_Title_Font TEXT,
  Axis_Y_P_Title TEXT, Axis_Y_P_Limit_Display TEXT, Axis_Y_P_Upper_Limt REAL, Axis_Y_P_Lower_Limt REAL,
  Axis_Y_P_Label_Font TEXT, Axis_Y_P_Title_Font TEXT,
  Axis_Y_S_Title TEXT, Axis_Y_S_Limit_Display TEXT, Axis_Y_S_Upper_Limt REAL, Axis_Y_S_Lower_Limt REAL,
  Axis_Y_S_Label_Font TEXT, Axis_Y_S_Title_Font TEXT,
  Upper_Safety_Limit REAL, Upper_Safety_Limit_Title TEXT, Lower_Safety_Limit REAL, Lower_Safety_Limit_Title TEXT,
  CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP,
  Axis_Y_P2_Title TEXT DEFAULT '', Axis_Y_P3_Title TEXT DEFAULT '', Axis_Y_P4_Title TEXT DEFAULT '', Axis_Y_P5_Title TEXT DEFAULT '',
  Axis_Y_P2_Upper_Limt REAL DEFAULT 0, Axis_Y_P2_Lower_Limt REAL DEFAULT 0, Axis_Y_P3_Upper_Limt REAL DEFAULT 0,
  Axis_Y_P3_Lower_Limt REAL DEFAULT 0, Axis_Y_P4_Upper_Limt REAL DEFAULT 0, Axis_Y_P4_Lower_Limt REAL DEFAULT 0,
  Axis_Y_P5_Upper_Limt REAL DEFAULT 0, Axis_Y_P5_Lower_Limt REAL DEFAULT 0,
  Axis_Y_S2_Title TEXT DEFAULT '', Axis_Y_S3_Title TEXT DEFAULT '', Axis_Y_S4_Title TEXT DEFAULT '', Axis_Y_S5_Title TEXT DEFAULT '',
  Axis_Y_S2_Upper_Limt REAL DEFAULT 0, Axis_Y_S2_Lower_Limt REAL DEFAULT 0, Axis_Y_S3_Upper_Limt REAL DEFAULT 0,
  Axis_Y_S3_Lower_Limt REAL DEFAULT 0, Axis_Y_S4_Upper_Limt REAL DEFAULT 0, Axis_Y_S4_Lower_Limt REAL DEFAULT 0,
  Axis_Y_S5_Upper_Limt REAL DEFAULT 0, Axis_Y_S5_Lower_Limt REAL DEFAULT 0);
CREATE TABLE Reports_Tables_Cells_Controls_Tags_Graph (GraphTagId INTEGER PRIMARY KEY AUTOINCREMENT, ControlTagId INTEGER,
  ControlId INTEGER, ReportId INTEGER, TagConfigId INTEGER, Series_Title TEXT, Series_Color TEXT, Series_Axsis TEXT);
-- Older report parts, still deleted with their report (Search_Form).
CREATE TABLE Reports_Query (QueryId INTEGER PRIMARY KEY AUTOINCREMENT, ReportId INTEGER);
CREATE TABLE Reports_Tags (ReportTagId INTEGER PRIMARY KEY AUTOINCREMENT, ReportId INTEGER);
CREATE TABLE Reports_Graph (GraphId INTEGER PRIMARY KEY AUTOINCREMENT, ReportId INTEGER);
-- Column names of the log database's E_Signature_Log, read by Formula_Form; rows deleted per report.
CREATE TABLE Reports_E_Signature_Log (ESignatureLogId INTEGER PRIMARY KEY AUTOINCREMENT, ReportId INTEGER,
  LogDateTime_L1 TEXT, UserId_L1 TEXT, UserName_L1 TEXT, LoginName_L1 TEXT, Comments_L1 TEXT,
  LogDateTime_L2 TEXT, UserId_L2 TEXT, UserName_L2 TEXT, LoginName_L2 TEXT, Comments_L2 TEXT,
  LogDateTime_L3 TEXT, UserId_L3 TEXT, UserName_L3 TEXT, LoginName_L3 TEXT, Comments_L3 TEXT);

-- Report types and the runtime selection screen (003 Report_Builder, 007 Report_Screen_Setup).
CREATE TABLE Reports_Modules (ReportType TEXT PRIMARY KEY, ModuleName TEXT);
CREATE TABLE Reports_Screen_Lookup (ReportScreenLockUpId INTEGER PRIMARY KEY, ControlCode TEXT, SrNo INTEGER,
  ControlType TEXT, ControlLabel TEXT, ReportType TEXT DEFAULT '', ReserveControl TEXT DEFAULT 'N', DropDownValue TEXT,
  ControlVisible TEXT DEFAULT 'Y');
CREATE TABLE Reports_Screen (ScreenId INTEGER PRIMARY KEY AUTOINCREMENT, ReportType TEXT, ReportScreenLockUpId INTEGER,
  ControlText TEXT, ControlTypeText TEXT, ControlVisibleText TEXT, ControlDropDwonValue TEXT DEFAULT '',
  ControlValidation TEXT DEFAULT 'N', ControlVisible TEXT DEFAULT 'Y');

-- Schedules.
CREATE TABLE Reports_Schedule (ScheduleId INTEGER PRIMARY KEY AUTOINCREMENT, ScheduleName TEXT UNIQUE,
  ScheduleStatus INTEGER DEFAULT 0, ReportType TEXT, ReportIds TEXT, ScheduleType TEXT, ScheduleDateTime TEXT,
  DataDays INTEGER, FolderPath TEXT, ScheduleDays TEXT, ScheduleMonths TEXT, ScheduleDates TEXT,
  EmailOption TEXT, EmailAddress TEXT, EmailSubject TEXT, EmailContent TEXT, LastScheduleExecDate TEXT,
  CustomFunction TEXT DEFAULT '', CustomFunction_Parameter TEXT DEFAULT '',
  CreateDate TEXT DEFAULT CURRENT_TIMESTAMP, CreatedBy TEXT, ModifedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE Reports_Schedule_Details (ScheduleDetailId INTEGER PRIMARY KEY AUTOINCREMENT, ScheduleId INTEGER,
  ReportId INTEGER, UnitId TEXT, Sub_UnitId TEXT, ProductId TEXT, TagConfigIds TEXT, LogIntervalType TEXT,
  LogInterval TEXT, FromDateTime TEXT, ToDateTime TEXT, GraphFilterOption TEXT,
  AddOn1 TEXT, AddOn2 TEXT, AddOn3 TEXT, AddOn4 TEXT, AddOn5 TEXT, AddOn6 TEXT, AddOn7 TEXT);

-- E-signature comments, report plugins, e-mail settings.
CREATE TABLE Esignature_Comment (CommentId INTEGER UNIQUE, Comment TEXT, Esignature_Group TEXT,
  CreateDate TEXT DEFAULT CURRENT_TIMESTAMP, CreatedBy TEXT, ModifedDate TEXT DEFAULT CURRENT_TIMESTAMP,
  ModifedBy TEXT, PRIMARY KEY(CommentId AUTOINCREMENT));
CREATE TABLE ReportPlugin (PluginId INTEGER, OEMName TEXT, ClientCode TEXT, Command TEXT, CreatedBy TEXT,
  CreatedDate TEXT, ModifiedBy TEXT, ModifiedDate TEXT, PRIMARY KEY(PluginId AUTOINCREMENT));
CREATE TABLE SMTP_Config (SMTPEmail TEXT, SMTPAddress TEXT, SMTPUserName TEXT, SMTPPassword TEXT, SMTPPort INTEGER,
  SMTPSignature TEXT, SMTPAuthentication INTEGER DEFAULT 0, SMTPSSL INTEGER DEFAULT 0, ModifedDate TEXT, ModifedBy TEXT);

---------------------------------------------------------------------------------------------------
-- Seed.
---------------------------------------------------------------------------------------------------

-- Encrypted with ZalnoLix's clsCryptography.Encrypt as it stands: ProductCode = Encrypt('ZEL-507-100')
-- (module bits 111111011: Batch, Data Log, MKT, Alarm, Audit, Shift on, E-Signature off, Backup
-- and Scheduler on; 100 tags), TagCount = Encrypt('100'), ESignature = Encrypt('N'),
-- UnitSubUnitCount and ClientInstallation = Encrypt('NA'). ActivationKey is empty, so the copy
-- stays unlicensed ("NL"). FilePath, the reports folder Report_Viewer's SAVE files into and
-- AutoReportViewer shows, is Reports in the working folder (bin\Reports started from bin, made by the
-- build); written ".\Reports" because Mono's MONO_IOMAP=all maps the "\" the code joins only after a
-- rooted or "." start (a bare "Reports\Data_Log" becomes one folder of that name).
INSERT INTO ApplicationSetup VALUES (
  'Company', 'Reporting', '.\Reports', 'N',
  'uMWtrQ1wBNHr1/QApFBY5g==', 'v5fQxOUmQKk=', 'CD5HGIdWTmU=', 'lS67N0UemX4=', 'CD5HGIdWTmU=',
  '',
  1, '', '', '', '', '',
  '2.1.0.3', 'iRS Reporting Solutions',
  'N', 'N', 'N', 'Y', 'Y', 'Y',
  'A', 'White', 'SteelBlue', 'White',
  'Microsoft Sans Serif, 15.75pt, style=Bold|Black|White', 'Microsoft Sans Serif, 9.75pt, style=Bold|White|SteelBlue', 'Microsoft Sans Serif, 9.75pt|Black|White',
  'W', '', '', '', '', '',
  0, '', '', '', '', '', '',
  'N', 'N', 'N', 'N', 'N',
  '0', '0', '0',
  'N', 'N',
  '2026/01/01 00:00:00', 'admin');

INSERT INTO Brand VALUES (1, 'WinCC');

INSERT INTO Users_Group VALUES (1, 'Administrator');
-- Login admin / admin: UserPassword = Encrypt('admin'), compared by CheckLoginPassword; status 0 = active
-- (enmUserStatus), as the other status columns of this database.
INSERT INTO Users (UserId, UserName, LoginName, UserPassword, UserGroupId, UserStatus, EmailAddress, BlockStatus,
  PasswordChangeFrequency, CreatedBy, ModifedBy) VALUES (1, 'Administrator', 'admin', 'gnD5zUGCxQ8=', 1, 0, '', 0, 99, 'admin', 'admin');

-- One menu entry for every MenuCommand that MDIParent1.SelectedChildMenu_OnClick dispatches.
INSERT INTO Project_Module VALUES
  ('100000', 'Administration', 1, 'Administration.png', 'N'),
  ('200000', 'Configuration', 2, 'Configuration.png', 'N'),
  ('300000', 'Reports', 3, 'Reports.png', 'N'),
  ('400000', 'Schedule', 4, 'Schedule.png', 'N'),
  ('500000', 'Utilities', 5, 'Utilities.png', 'N');
INSERT INTO Project_Menu (MenuCode, ModuleCode, MenuSno, MenuName, MenuLock, MenuCommand, MenuLevel, ImageName, MenuType, MenuGroup) VALUES
  ('100001', '100000', 1, 'User Configuration', 'N', 'UserConfig', 1, 'UserConfig.png', 'VE', NULL),
  ('100002', '100000', 2, 'Application Setup', 'N', 'Application_Setup', 1, 'Application_Setup.png', 'VE', NULL),
  ('100003', '100000', 3, 'E-Signature Configuration', 'N', 'ESignature_Config', 1, 'ESignature_Config.png', 'VE', NULL),
  ('100004', '100000', 4, 'Esignature Comment', 'N', 'Esignature_Comment', 1, '', 'VE', NULL),
  ('100005', '100000', 5, 'SMTP Configuration', 'N', 'SMTP_Config', 1, 'SMTP_Config.png', 'VE', NULL),
  ('100006', '100000', 6, 'Manage User', 'N', 'Manage_User', 1, 'Manage_User.png', 'VE', NULL),
  ('100007', '100000', 7, 'System Diagnosis', 'N', 'System_Diagnosis', 1, 'System_Diagnosis.png', 'VE', NULL),
  ('200001', '200000', 1, 'SQL Configuration', 'N', 'SQL_Config', 1, 'SQL_Config.png', 'V', NULL),
  ('200002', '200000', 2, 'CSV Configuration', 'N', 'CSV_Config', 1, 'CSV_Config.png', 'V', NULL),
  ('200003', '200000', 3, 'OPC Configuration', 'N', 'OPC_Config', 1, 'OPC_Config.png', 'V', NULL),
  ('200004', '200000', 4, 'Units', 'N', 'Units', 1, 'Units.png', 'V', NULL),
  ('200005', '200000', 5, 'Sub Units', 'N', 'Units_Sub', 1, 'Units_Sub.png', 'V', NULL),
  ('200006', '200000', 6, 'Products', 'N', 'Products', 1, 'Products.png', 'V', NULL),
  ('200007', '200000', 7, 'Shift Master', 'N', 'Shift_Master', 1, 'Shift_Master.png', 'V', NULL),
  ('200008', '200000', 8, 'Tag Configuration', 'N', 'Tag_Config', 1, 'Tag_Config.png', 'V', NULL),
  ('200009', '200000', 9, 'Tag Import', 'N', 'Tag_Import', 1, 'Tag_Import.png', 'V', NULL),
  ('200010', '200000', 10, 'Tag Manage', 'N', 'Tag_Config_Manage', 1, 'Tag_Config_Manage.png', 'V', NULL),
  ('200011', '200000', 11, 'Other Configuration', 'N', 'Other_Config', 1, 'Other_Config.png', 'V', NULL),
  ('200012', '200000', 12, 'Tag Grouping', 'N', 'Tag_Grouping', 1, 'Category.png', 'V', NULL),
  ('300001', '300000', 1, 'Report Configuration', 'N', 'ReportConfig', 1, 'ReportConfig.png', 'V', NULL),
  ('300002', '300000', 2, 'Report Module Setup', 'N', 'Report_Module_Setup', 1, 'Report_Module_Setup.png', 'VE', NULL),
  ('300003', '300000', 3, 'Report Screen Setup', 'N', 'Report_Screen_Setup', 1, 'Report_Screen_Setup.png', 'V', NULL),
  ('400001', '400000', 1, 'Schedule Configuration', 'N', 'Schedule_Config', 1, 'Schedule_Config.png', 'V', NULL),
  ('500001', '500000', 1, 'SQL Monitoring', 'N', 'SQL_Monitoring', 1, 'SQL_Monitoring.png', 'ALL', NULL),
  ('500003', '500000', 2, 'Report Plugins', 'N', 'Report_Plugins', 1, 'ReportPlugins.png', 'ALL', NULL);
-- All rights on every menu for the Administrator group.
INSERT INTO Users_Access (MenuCode, UserGroupId, MenuShowRight, MenuAddRight, MenuEditRight, MenuDeleteRight, MenuShowPrint)
  SELECT MenuCode, 1, 1, 1, 1, 1, 1 FROM Project_Menu ORDER BY MenuCode;

INSERT INTO Reports_Modules VALUES ('AL', 'Alarm'), ('AU', 'Audit'), ('BH', 'Batch'), ('DL', 'Data Log'), ('MKT', 'MKT'), ('SH', 'Shift');

-- One row per field of the runtime report screen (Report_Builder panels pnl<ControlCode>).
-- ReportType '' applies to every report type. 46 and 52 are the rows the upgrade chain adds.
INSERT INTO Reports_Screen_Lookup (ReportScreenLockUpId, ControlCode, SrNo, ControlType, ControlLabel, ReportType, ReserveControl, DropDownValue, ControlVisible) VALUES
  (1, 'FD', 1, 'DT', 'From Date', '', 'Y', NULL, 'Y'),
  (2, 'TD', 2, 'DT', 'To Date', '', 'Y', NULL, 'Y'),
  (3, 'U', 3, 'TD', 'Unit', '', 'N', NULL, 'Y'),
  (4, 'SU', 4, 'TD', 'Sub Unit', '', 'N', NULL, 'N'),
  (5, 'PR', 5, 'TD', 'Product', '', 'N', NULL, 'N'),
  (6, 'RN', 6, 'TD', 'Report Name', '', 'Y', NULL, 'Y'),
  (7, 'BHN', 7, 'TT', 'Batch No', 'BH', 'N', NULL, 'Y'),
  (8, 'ST', 8, 'DT', 'Start Time', 'BH,SH', 'N', NULL, 'Y'),
  (9, 'ET', 9, 'DT', 'End Time', 'BH,SH', 'N', NULL, 'Y'),
  (10, 'SH', 10, 'TD', 'Shift', 'SH', 'N', NULL, 'Y'),
  (11, 'TAGS', 11, 'TD', 'Tags', 'DL', 'N', NULL, 'N'),
  (12, 'TBLT', 12, 'TD', 'Batch Events', 'BH', 'N', NULL, 'N'),
  (13, 'BS', 13, 'TT', 'Batch Size', 'BH', 'N', NULL, 'N'),
  (14, 'LI', 14, 'TD', 'Log Interval', 'DL', 'N', NULL, 'N'),
  (15, 'AF1', 15, 'TT', 'Add On 1', '', 'N', NULL, 'N'),
  (16, 'AF2', 16, 'TT', 'Add On 2', '', 'N', NULL, 'N'),
  (17, 'AF3', 17, 'TT', 'Add On 3', '', 'N', NULL, 'N'),
  (18, 'AF4', 18, 'TT', 'Add On 4', '', 'N', NULL, 'N'),
  (19, 'AF5', 19, 'TT', 'Add On 5', '', 'N', NULL, 'N'),
  (46, 'LN', 6, 'TD', 'Lot No', '', 'N', NULL, 'N'),
  (52, 'ST', 2, 'BT', 'Manual Batch Time', '', 'N', NULL, 'N');
INSERT INTO Reports_Screen (ReportType, ReportScreenLockUpId, ControlText, ControlTypeText, ControlVisibleText, ControlDropDwonValue, ControlValidation)
  VALUES ('BH', 52, 'Start Time', 'BT', 'N', '', 'N');

-- The tag screens (Tag_Config, Tag_Config_Manage, Tag_Grouping) select the first source at load.
-- An OPC HDA source, served here by the stand-in that reads the process-data file.
INSERT INTO Source_Config (SourceId, SourceType, SourceAlias, SourceServer, SourcePort, SourceUserName, SourcePassword,
  SplitDataLimit, SplitDataDelay, BadQuality, BadQualityText, BadQualityValue, SourceFilter, CreatedBy, ModifedBy)
  VALUES (1, 'OPC HDA', 'Process Data', 'opchda://localhost/ProcessData', '', '', '', 0, 0, 0, '', '', '', 'admin', 'admin');

-- The SMTP screen only updates this row; a local server serves tries.
INSERT INTO SMTP_Config VALUES ('reports@localhost', 'localhost', '', '', 25, '', 0, 0, '2026/01/01 00:00:00', 'admin');

COMMIT;
