' Stand-in for DevExpress.XtraEditors.Controls, .Mask and .Calendar (editor helper types and enums) of the DevExpress WinForms suite.
Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Glyph
        Combo
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        HotFlat
    End Enum

    ''' <summary>A button of a button editor (only stored; the editors draw their own drop-down button).</summary>
    Partial Public Class EditorButton
        Public Property Kind As ButtonPredefines
        Public Sub New()
            Me.New(ButtonPredefines.Glyph)
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class

    Partial Public Class EditorButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of EditorButton)
        Public Sub AddRange(buttons As IEnumerable(Of EditorButton))
            For Each b In buttons
                Add(b)
            Next
        End Sub
    End Class

    ''' <summary>Arguments of EditValueChanging: Cancel = True keeps the old value.</summary>
    Partial Public Class ChangingEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
    End Class

    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)

    ''' <summary>One choice of a RadioGroup.</summary>
    Partial Public Class RadioGroupItem
        Public Property Value As Object
        Public Property Description As String
        Public Sub New()
        End Sub
        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Mask
    Public Enum MaskType
        None
        Simple
        RegEx
    End Enum
End Namespace

Namespace DevExpress.XtraEditors.Calendar
    ''' <summary>Raised for each day cell of a DateEdit's calendar; Handled = True skips the default painting.</summary>
    Partial Public Class CustomDrawDayNumberCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property [Date] As Date
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public Property Handled As Boolean
        Public Sub New(day As Date, g As Graphics, bounds As Rectangle)
            [Date] = day : Graphics = g : Me.Bounds = bounds
        End Sub
    End Class

    Public Delegate Sub CustomDrawDayNumberCellEventHandler(sender As Object, e As CustomDrawDayNumberCellEventArgs)
End Namespace
