Imports System.ComponentModel

Namespace Support.Base

    ''' <summary>
    ''' Base of the data classes: a primary key, the new flag, and a dirty flag that every real
    ''' property change sets through NotifyPropertyChanged.
    ''' </summary>
    Public MustInherit Class DataType
        Implements INotifyPropertyChanged

        Private _isNew As Boolean = True
        Private _isDirty As Boolean

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Public Event DirtyChanged(ByVal isDirty As Boolean)

        Public MustOverride Property PrimaryKey As Integer

        Public ReadOnly Property IsNew As Boolean
            Get
                Return _isNew
            End Get
        End Property

        Public ReadOnly Property IsDirty As Boolean
            Get
                Return _isDirty
            End Get
        End Property

        Protected Sub SetNewFlag(ByVal isNew As Boolean)
            _isNew = isNew
        End Sub

        ''' <summary>
        ''' Raises DirtyChanged only when the flag flips.
        ''' </summary>
        Protected Sub SetDirtyFlag(ByVal isDirty As Boolean)
            If _isDirty <> isDirty Then
                _isDirty = isDirty
                RaiseEvent DirtyChanged(isDirty)
            End If
        End Sub

        Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
            SetDirtyFlag(True)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

    End Class

End Namespace
