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
    Public Sub MachineSettingsKeepEachMachineAndKeyApart()
        ' Two unsaved defaults of one machine: changing the second must not change the first.
        MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_PrinterName, "Printer A", False)
        MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "Tablet A", False)
        MachineSpecificSetting.SetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "Tablet B", False)
        Assert.That(MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_PrinterName, "", False), Iz.EqualTo("Printer A"))
        Assert.That(MachineSpecificSetting.GetSetting("p2station", MachineSpecificSettings.TimeClock_TabletName, "", False), Iz.EqualTo("Tablet B"))
    End Sub

End Class
