Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Support

''' <summary>
''' The data records of src/Data (other than the bank set-ups): equality, reads of the sample rows and of rows that
''' are missing, and the machine settings cache.
''' </summary>
<TestFixture>
Public Class DataRecordsTests

    <SetUp>
    Public Sub Connect()
        LoadAsSplash()
    End Sub

    <Test>
    Public Sub EqualsAnswersFalseForAnotherType()
        ' One record of each type; Equals with a string must answer False for every one.
        Dim records As Object() = {New CheckPrintingSettings, New EmployeeBenefitEarned, New EmployeeSchool, New MachineSpecificSetting,
            New MiscExpenses, New OptionsDefault, New OptionsRegion, New OptionsSchool, New PayCheckGrossPay, New PayCheckSummary,
            New PayCheckWithholding, New PayCode, New PayrollAdvance, New Person, New PersonConfidential, New School, New WorkArea, New ZalneVelUser}
        For Each record As Object In records
            Assert.That(record.Equals("another type"), Iz.False, record.GetType().Name)
        Next
    End Sub

    <Test>
    Public Sub RecordsWithTheSameValuesAreEqual()
        Dim first As New CheckPrintingSettings, second As New CheckPrintingSettings
        ' Two fresh objects with no settings bytes count as equal.
        Assert.That(first.Equals(second), Iz.True, "settings bytes never set")
        first.LoadByCheckPrintingContext(CheckPrintingContext.PR_Payroll)
        second.LoadByCheckPrintingContext(CheckPrintingContext.PR_Payroll)
        Assert.That(first.Equals(second), Iz.True, "loaded from the same row")
        ' The settings bytes take part in equality.
        second.PrintSettings = New Byte() {1}
        Assert.That(first.Equals(second), Iz.False, "other settings bytes")

        Dim options As New List(Of OptionsSchool) From {New OptionsSchool With {.OptionsSchoolId = 1, .SchoolId = 1, .Value = "Masked"},
                                                        New OptionsSchool With {.OptionsSchoolId = 2, .SchoolId = 1, .Value = "Full"}}
        ' IndexOf goes through Equals, so a new object with the same values is found at index 1.
        Assert.That(options.IndexOf(New OptionsSchool With {.OptionsSchoolId = 2, .SchoolId = 1, .Value = "Full"}), Iz.EqualTo(1))
        Assert.That((New OptionsRegion With {.RegionId = 1, .Value = "one year"}).Equals(New OptionsRegion With {.RegionId = 1, .Value = "one year"}), Iz.True)
        ' Differing only in the ID is enough to be unequal.
        Assert.That((New OptionsDefault With {.OptionsDefaultId = 3}).Equals(New OptionsDefault With {.OptionsDefaultId = 4}), Iz.False)
        Assert.That(SharedObjects.School.Equals(School.Load(1)), Iz.True)
        ' A School built from the region alone does not equal the loaded one.
        Assert.That(SharedObjects.School.Equals(New School(SharedObjects.School.RegionId)), Iz.False)
    End Sub

    <Test>
    Public Sub EmployeeThatIsNotFoundReadsAsUnknown()
        ' 999 is no sample employee. It reads with Gender "Unknown" and Initials a single space,
        ' as a blank Person does.
        Dim missing As Employee = Employee.Load(999)
        Assert.That(missing.Gender, Iz.EqualTo("Unknown"))
        Assert.That(missing.Initials, Iz.EqualTo(" "))
        Assert.That(New Person().Initials, Iz.EqualTo(" "))
    End Sub

    <Test>
    Public Sub BenefitEarnedReadsFractionalHours()
        Dim earned As New EmployeeBenefitEarned With {.EmployeeBenefitEarnedId = 1}
        earned.Load()
        ' Exactly 3.08 as a Decimal, so the two fractional digits of the hours survive the read.
        Assert.That(earned.HoursEarned, Iz.EqualTo(3.08D))
    End Sub

    <Test>
    Public Sub MachineSettingsKeepEachMachineAndKeyApart()
        ' Two unsaved defaults of one machine: changing the second must not change the first.
        MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_PrinterName, "Printer A", False)
        MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "Tablet A", False)
        MachineSpecificSetting.SetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "Tablet B", False)
        ' The printer default for p2station is untouched by the tablet change.
        Assert.That(MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_PrinterName, "", False), Iz.EqualTo("Printer A"))
        Assert.That(MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "", False), Iz.EqualTo("Tablet B"))

        ' Reading the identifier leaves the explicit one in use, so this machine's own read does not get the station's value.
        Assert.That(MachineSpecificSetting.UniqueIdentifier, Iz.EqualTo("p2station"))
        Assert.That(MachineSpecificSetting.GetSetting(MachineSpecificSettings.TimeClock_TabletName, "This machine", False), Iz.EqualTo("This machine"))

        ' Resetting the group of a machine whose settings are not loaded deletes its stored rows.
        MachineSpecificSetting.SetSetting("p2other", MachineSpecificSettings.TimeClock_TabletName, "Old tablet")
        ' Reading p2station makes it the machine whose settings are loaded, so the reset below
        ' runs against p2other's stored rows.
        MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "", False)
        MachineSpecificSetting.ResetSettingsGroupByMachineID("p2other", "TimeClock")
        MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "", False)
        ' Getting the given default back shows that the stored "Old tablet" row is gone.
        Assert.That(MachineSpecificSetting.GetSetting("p2other", MachineSpecificSettings.TimeClock_TabletName, "Default", False), Iz.EqualTo("Default"), "the stored row is deleted")
    End Sub

End Class
