' Shows a startup splash that validates the command line and database, then loads the session's
' shared state before the main program runs. The constructor checks the argument count, sets the
' connection from the first real argument, rejects databases older than the required version and
' parses the user and school IDs into fields. When the form is shown, Setup loads the school,
' user, authorization, GL limit, extras data and checkbook accounts into SharedObjects in that
' order, updating the labels between steps. Constructor errors propagate to whoever creates the
' form, while Setup errors are kept in StartupError and the form closes either way.
Imports System.Data.SqlClient
Imports System.Threading
Imports DevExpress.XtraGrid
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support
Imports Zalnevel.LockScreenHelper

Public Class FrmSplash

    ''' <summary>
    ''' Filled by the constructor from the last two command line arguments and read only by Setup
    ''' when loading the school and user.
    ''' </summary>
    Private _schoolID, _userID As Integer
    ''' <summary>The error that stopped Setup, kept for the caller to throw once ShowDialog has returned.</summary>
    Friend StartupError As Exception

    Public Sub New()
        InitializeComponent()

        Try

            Dim ApplicationInfo = My.Application.Info
            Dim applicationVersion = ApplicationInfo.Version.ToString
            LblVersion.Text = "Version " & applicationVersion
            LblCopyright.Text = ApplicationInfo.Copyright

            ' The array includes the executable path at index 0, so exactly four entries means
            ' three parameters: connection, user ID and school ID.
            Dim args As String() = Environment.GetCommandLineArgs()

            ' Check for correct parameter count:
            If args.Length < 4 Then
                Throw New Exception("Execution Command Parameters missing.")
            ElseIf args.Length > 4 Then
                Throw New Exception("Execution Command has to many Parameters. ")
            End If

            ' Must be set before GetDatabaseVersion and every later data load in Setup, since they
            ' read this connection.
            DatabaseHelper.DatabaseConnection = args(1)

            Dim minimumVersion = New Version("10.2.5181.0")
            Dim currentVersion = DatabaseHelper.GetDatabaseVersion
            ' CompareTo returns -1 only when the database is older; for example 10.2.5000.0
            ' against 10.2.5181.0 throws, while an equal or newer version is stored for later use.
            If (currentVersion.CompareTo(minimumVersion) = -1) Then
                Throw New Exception($"Your current database version is {currentVersion}.  The application requires a minimum database version of {minimumVersion}{Environment.NewLine}Please update to the newest version of Zalnevel.")
            Else
                SharedObjects.ZalnevelV10DatabaseVersion = currentVersion
            End If

            ' Non-numeric text, not only an absent value, fails TryParse and raises this error.
            If Not Integer.TryParse(args(2), _userID) Then
                Throw New ArgumentException("Parameter Zalnevel UserID is missing.")
            End If
            If Not Integer.TryParse(args(3), _schoolID) Then
                Throw New ArgumentException("Parameter Zalnevel School ID is missing.")
            End If

            ' Set the initial size of the form
            Size = New Size(350, 362)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub FrmSplash_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and the form paint before Setup blocks the UI thread.
            Application.DoEvents()
            Setup()
        Catch ex As Exception
            StartupError = ex
        Finally
            Cursor = Cursors.Default
            ' Runs in Finally, so the splash closes whether Setup succeeds or throws. Any error
            ' is kept in StartupError for the caller.
            Me.Close()
        End Try
    End Sub

    Private Sub Setup()
        Try
            LblLoading.Text = "Loading.."
            LbLDisplay.Text = "School Information"
            Application.DoEvents()

            ' Loaded first because SecurityCheck and the GL limit lookup both read
            ' SharedObjects.School.
            SharedObjects.School = PayrollDirectDeposit.Data.School.Load(_schoolID)

            ' Each short pause keeps the current step label on screen long enough to read.
            Thread.Sleep(200)

            LblLoading.Text = "Loading.."
            LbLDisplay.Text = "Identifying Zalnevel User"

            ' Process the event 1
            Application.DoEvents()

            ' Get the user
            SharedObjects.ZalnevelUser = New ZalneVelUser
            SharedObjects.ZalnevelUser.ZalneVelUserId = _userID

            ' A DBConcurrencyException from Load is reported as an invalid user ID; any other
            ' error is rethrown unchanged.
            Try
                SharedObjects.ZalnevelUser.Load()
            Catch ex As DBConcurrencyException
                    Throw New System.Security.SecurityException($"The Zalnevel User ID does not appear to be valid.{Environment.NewLine}{Environment.NewLine}Please contact your system administrator.")
            Catch ex As Exception
                Throw
            End Try

            Thread.Sleep(200)

            LblLoading.Text = "Loading.."
            LbLDisplay.Text = "Validating Authorization For User"

            ' Process the event 2
            Application.DoEvents()

            'Perform a quick security check on the user to see if they have
            'access to Direct Deposit
            SecurityCheck()

            Thread.Sleep(200)

            LblLoading.Text = "Loading.."
            LbLDisplay.Text = "Loading General Ledger Limits"

            ' Process the event 5
            Application.DoEvents()

            SharedObjects.GLLimit = OptionsRegion.Load_Value_ByDescriptionRegion("GL_PostDateLimit", SharedObjects.School.RegionId).Trim

            Thread.Sleep(200)

            LblLoading.Text = "Loading.."
            LbLDisplay.Text = "Loading Direct Deposit Bank Account Records "

            ' Process the event 3
            Application.DoEvents()

            '' Load Extras Data Records used in Direct Deposit Extra
            PayrollDirectDeposit.Data.Collections.ExtraDataCollections.GetExtrasDataRecords()

            Thread.Sleep(200)

            LblLoading.Text = "Loading.."
            LbLDisplay.Text = "Loading Checkbooks"

            ' Process the event 8
            Application.DoEvents()

            ' Get all school bank accounts that MIGHT be used for direct deposit
            LoadBanks()

            Thread.Sleep(200)

            ' Process the event 9
            Application.DoEvents()

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub LoadBanks()
        Dim glPartialDataList As New PayrollDirectDeposit.Data.Collections.GLAccountReadOnlyList
        Dim allAssetList As List(Of GLAccountReadOnly)
        allAssetList = glPartialDataList.GetListByGLAccountType(GLAccountCategory.Asset, False)
        Dim reloadCollection As Boolean = False
        ' Removing an item from a List during For Each invalidates the enumerator, so each removal
        ' exits the pass and restarts the scan; the loop ends after a pass that removes nothing.
        ' For example, accounts [A checkbook, B non-checkbook, C with ID -1] take three passes:
        ' remove B, remove C, then a clean pass.
        Do While reloadCollection = False

            reloadCollection = True

            For Each account As GLAccountReadOnly In allAssetList
                If Not account.IsCheckBook OrElse account.GLAccountId < 0 Then
                    allAssetList.Remove(account)
                    reloadCollection = False
                    Exit For
                End If
            Next
        Loop

        ' Replaced with a new list on every call, holding one entry per remaining checkbook
        ' account, named by its full description and keyed by its GL account ID.
        SharedObjects.AllSchoolBankAccounts = New List(Of DirectDepositBankAccount)

        For Each account As GLAccountReadOnly In allAssetList
            Dim ddBankAccount As New DirectDepositBankAccount
            ddBankAccount.AccountType = 0
            ddBankAccount.BankName = account.FullDescription
            ddBankAccount.GLKeyNumber = account.GLAccountId
            SharedObjects.AllSchoolBankAccounts.Add(ddBankAccount)
        Next

    End Sub

    ''' <summary>
    ''' Logs the failed authorization against the loaded user and school before throwing, so Setup
    ''' stops at this step; the True return value is not read by Setup.
    ''' </summary>
    Private Function SecurityCheck()
        Dim securityDataLayer As PayrollDirectDeposit.Data.Security = New PayrollDirectDeposit.Data.Security()

        If Not securityDataLayer.IsAuthorized() Then
            EventLog.RecordEvent(EventLogSeverity.Information, EventLogType.Application, EventLogComponent.Payroll, SharedObjects.ZalnevelUser.ZalneVelUserId, SharedObjects.School.SchoolId,
                                 $"Direct Deposit user authorization failed for {SharedObjects.School.Code}")
            Throw New System.Security.SecurityException($"The user group you are assigned to is not authorized to access the Zalnevel Direct Deposit Extra.{Environment.NewLine}{Environment.NewLine}Please contact your System Supervisor.")
        End If

        Return True
    End Function

End Class
