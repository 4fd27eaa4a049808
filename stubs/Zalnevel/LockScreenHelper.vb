' Stand-in for the maker's (Zalnevel) LockScreenHelper library: the lock splash and the form mover.
Namespace LockScreenHelper

    ''' <summary>Moves this program's open forms under the main form while the screen is locked, and back.</summary>
    Public Class FormIterate
        Private ReadOnly _formName As String
        Private ReadOnly _saved As New Dictionary(Of Form, Point)

        ''' <param name="formName">Name of the main form, which stays where it is.</param>
        Public Sub New(formName As String)
            _formName = formName
        End Sub

        ''' <summary>Moves every other open form to the main form's top-left corner (remembering where it
        ''' was) and returns the size, from that corner, that covers the main form and all moved forms.</summary>
        Public Function RepositionOpenForms() As Size
            Dim forms As New List(Of Form)
            For Each f As Form In Application.OpenForms
                If Not TypeOf f Is LockSplash Then forms.Add(f)
            Next
            Dim main As Form = forms.FirstOrDefault(Function(f) f.Name = _formName)
            Dim origin As Point = If(main Is Nothing, Point.Empty, main.Location)
            Dim cover As Size = If(main Is Nothing, Size.Empty, main.Size)
            For Each f In forms
                If f Is main Then Continue For
                If Not _saved.ContainsKey(f) Then _saved(f) = f.Location
                f.Location = origin
                cover = New Size(Math.Max(cover.Width, f.Width), Math.Max(cover.Height, f.Height))
            Next
            Return cover
        End Function

        ''' <summary>Puts the moved forms back where they were.</summary>
        Public Sub RestoreOpenFormPositions()
            For Each kv In _saved
                If Not kv.Key.IsDisposed Then kv.Key.Location = kv.Value
            Next
            _saved.Clear()
        End Sub
    End Class

    ''' <summary>A borderless, topmost window that hides the given area from the owner's top-left corner
    ''' while the screen is locked; the program shows it modally and closes it on unlock.</summary>
    Public Class LockSplash
        Inherits Form

        Public Sub New(owner As Form, maxSize As Size)
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.Manual
            ShowInTaskbar = False
            TopMost = True
            ControlBox = False
            BackColor = SystemColors.AppWorkspace
            Location = If(owner Is Nothing, Point.Empty, owner.Location)
            Size = If(maxSize.IsEmpty AndAlso owner IsNot Nothing, owner.Size, maxSize)
            Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                         .Font = New Font(Font.FontFamily, 14.0!, FontStyle.Bold), .ForeColor = Color.White,
                                         .Text = "Locked" & Environment.NewLine & If(owner Is Nothing, "", owner.Text)})
        End Sub

    End Class

End Namespace
