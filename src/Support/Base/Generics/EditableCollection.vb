Option Explicit On
Option Strict On

Namespace Support.Base.Generics
    ''' <summary>
    ''' Items report their own dirty state, and the collection listens to each item's DirtyChanged
    ''' so its own flag follows them.
    ''' </summary>
    Public MustInherit Class EditableCollection(Of T As EditableDataType)
        Inherits Collection(Of T)

#Region " Constructor(s) "
        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Constructor that takes a generic list to populate the collection from
        ''' </summary>
        Public Sub New(ByVal list As List(Of T))
            MyBase.New(list)

            ' The collection is marked dirty once if any loaded item is already dirty. A list of
            ' only clean items leaves it clean.
            Dim isDirtyFlag As Boolean = False
            For Each item As T In list
                If (Not isDirtyFlag AndAlso item.IsDirty) Then isDirtyFlag = True
                AddHandler item.DirtyChanged, AddressOf Me.HandleItemDirtyChanged
            Next

            If (isDirtyFlag) Then SetDirty(True)

        End Sub
#End Region


#Region " Adds / Deletes "
        ''' <summary>
        ''' Adds a new item to the collection
        ''' </summary>
        ''' <param name="itemObj"></param>
        Public Overloads Sub Add(ByVal itemObj As T)

            ' Every added item must be hooked, or its changes would never reach the collection's
            ' dirty flag.
            AddHandler itemObj.DirtyChanged, AddressOf Me.HandleItemDirtyChanged
            MyBase.Add(itemObj)

        End Sub
        ''' <summary>
        ''' Adds a new child to the collection
        ''' </summary>
        Protected Overrides Function AddNewCore() As Object

            Dim item As T = DirectCast(MyBase.AddNewCore(), T)
            AddHandler item.DirtyChanged, AddressOf Me.HandleItemDirtyChanged
            ' A newly created item is an unsaved change, so the collection becomes dirty at once.
            SetDirty(True)
            Return item

        End Function
        ''' <summary>
        ''' Cancels Changes made this edit session
        ''' </summary>
        Public NotOverridable Overrides Sub CancelChanges()
            ' New items never existed in the loaded data, so they are unhooked and removed.
            ' Existing items are reverted in place.
            Dim changeList As List(Of T) = GetChanges()
            SyncLock (changeList)
                For Each item As T In changeList
                    If item.IsNew Then
                        RemoveHandler item.DirtyChanged, AddressOf Me.HandleItemDirtyChanged
                        Items.RemoveAt(Items.IndexOf(item))
                    Else
                        item.RevertToLoadedData()
                    End If

                Next
            End SyncLock

            ' Once the changes are undone nothing is pending, so the flag is cleared directly.
            SetDirty(False)
            ' Items was changed directly, bypassing RemoveItem, so one reset makes bound grids reload.
            OnListChanged(resetEvent)
        End Sub
#End Region

#Region " Handle Item Changes "

        ''' <summary>
        ''' Gets notification that the status of the collection has changed
        ''' </summary>
        Private Sub HandleItemDirtyChanged(ByVal isDirtyFlag As Boolean)
            ' One dirty item makes the collection dirty at once. One clean item cannot clear the
            ' flag by itself, so the whole collection is checked again first.
            If isDirtyFlag <> Me.IsDirty Then
                If isDirtyFlag = False Then
                    ' The item is reporting it is not dirty... verify the rest of the collection as well
                    isDirtyFlag = ForceDirtyCheck() ' re-verify dirty or not
                    If isDirtyFlag = Me.IsDirty Then Return ' If the state has not changed then just leave
                End If

                SetDirty(isDirtyFlag)
            End If
        End Sub

#End Region
    End Class
End Namespace
