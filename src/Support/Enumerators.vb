' Declares the shared enumerations of the Support namespace. Members without an explicit value
' take 0, or one more than the member before, so inserting or reordering such members shifts every
' later value. Several enums carry display text in DescriptionAttribute from
' System.ComponentModel. The Flags enums give each member its own bit so values can be combined.
' EventLog.RecordEvent checks EventLogSeverity, EventLogType and EventLogComponent with
' Enum.IsDefined and ties the two audit severities to the Security type.
Imports System.ComponentModel

Namespace Support
Public Enum AccountPaymentReceiptType
    Standard = 1
    POS = 2
End Enum

''' <summary>
''' Short and Long are Visual Basic type keywords, so they need brackets to serve as member names.
''' </summary>
Public Enum AgeTypeDisplay
    [Short] = 0
    [Long] = 1
End Enum

Public Enum AppointmentType
	None = 0
	Important = 1
	Business = 2
	Personal = 3
	Vacation = 4
	MustAttend = 5
	TravelRequired = 6
	NeedsPrep = 7
	Birthday = 8
	Anniversary = 9
	PhoneCall = 10
End Enum

''' <summary>
''' NoError is 0, so an AttendStatus variable that was never assigned reads as no error.
''' </summary>
Public Enum AttendStatus
    NoError = 0
    RoundingResultZero = 1
    RoundingResultIllogical = 2
    NoOutTime = 3
End Enum

Public Enum CalendarFormType
    Child = 1
    Employee = 2
    Activity = 3
    ChildActivity = 4
End Enum

Public Enum ChargeCreditExposureType
	SchoolLevelExposure = 1
	RegionLevelExposure = 2
End Enum

