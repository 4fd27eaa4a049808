Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.DataAccessLayer

''' <summary>
''' Points the program at the SQL Server stand-in (tests/run.sh starts it with the sample school) and
''' loads the shared objects the way FrmSplash does for user 1 at school 1.
''' </summary>
Friend Module TestDatabase

    Friend ReadOnly ConnectionString As String =
        If(Environment.GetEnvironmentVariable("PAYROLL_CONNECTION"), "Data Source=127.0.0.1,14330;Initial Catalog=payroll;User ID=sa;Password=sa")

    ''' <summary>A database no one listens on, for a save or delete that must fail.</summary>
    Friend Const UnreachableConnectionString As String = "Data Source=127.0.0.1,1;Initial Catalog=payroll;User ID=sa;Password=sa;Connect Timeout=2"

    Friend Sub LoadAsSplash(Optional userId As Integer = 1)
        DatabaseHelper.DatabaseConnection = ConnectionString
        SharedObjects.School = School.Load(1)
        SharedObjects.ZalnevelUser = ZalneVelUser.Load(userId)
        SharedObjects.GLLimit = OptionsRegion.Load_Value_ByDescriptionRegion("GL_PostDateLimit", SharedObjects.School.RegionId).Trim
        Collections.ExtraDataCollections.GetExtrasDataRecords()
    End Sub

    ''' <summary>
    ''' Restarts the stand-in on a fresh copy of the sample, for a test that changes rows other tests read.
    ''' </summary>
    Friend Sub ReloadSample()
        Using start As Process = Process.Start(New ProcessStartInfo("bash", "stubs/SqlServer/start.sh") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            start.StandardOutput.ReadToEnd()
            start.WaitForExit()
        End Using
        DatabaseHelper.ClearConnectionPools()
    End Sub

End Module
