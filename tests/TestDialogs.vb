Imports System.Reflection

''' <summary>
''' Answers the program's modal message boxes as a person would: a WinForms timer, which runs inside the
''' modal loop, finds the open message box, keeps its text and clicks the button of the next answer.
''' </summary>
Friend NotInheritable Class DialogAnswerer
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 100}
    Private ReadOnly _answers As Queue(Of String)
    Friend ReadOnly Messages As New List(Of String)

    ''' <param name="answers">Button texts, one per message box in turn ("OK", "Yes", "No"); the last one repeats.</param>
    Friend Sub New(ParamArray answers As String())
        _answers = New Queue(Of String)(answers)
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
        If box Is Nothing Then Return
        Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
        Dim answer As String = If(_answers.Count > 1, _answers.Dequeue(), _answers.Peek())
        box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = answer).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

End Class
