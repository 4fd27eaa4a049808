' Defines named integer and short codes; every member has an explicit value, so stored or compared
' numbers stay the same if members are reordered.
Namespace Support

  Public Enum SigPlusCheckinTypes As Integer
    Cardswipe = 0
    Fingerprint = 1
    FingerprintNoPass = 2
    PersonID = 3
  End Enum

  ''' <summary>
  ''' Both is 3, the bitwise Or of PenDown (1) and PenUp (2), so testing mask And PenDown gives
  ''' nonzero for PenDown and Both.
  ''' </summary>
  Public Enum SigPlusEventEnableMask As Short
    PenDown = 1
    PenUp = 2
    Both = 3
  End Enum

  ''' <summary>
  ''' Values run without gaps from 0 to 58 in declared order; None is 27, not 0, so an unassigned
  ''' field of this type reads as Accounting.
  ''' </summary>
  Public Enum SigPlusScreenList As Integer
    Accounting = 0
    AuthorizedOrEmployee = 1
    CancelRetry = 2
    CardswipeCheckin = 3
    CardswipeRegister = 4
    CheckinFingerprint = 5
    CheckinRegister = 6
    CheckinSignature = 7
    ChildCheckin = 8
    EmployeeCheckin = 9
    EmployeeWorkArea = 10
    EmployeePayCode = 11
    Exception = 12
    FingerprintRegister = 13
    FingerprintVerify = 14
    FinishOnly = 15
    FoundNotAuthorized = 16
    Identification = 17
    ImmunizationsChild = 18
    ImmunizationsEmployee = 19
    KeypadCheckinPassword = 20
    KeypadCheckinPID = 21
    KeypadRegistrationPassword = 22
    KeypadRegistrationPID = 23
    KeypadRegistration = 24
    MessagesAuthPickup = 25
    MessagesEmployee = 26
    None = 27
    NonUnique = 28
    RegisterErrors = 29
    RegExplainCardSwipe = 30
    RegExplainFingerPrint = 31
    RegExplainPassword = 32
    RegExplainVerify = 33
    RegExplainVerifyFailed = 34
    RegExplainPID = 35
    RegInfoScreen1 = 36
    RegInvalidPassword = 37
    RegInvalidPersonID = 38
    RegIsDuplicated = 39
    RegIsDuplicatedFingerprint = 40
    RegSamePasswordPersonID = 41
    RegScreenWelcome = 42
    RegSignature = 43
    SchedulesChild = 44
    SchedulesEmployee = 45
    Splash = 46
    TimecardsEmployee = 47
    WarningEverythingGood = 48
    WarningCardswipeErrorRegister = 49
    WarningCardswipeErrorCheckin = 50
    WarningEmploymentStatus = 51
    WarningFingerprintErrorRegister = 52
    WarningFingerprintErrorCheckin = 53
    WarningUnableToLoadChildren = 54
    WarningSomeErrors = 55
    WarningSomeErrorsReturnEmployee = 56
    WarningUnreadMessages = 57
    WarningSchoolNotFound = 58
  End Enum

  Public Enum SigPlusWarningScreen As Integer
    Red = 0
    Yellow = 1
    Green = 2
  End Enum

  ''' <summary>
  ''' Declared order differs from value order, since CheckedOut is 1 and CheckedInScheduledClassroom
  ''' is 2, so compare by value, not position.
  ''' </summary>
  Public Enum TimeBatchFilter As Integer
    <System.ComponentModel.Description("CheckedInPrimaryClassroom")>
    CheckedInPrimaryClassroom = 0
    <System.ComponentModel.Description("CheckedInScheduledClassroom")>
    CheckedInScheduledClassroom = 2
    <System.ComponentModel.Description("CheckedOut")>
    CheckedOut = 1
    <System.ComponentModel.Description("Transfer")>
    Transfer = 3
  End Enum

  ''' <summary>
  ''' Starts at 1, so the default 0 matches no member, as in ValidationType and WaitListType.
  ''' </summary>
  Public Enum UsageContext As Integer
    Account = 1
    Child = 2
    Employee = 3
    Vendor = 4
    TuitionExpressAccount = 5
  End Enum

  ''' <summary>
  ''' Each entity takes four values in the order Date, Number, Text, TrueFalse, so value = 4 ×
  ''' entity index + kind; EmployeeText is 4 × 2 + 2 = 10.
  ''' </summary>
  Public Enum UserDefinedMerge As Integer
    AccountDate = 0
    AccountNumber = 1
    AccountText = 2
    AccountTrueFalse = 3
    ChildDate = 4
    ChildNumber = 5
    ChildText = 6
    ChildTrueFalse = 7
    EmployeeDate = 8
    EmployeeNumber = 9
    EmployeeText = 10
    EmployeeTrueFalse = 11
    VendorDate = 12
    VendorNumber = 13
    VendorText = 14
    VendorTrueFalse = 15
  End Enum

  Public Enum ValidationType As Integer
    Email = 1
    TextMessaging = 2
  End Enum

  Public Enum WaitListType As Integer
    Zalnevel = 1
    ChildCareCRM = 2
  End Enum

  Public Enum ZebraPrinterSize As Integer
    TwoInch = 0
    FourInch = 1
  End Enum

End Namespace
