Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace Support.Base

    ''' <summary>
    ''' Data class with a life-cycle: Load reads the row and keeps a snapshot of it, the snapshot
    ''' is what RevertToLoadedData restores and what an update sends as the original values, and
    ''' Save inserts a new object or updates a loaded one.
    ''' </summary>
    Public MustInherit Class EditableDataType
        Inherits DataType
        Implements IEditableObject

        Protected _originallyLoadedData As Object
        Private _editData As Object

        Protected MustOverride Sub InternalRead()
        Protected MustOverride Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
        Protected MustOverride Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
        Protected MustOverride Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
        Protected MustOverride Sub RestoreOriginalValues(ByVal obj As Object)

        Protected ReadOnly Property LoadedData As Object
            Get
                Return _originallyLoadedData
            End Get
        End Property

        Public Sub Load()
            InternalRead()
            SaveOriginalValues()
        End Sub

        Protected Sub StoreLoadedData(ByVal data As Object)
            _originallyLoadedData = data
        End Sub

        ''' <summary>
        ''' Keeps a copy of the current values as the loaded data and marks the object clean.
        ''' </summary>
        Protected Friend Sub SaveOriginalValues()
            StoreLoadedData(MemberwiseClone())
            SetDirtyFlag(False)
        End Sub

        Public Sub RevertToLoadedData()
            RestoreOriginalValues(_originallyLoadedData)
            SetDirtyFlag(False)
        End Sub

        ''' <summary>
        ''' Inserts a new object or updates a loaded one, then takes the saved values as loaded.
        ''' </summary>
        Friend Sub Save(ByVal existingTransaction As SqlTransaction)
            If IsNew Then
                InternalInsert(existingTransaction)
            Else
                InternalUpdate(existingTransaction)
            End If
            SaveOriginalValues()
        End Sub

        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If _editData Is Nothing Then _editData = MemberwiseClone()
        End Sub

        Public Sub EndEdit() Implements IEditableObject.EndEdit
            _editData = Nothing
        End Sub

        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            If _editData IsNot Nothing Then RestoreOriginalValues(_editData)
            _editData = Nothing
        End Sub

    End Class

End Namespace
