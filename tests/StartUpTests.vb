Imports System.Runtime.InteropServices

''' <summary>
''' Refused starts through FrmDirectDepositMain's own Load and its splash, which read the program's command line.
''' </summary>
<TestFixture>
Public Class StartUpTests

    ''' <summary>Mono's embedding API: sets what Environment.GetCommandLineArgs returns.</summary>
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    ''' <summary>Opens the main form as the host starts the program with these parameters, answers its messages
    ''' with OK and returns them; the test process's own command line is put back afterwards.</summary>
    Private Shared Function StartWith(ParamArray parameters As String()) As List(Of String)
        Dim own As String() = Environment.GetCommandLineArgs()
        Dim args As String() = {own(0)}.Concat(parameters).ToArray()
        mono_runtime_set_main_args(args.Length, args)
        Try
            Using answers As New DialogAnswerer("OK"), main As New FrmDirectDepositMain()
                main.Show()
                Assert.That(main.IsDisposed OrElse Not main.Visible, Iz.True, "the form closed")
                Return answers.Messages
            End Using
        Finally
            mono_runtime_set_main_args(own.Length, own)
        End Try
    End Function

    <Test>
    Public Sub NoParametersShowsTheErrorAndCloses()
        SharedObjects.School = Nothing
        SharedObjects.ZalnevelV10DatabaseVersion = Nothing
        Assert.That(StartWith(), Iz.EqualTo({"Unable to load Zalnevel Direct Deposit. " & Environment.NewLine & Environment.NewLine &
                                             "Error Message: Execution Command Parameters missing."}))
    End Sub

    <Test>
    Public Sub SplashRefusalOfADeniedGroupShowsNotAuthorizedAndCloses()
        Assert.That(StartWith(ConnectionString, "3", "1"), Iz.EqualTo({"The user group you are assigned to is not authorized to access the Zalnevel Direct Deposit Extra." &
                                                                      Environment.NewLine & Environment.NewLine & "Please contact your System Supervisor."}))
    End Sub

End Class
