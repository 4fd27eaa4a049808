Imports System.ComponentModel

Namespace Support.Base.Generics

    ''' <summary>
    ''' Bindable list of data items with a dirty flag. An item that is added already saved (not
    ''' new) is taken as loaded and marked clean; a new item makes the list dirty, and SaveChanges
    ''' writes the new and changed items.
    ''' </summary>
    Public MustInherit Class Collection(Of T As DataType)
        Inherits BindingList(Of T)

        Private _isDirty As Boolean
        Protected resetEvent As New ListChangedEventArgs(ListChangedType.Reset, -1)

        Public Sub New()
        End Sub

        Public Sub New(ByVal list As List(Of T))
            MyBase.New(list)
        End Sub

        Public ReadOnly Property IsDirty As Boolean
            Get
                Return _isDirty
            End Get
        End Property

        Protected Sub SetDirty(ByVal isDirty As Boolean)
            _isDirty = isDirty
        End Sub

        Protected Function ForceDirtyCheck() As Boolean
            Return GetChanges().Count > 0
        End Function

        Public MustOverride Sub CancelChanges()

        ''' <summary>
        ''' The new and the changed items.
        ''' </summary>
        Public Function GetChanges() As List(Of T)
            Return Items.Where(Function(item) item.IsNew OrElse item.IsDirty).ToList()
        End Function

        Public Sub SaveChanges()
            For Each item As T In GetChanges()
                Dim editable = TryCast(item, EditableDataType)
                If editable IsNot Nothing Then editable.Save(Nothing)
            Next
            SetDirty(False)
        End Sub

        Public Function FindIndexByPrimaryKey(ByVal primaryKey As Integer) As Integer
            For i As Integer = 0 To Count - 1
                If Me(i).PrimaryKey = primaryKey Then Return i
            Next
            Return -1
        End Function

        Public Function FindItemByPrimaryKey(ByVal primaryKey As Integer) As T
            Dim index As Integer = FindIndexByPrimaryKey(primaryKey)
            Return If(index < 0, Nothing, Me(index))
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            Dim editable = TryCast(item, EditableDataType)
            If item.IsNew Then
                SetDirty(True)
            ElseIf editable IsNot Nothing Then
                editable.SaveOriginalValues()
            End If
            MyBase.InsertItem(index, item)
        End Sub

    End Class

End Namespace