''' <summary>
''' The same names carry different numbers here and in ChargeCreditFilterForFunding (TuitionCharge
''' is 6 here and 1 there). Converting between the two must go by name, not by casting the integer.
''' </summary>
Public Enum ChargeCreditFilter
	ALLExposed = 1
	AllExceptSpecials = 2
	AllCredits = 3
	TuitionCharge_OtherCharge = 4
	TuitionCharge_OtherCharge_BalanceForward = 5
	TuitionCharge = 6
	OtherCharge = 7
	SpecialCharge = 8
	Credit = 9
	SpecialCredit = 10
	Payment = 11
	TuitionChargeOtherChargeCredits = 12
	AllExceptPayment = 13
End Enum

Public Enum ChargeCreditFilterForFunding
	TuitionCharge = 1
	OtherCharge = 2
	SpecialCharge = 3
	Credit = 4
	SpecialCredit = 5
End Enum

''' <summary>
''' CheckIn is 0, so an unassigned value reads as CheckIn rather than Neither.
''' </summary>
Public Enum CheckInOut
	CheckIn = 0
	CheckOut = 1
	Neither = 2
End Enum

Public Enum CheckPrintingContext
    PR_Payroll = 0
    EL_Payable = 1
    EL_PayableCombined = 2
End Enum

Public Enum CheckPrintingLabelType
	CheckDate = 0
	CheckNumber = 1
	CheckAmountNumber = 2
	CheckAmountText = 3
	CheckPayPeriod = 4
	CheckMemo = 5
	EmployeeName = 6
	EmployeeAddress = 7
	EmployeeFullAddress = 8
	EmployeeSSN = 9
	EmployeeIdentifier = 10
	VendorName = 11
	VendorAddress = 12
	VendorFullAddress = 13
	VendorAccountNumber = 14
End Enum

Public Enum CheckPrintingStyle
	Stub_CHECK_Stub = 0
	CHECK_Stub_Stub = 1
End Enum

Public Enum ChildTeacherRatio
	UnderStaffed = 0
	OverStaffed = 1
	JustRight = 2
End Enum

Public Enum CollectionLevel
	Master = 0
	Detail = 1
End Enum

Public Enum ConfigurationScope
    CompanyWide = 1
    Local = 2
End Enum

Public Enum CrystalExportType
	CRRichText = 2
	CRWordForWindows = 3
	CRExcel = 4
	CRPortableDocFormat = 5
	CRExcelRecord = 8
	CRCharacterSeparatedValues = 10
	CRTabSeparatedText = 11
End Enum

Public Enum DataDepth
	Everything = 0
	Scheduling = 1
	Attendance = 2
End Enum

''' <summary>
''' Values are grouped by tens for each period kind: 1-3 for days, 11-13 for weeks, 21-23 for
''' months, 31-33 for years, and 41-43 and 51-54 for quarters. Pay periods use 61-63. The month
''' members run 101-112, so January minus 100 gives 1 and December minus 100 gives 12.
''' </summary>
Public Enum DatePickerButton
	None = 0
	Last_Business_Day = 1
	This_Day = 2
	Next_Business_Day = 3
	Last_Week = 11
	This_Week = 12
	Next_Week = 13
	Last_Month = 21
	This_Month = 22
	Next_Month = 23
	Last_Year = 31
	This_Year = 32
	Next_Year = 33
	Last_Quarter = 41
	This_Quarter = 42
	Next_Quarter = 43
	First_Quarter = 51
	Second_Quarter = 52
	Third_Quarter = 53
	Fourth_Quarter = 54
	Last_Pay_Period = 61
	This_Pay_Period = 62
	Next_Pay_Period = 63
	January = 101
	February = 102
	March = 103
	April = 104
	May = 105
	June = 106
	July = 107
	August = 108
	September = 109
	October = 110
	November = 111
	December = 112
	GlDatesByName = 136
End Enum

Public Enum DatePickerModuleContext
	Family_Data = 0
	Employee_Data = 1
	Expenses_And_Ledger = 2
End Enum

''' <summary>
''' Every member is numbered explicitly, with gaps: 102, 104 and 113 are unused, and 156 and 157
''' stand apart. A new style needs a number not already taken.
''' </summary>
Public Enum DatePickerStyle
	NotUsed = 0
	'Available contexts: ALL					(Config & FDSignature)
	BetweenWWeekMonthYear = 100
	'Available contexts: (+) FDStatement 		(Config & FDSignature)
	QuarterWAllMonths = 101
	'Available contexts: FDStatementCenter 		(Config & FDSignature)
	QuartersWThisLast = 103
	'Available contexts: FDStatementCenter		(Config)
	BetweenWWeekMonth = 105
	'Available contexts: FDOptionalFees			(Config)
	SingleDate = 106
	'Available contexts: EDMealTrackingChild	(Config)
	DayOfWeek = 107
	'Available contexts: (+) FDStatementChild 	(Config & FDSignature)
	MonthAndYear = 108
	'Available contexts: FDStatementCenter		(Config)
	WeekOf = 109
	'Available contexts: FDScholarship			(Config)
	DateWLogic = 110
	'Available contexts: FDAdjustmentCodes
	PayPeriods = 111
	'Available contexts: FDUserDefined
	AsOfDate = 112
	'Available contexts: (none atm)
	BetweenWWeekMonthYearED = 114
	'Available contexts: EDTimeCardEmployee
	BetweenWWeekMonthED = 115
	'Available contexts: EDReleasedStatement
	WeekOfED = 116
	'Available contexts: EDProgressReport3Month
	AsOfDateED = 117
	'Available contexts: EDEmployeeImmunization, EDTimeCardEmployee
	QuartersWThisLastPayPeriodED = 118
	'Available contexts: EDAsOfPayPeriod
	BetweenWWeekMonthYearEL = 119
	'available contexts: EL - A/P
	BetweenWWeekMonthEL = 120
	'available contexts: EL - CheckSummary
	WeekOfEL = 121
	'available contexts: EL - Generic
	GeneralLedgerDates = 156
	'Available contexts: ELMonthlyTurnOver (56)
	GeneralLedgerDatesLocked = 157
	'Available contexts: ELMonthlyTurnOverLocked (57)
End Enum

Public Enum DateWithLogicOptions
	Unknown = 0
	Before = 1
	After = 2
	Between = 3
End Enum

Public Enum DropDownButtonReportContext
	AccountStatements = 1
	ImmunizationsChild = 2
	ImmunizationsEmployee = 3
	TimeCardChild = 4
	TimeCardEmployee = 5
	AccountInformation = 6
	ChildInformation = 7
	EmployeeInformation = 8
	BudgetSummary = 9
	AgencyStatements = 10
	BatchAssignActivities = 11
	ActivitySummary = 12
End Enum

' ZalneVel Event Logging
Public Enum EventLogComponent
	<Description("Licensing")> Licensing
	<Description("Family Data")> FamilyData
	<Description("Family Accounting")> FamilyAccounting
	<Description("Agency Accounting")> AgencyAccounting
	<Description("Attendance Tracker")> AttendanceTracker
	<Description("Meal Tracker")> MealTracker
	<Description("Employee Data")> EmployeeData
	<Description("Payroll")> Payroll
	<Description("Accounts Payable")> AccountsPayable
	<Description("General Ledger")> GeneralLedger
	<Description("Tuition Express")> TuitionExpress
	<Description("Backup/Restore")> BackupRestore
	<Description("System Configuration")> SystemConfiguration
	<Description("Data Import")> DataImport
	<Description("Data Export")> DataExport
	<Description("Repair")> Repair
	<Description("Kinder Connect")> KinderConnect
	<Description("Minute Menu")> MinuteMenu
	<Description("Security Questions")> SecurityQuestions
	<Description("Merge Configuration")> MergeConfiguration
	<Description("Merge Persons")> MergePersons
	<Description("Merge Zalnevel Users")> MergeZalnevelUser
	<Description("Copy Account To Another School")> CopyAccount
End Enum

Public Enum EventLogSeverity
	''' <summary>
	''' These take 0 to 4 in listed order. Error is a Visual Basic keyword, hence the brackets.
	''' RecordEvent accepts SecuritySuccess and SecurityFailure only with EventLogType.Security, and
	''' the other three only with the other types.
	''' </summary>
	<Description("Information")> Information
	<Description("Warning")> Warning
	<Description("Error")> [Error]
	<Description("Success Audit")> SecuritySuccess
	<Description("Failure Audit")> SecurityFailure
End Enum

Public Enum EventLogType
	Application = 0
	Security = 1
	Maintenance = 2
End Enum

Public Enum FilterAccountVisibility
	''' <summary>
	''' Nine implicit values, 0 to 8, in three runs of All, Visible and Hidden for accounts,
	''' employees and vendors. Each run therefore starts at a multiple of 3.
	''' </summary>
	All_Accounts
	Visible_Accounts
    Hidden_Accounts
	All_Employees
	Visible_Employees
	Hidden_Employees
	All_Vendors
	Visible_Vendors
	Hidden_Vendors
End Enum

Public Enum FilterCategory
	'following should be hidden
	Header

	'basic categories
	AccountBalance      ' = 1
	AccountTracking     ' = 2
	AccountUDF          ' = 3
	ChildEnrollment     ' = 4
	ChildPrimaryClassroom   ' = 5
	ChildTracking       ' = 6
	ChildUDF            ' = 7
	'account ledger comment filters
    AccountLedgerComment
	'employee filters
	EmployeeEmployment
	''' <summary>
	''' Counting on from AccountLedgerComment at 8 and EmployeeEmployment at 9, this member is 10,
	''' and VendorUDF ends the list at 14.
	''' </summary>
	EmployeeWorkArea
	EmployeeTracking
    EmployeeUDF
    'vendor filters 
    VendorTracking
    VendorUDF
End Enum

Public Enum FilterItemType
	''' <summary>
	''' Brackets let keyword names such as Integer, Decimal, Boolean and Date serve as member names;
	''' the values run 1 to 5.
	''' </summary>
	[integer] = 1
	[decimal] = 2
	[text] = 3
	[boolean] = 4
	[date] = 5
End Enum

Public Enum FilterSQLOperator
	'Special cases
    [False]
    [True]
	'Used for numeric and textual data
	[Equal]
	[Not_Equal]
	'Used strictly for numeric values
	[Greater_Than]
	Greater_Than_Or_Equal_To
	[Less_Than]
	Less_Than_Or_Equal_To
	Between
	[Contains]
	[Begins_With]
	[Ends_With]
	[IN]
	[AND]
	[OR]
	[NULL]          'Typically used as a datatype specific operator
	''' <summary>
	''' The implicit run before this ends with [NULL] at 15, so 16 is skipped and Is_Blank_or_False
	''' follows as 18.
	''' </summary>
	Is_Blank = 17
	Is_Blank_or_False
	'Used for dates
	As_of = 20
	On_a_Date_Between
	Anytime_Between
	Is_their_Final_Status
	Continously_Between
	Is_Empty
	[As_of_Next_Business_Day]
	As_of_Today
	As_of_This_Week
	As_of_Next_Week
	Anytime_This_Week
	Anytime_Next_Week
	Anytime_This_Month
	Anytime_Next_Month
	Is_Not_Blank
End Enum

Public Enum FilterUsageType
    ''' <summary>
    ''' The first four take 0 to 3 implicitly, so Employee = 4 continues the run without a gap.
    ''' </summary>
    AccountAndChildren ' = 0
    Account            ' = 1
    Children           ' = 2
    DoesNotApply       ' = 3
    Employee = 4
    Vendor = 5
End Enum

Public Enum FormUsage
	''' <summary>
	''' PreviousMonths and Review follow NewBatch as 2 and 3.
	''' </summary>
	NewBatch = 1
	PreviousMonths
	Review
End Enum

''' <summary>
''' Categories 1 to 5 share their numbers with GLAccountTypeID. Categories 6 to 8 have no member
''' with the same number there, and that enum also adds AllGroups = 0.
''' </summary>
Public Enum GLAccountCategory
	<Description("Just for the assets Baby!")> Asset = 1
	Liability = 2
    Equity = 3
    Revenue = 4
    Expenses = 5
	AssetAndLiability = 6
	PaymentCashReceipts = 7
	LiabilityAndRevenue = 8
End Enum

Public Enum GLAccountTypeID
	AllGroups = 0
	Asset = 1
	Liability = 2
	Equity = 3
	Revenue = 4
	Expenses = 5
End Enum

Public Enum GlAccountDebitCredit
	''' <summary>
	''' The values are -1 and 1 rather than 0 and 1, so the integer carries a sign. For example,
	''' CInt(GlAccountDebitCredit.Debit) * 100 gives -100.
	''' </summary>
	Debit = -1
	Credit = 1
End Enum

Public Enum ImmRegMerge
    'Immunizations
    GlobalChildImm = 0
    GlobalChildReq = 1
    GlobalEmployeeImm = 2
    GlobalEmployeeReq = 3
    LocalChildImm = 4
    LocalChildReq = 5
    LocalEmployeeImm = 6
    LocalEmployeeReq = 7
End Enum

Public Enum ImmunRequirementAppliesTo
    Children = 1
    Employees = 2
End Enum

Public Enum ImmunRequirementEventType
    EventDate = 1
    Exempt = 2
End Enum

Public Enum ImmunRequirementLineType
    ''' <summary>
    ''' Each Description is a template whose {0} takes a number; formatting this one with 6 yields
    ''' "is due at 6 months of age". OtherLineMonthsOfAge carries the same text.
    ''' </summary>
    <Description("is due at {0} months of age")> _
    LineOneMonthsOfAge = 1
    <Description("is due at {0} days after enrollment date")> _
    LineOneDaysAfterEnrolled = 2
    <Description("is due at {0} days after hire date")> _
    LineOneDaysAfterHired = 3
    <Description("is due {0} months later")> _
    OtherLineIsDueIn = 4
    <Description("are due every {0} months")> _
    OtherLineIsDueEvery = 5
    <Description("is due at {0} months of age")> _
    OtherLineMonthsOfAge = 6
End Enum

Public Enum ImmunRequirementOverdueStatus
    NotDue = 1
    CommingDue = 2
    Overdue = 3
End Enum

Public Enum ImmuneReguire
    Immunization
    Requirement
End Enum

Public Enum IssueType
    ''' <summary>
    ''' No explicit values, so InBeforeOut is 0 and Unknown is 5.
    ''' </summary>
    InBeforeOut     'Check In happened before last Check Out
    OutBeforeIn     'Check Out happened before last Check In
    ExceedMaximum   'Person has been checked out without check in for more than Hours setting from file
    RecordChanged   'Record Changed or Deleted
    NoClassroom     'No Primary Classroom
    Unknown         'Unknown, from pre-issueType era
End Enum

Public Enum Languages
	''' <summary>
	''' Both is 3, the same number as Eng Or Esp (1 Or 2), although the enum has no Flags attribute.
	''' </summary>
	None
	Eng
	Esp
	Both
End Enum

Public Enum LogTableType
    Account
    Child
    Employee
    Vendor
End Enum

Public Enum MachineSpecificSettings
    ''' <summary>
    ''' Every member is implicit, numbered from 0 in listed order across the Checkin_, Zalnevel_ and
    ''' TimeClock_ groups. Inserting one shifts every later value, while code that refers to members
    ''' by name is unaffected.
    ''' </summary>
    Checkin_AllowBypass
    Checkin_RequirePassword
    Checkin_AllowPayments
    Checkin_AutoCheckinChild
    Checkin_AutoUpdate
    Checkin_CheckinType
    Checkin_ComputerDescription
    Checkin_DisplayAccounting
    Checkin_DisplayBalances
    Checkin_DisplayEmployeeImmunizations
    Checkin_DisplayEmployeeMessages
    Checkin_DisplayEmployeeSchedules
    Checkin_DisplayEmployeeTimeCards
    Checkin_DisplayImmunizations
    Checkin_DisplayMessages
    Checkin_DisplaySchedules
    Checkin_DoorComPort
    Checkin_DoorDelay
    Checkin_DoorDuration
    Checkin_DoorControllerNetworkDevice
    Checkin_DoorDelayNetwork
    Checkin_DoorDurationNetwork
    Checkin_DoorRequireAuth
    Checkin_DoorRequireEmployee
    Checkin_FingerprintSerialNumber
    Checkin_FingerprintAccuracy
    Checkin_HideCursor
    Checkin_Languages
    Checkin_LoggingEnabled
    Checkin_DateLoggingEnabled
    Checkin_Password
    Checkin_PrinterHasCutter
    Checkin_PrinterName
    Checkin_PrinterPaperWidth
    Checkin_PrinterSeperateReceipt
    Checkin_PrinterDuplicateTickets
    Checkin_PrintingEnabled
    Checkin_PrintMessages
    Checkin_ReguireSignature
    Checkin_SchoolCityState
    Checkin_SchoolID
    Checkin_SchoolName
    Checkin_SchoolPicFile
    Checkin_ScreenTimeout
    Checkin_SkinName
    Checkin_Sound_Success
    Zalnevel_CheckPrinterOffsetX
    Zalnevel_CheckPrinterOffsetY
    Zalnevel_DefaultDocsDirectory
    Zalnevel_LastBackupDirectory
    Zalnevel_LedgerReceiptFontName
    Zalnevel_LedgerReceiptIsZebraPrinter
    Zalnevel_LedgerReceiptPrinterName
    Zalnevel_LedgerReceiptZebraHasCutter
    Zalnevel_LedgerReceiptZebraPrinterSize
    Zalnevel_LettersFontName
    Zalnevel_LettersPrinterName
    Zalnevel_PaycheckFontName
    Zalnevel_PaycheckPrinterName
    Zalnevel_PrinterDriver
    Zalnevel_ReceptionistDoorControllerCommport
    Zalnevel_ReceptionistDoorControllerDuration
    Zalnevel_ReceptionistDoorControllerNetworkDevice
    Zalnevel_ReceptionistDoorControllerNetworkDuration
    TimeClock_AllowBypass
    TimeClock_RequirePassword
    TimeClock_AutoStart
    TimeClock_AvailLanguages
    TimeClock_CheckinType
    TimeClock_CurrentLanguage
    TimeClock_DoorComport
    TimeClock_DoorDelay
    TimeClock_DoorDuration
    TimeClock_DoorEDRequired
    TimeClock_DoorFDRequired
    TimeClock_DuplicateTickets
    TimeClock_EmployeeImmunizations
    TimeClock_EmployeeMessages
    TimeClock_EmployeeSchedule
    TimeClock_EmployeeTimeCard
    TimeClock_FamilyAccounting
    TimeClock_FamilyAutoCheckin
    TimeClock_FamilyDisplayBalances
    TimeClock_FamilyImmunizations
    TimeClock_FamilyMessages
    TimeClock_FamilySchedule
    TimeClock_FingerReader
    TimeClock_FingerprintAccuracy
    TimeClock_LoggingEnabled
    TimeClock_LoggingEnabledDate
    TimeClock_NumberOfTimeClocks
    TimeClock_PaperWidth
    TimeClock_PrinterHasCutter
    TimeClock_PrinterName
    TimeClock_PrintingEnabled
    TimeClock_PrintMessages
    TimeClock_RequireSignature
    TimeClock_SchoolCityState
    TimeClock_SchoolID
    TimeClock_SchoolName
    TimeClock_ScreenTimeout
    TimeClock_SelectedLanguages
    TimeClock_SeperateTicketPerChild
    TimeClock_SplashImage
    TimeClock_SplashImageSizeMode
    TimeClock_TabletName
End Enum

Public Enum MaintenanceType
	ChildSchedules
	CheckinSignatures
	ChildTimecards
    MealTracking
	AccountLedgerCardsBalanceForward
	AccountLedgerCardsRemoveAll
	EmployeeSchedules
	EmployeeTimecards
	EmployeePaychecks
	EventLog
	VendorChecks
	JournalEntries
End Enum

Public Enum MergeScreenType
	ChargeCredit
	ChartOfAccounts
	Classrooms
	Departments
	FoodStatus
	ImmuneReguirement
	MealAbbreviation
	PayCodeBenefit
	PayCodes
	ZalnevelUsers
	ScheduleTemplates
	ThirdPartyAdjustmentCodes
	ThirdPartyAgencies
	Tracking
	TypesTable
	UserDefined
	Vendors
	WorkArea
End Enum

Public Enum MessageBtnDisplayType
	None
	FD
	ED
End Enum

Public Enum MessageCriteriaType
	FDPerson
	FDClassroom
	FDTracking
	FDBalance
	FDEveryone
	EDEmployee
	EDWorkArea
	EDTracking
	EDEveryone
End Enum

<Flags()> Public Enum ModuleType
    ''' <summary>
    ''' Each module is one bit, so modules combine with Or and are tested with And. For example, FD
    ''' Or ED is 12, and (All And ED) &lt;&gt; 0 holds because All is 31.
    ''' </summary>
    <Description("None")> None = 0 'Null
    <Description("Home")> Home = 1 'Not really its own module - flag it just for the homescreen control
    <Description("Center Dashboard")> Dashboard = 2 'Not really its own module - flag it just for the homescreen control
    <Description("Family Data & Accounting")> FD = 4 '4
    <Description("Employee Data")> ED = 8 '8
    <Description("Expenses and Ledger")> EL = 16 '16
    <Description("All")> All = Home Or Dashboard Or FD Or ED Or EL '31
End Enum

Public Enum PR_PayPeriodTypes
	''' <summary>
	''' Each value equals the yearly count, so an annual amount divided by it gives a per-period
	''' amount, for example 52000 / 26 = 2000. Custom is 0 and cannot serve as that divisor.
	''' </summary>
	Every_Week = 52       ' 52 payperiods per year.
	Every_2_Weeks = 26    ' 26 payperiods per year.
	Every_4_Weeks = 13    ' 13 payperiods per year.
	Every_Month = 12      ' 12 payperiods per year.
	Twice_A_Month = 24    ' 24 payperiods per year.
	Custom = 0
End Enum

Public Enum PersonType
    ''' <summary>
    ''' The comments show bit patterns: AuthPickup, Employee and EmployeePayor are single bits. Both
    ''' equals AuthPickup Or Employee, and Payor equals AuthPickup Or EmployeePayor. Without Flags,
    ''' ToString on an undeclared mix such as 6 returns the number.
    ''' </summary>
    Neither = 0
    AuthPickup = 1      '001
    Employee = 2        '010
    Both = 3            '011
    EmployeePayor = 4   '100
	Payor = 5           '101
End Enum

Public Enum PrintingMode
    Printer = 1
    Email = 2
End Enum

Public Enum ReceiptFormat
    OnePerPage = 0
    TwoPerPage = 1
    Duplicates = 2
End Enum

Public Enum ReconcilableCategory As Byte
	''' <summary>
	''' Stored as Byte; the unnumbered members follow Deposits as 2, 3 and 4.
	''' </summary>
	<Description("Deposits")> Deposits = 1
	<Description("Other Credits")> OtherCredits
	<Description("Checks")> Checks
	<Description("Other Debits")> OtherDebits
End Enum

Public Enum ReconcilableType
	''' <summary>
	''' Only the first member is numbered, so the rest take 2 through 5.
	''' </summary>
	DepositReportDetail = 1
	PayCheckSummary
	CheckSummary
	CheckDetail
	GeneralJournalDetail
End Enum

Public Enum ReportDataColumn
    Account = 1
    ChildSchool
    EmployeeSchool
    Vendor
End Enum

<Flags()> Public Enum ReportFlags
	''' <summary>
	''' Values combine with Or: DatePickerRequired Or ClassroomRequired is 5, and a report needing
	''' neither is None.
	''' </summary>
	None = 0
	DatePickerRequired = 1
	TrackingCategoryRequired = 2
    ClassroomRequired = 4
End Enum

Public Enum ReportType
	''' <summary>
	''' SingleSchool, MultipleSchool and ContextSpecific follow None as 1, 2 and 3.
	''' </summary>
	None = 0
	SingleSchool
	MultipleSchool
	ContextSpecific
End Enum

<Flags()> Public Enum ScheduleDay As Byte
    ''' <summary>
    ''' Byte storage fits because the largest combination, All, is 127. Monday Or Wednesday is 10,
    ''' and BusinessDays (62) leaves out the Sunday (1) and Saturday (64) bits.
    ''' </summary>
    None = 0
    Sunday = 1
    Monday = 2
    Tuesday = 4
    Wednesday = 8
    Thursday = 16
    Friday = 32
    Saturday = 64
    BusinessDays = Monday Or Tuesday Or Wednesday Or Thursday Or Friday '62
    All = Sunday Or Monday Or Tuesday Or Wednesday Or Thursday Or Friday Or Saturday '127
End Enum
End Namespace
