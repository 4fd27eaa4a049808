Imports System.Drawing
Imports System.Reflection

''' <summary>
''' The screen lock: the host program sends the main form message 33360 to lock and 34640 to unlock.
''' </summary>
<TestFixture>
Public Class ScreenLockTests

    ''' <summary>
    ''' This calls the form's protected WndProc through reflection, so the message is handled at
    ''' once on this thread and reaches FrmDirectDepositMain's override.
    ''' </summary>
    Private Shared Sub SendMessage(form As Form, msg As Integer)
        Dim message As Message = Message.Create(form.Handle, msg, IntPtr.Zero, IntPtr.Zero)
        GetType(Form).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {message})
    End Sub

    <Test>
    Public Sub LockSplashCoversTheProgramUntilUnlock()
        Using main As New FrmDirectDepositMain(), other As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Point(300, 200)}
            other.Show()
            SendMessage(main, 34640)
            Dim splash As Form = Nothing
            Dim lockedAt As Point
            ' A WinForms timer still ticks while the lock message is being handled, so its tick
            ' sees the locked state before it unlocks.
            Dim unlock As New Timer With {.Interval = 300}
            AddHandler unlock.Tick, Sub()
                                        unlock.Stop()
                                        splash = Application.OpenForms.OfType(Of LockScreenHelper.LockSplash)().FirstOrDefault()
                                        lockedAt = other.Location
                                        SendMessage(main, 34640)
                                    End Sub
            unlock.Start()

            ' This returns only after the tick has unlocked, which is why the assertions below can
            ' read the splash and position captured in the tick.
            SendMessage(main, 33360)

            Assert.That(splash, Iz.Not.Null, "the lock splash was open")
            Assert.That(splash.Size.Width, Iz.GreaterThanOrEqualTo(other.Width))
            ' While locked, the other form had been moved; after unlock it must be back at 300,
            ' 200.
            Assert.That(lockedAt, Iz.Not.EqualTo(New Point(300, 200)), "the open form was moved under the splash")
            Assert.That(Application.OpenForms.OfType(Of LockScreenHelper.LockSplash)().Any(), Iz.False, "the splash closed")
            Assert.That(other.Location, Iz.EqualTo(New Point(300, 200)), "the form is back where it was")
        End Using
    End Sub

End Class
