Imports System.ComponentModel
Imports PayrollDirectDeposit.Support.Base.Classes
Imports PayrollDirectDeposit.Support.Base.Interfaces

Namespace Support.Base.Generics


#Region " Comparer Class "

#End Region

  ''' <summary>
  ''' Base list that grids can sort by one or several columns and filter by one property, then undo
  ''' either. The items before the first sort or filter are copied into _originalCollection, and
  ''' undoing rebuilds the list from that copy.
  ''' </summary>
  Public MustInherit Class CollectionAdvanced(Of T As DataType)

    Inherits Collection(Of T)
    Implements IBindingListView

#Region " Private Members "

    Private _sorted As Boolean = False 'Keeps status of the collection being sorted
    Private _filtered As Boolean = False 'Keeps status of the collection being filtered
    Private _sortDirection As System.ComponentModel.ListSortDirection = ListSortDirection.Ascending
    Private _sortProperty As PropertyDescriptor = Nothing
    ''' <summary>
    ''' Snapshot of the items before the first sort or filter. An empty snapshot means no view is
    ''' applied; sorting and filtering share this one snapshot.
    ''' </summary>
    Protected _originalCollection As List(Of T) = New List(Of T)
    Private _sortDescriptions As ListSortDescriptionCollection = New ListSortDescriptionCollection
    Private _filterString As String = Nothing

#End Region

#Region " Contructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal list As System.Collections.Generic.List(Of T))
      MyBase.New(list)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Checks to see if the list is in a read-only state, used to determine if
    ''' the list can be edited/saved to the database.
    ''' </summary>
    ''' <returns>Boolean value of the editing state.</returns>
    ''' <remarks></remarks>
    Private Function IsEditable() As Boolean

      Dim editable As Boolean

      ' True here means the list may be edited. It is False whenever a sort or filter is applied.
      If _sorted OrElse _filtered Then
        editable = False
      Else
        editable = True
      End If

      Return editable

    End Function

#Region " Interface Implementations "

    Public Overloads Property AllowNew() As Boolean Implements System.ComponentModel.IBindingList.AllowNew
      Get
        ' Reports False while a view is applied, even if the stored flag is True. The setter only
        ' changes the stored flag.
        Return IsEditable() And MyBase.AllowNew
      End Get
      Set(ByVal value As Boolean)
        MyBase.AllowNew = value
      End Set
    End Property

    Public Overloads Property AllowRemove() As Boolean Implements System.ComponentModel.IBindingList.AllowRemove
      Get
        Return IsEditable() And MyBase.AllowRemove
      End Get
      Set(ByVal value As Boolean)
        MyBase.AllowRemove = value
      End Set
    End Property

#End Region

#End Region

#Region " Implements IBindingList.Sort "

    ''' <summary>
    ''' Re-write this method to apply no type sorting to the Items collection
    ''' </summary>
    ''' <param name="prop">The property that has a value on which the sorting is applied.</param>
    ''' <param name="direction">The direction of the sort.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)

      ' Stored so that SortPropertyCore and SortDirectionCore report the single-column sort.
      _sortProperty = prop
      _sortDirection = direction

      Dim comparer As New Comparer(Of T)(prop, direction)
      ApplySortInternal(comparer)

    End Sub

#End Region

#Region " Implements DevEx Sort "

    Public ReadOnly Property SortDescriptions() As ListSortDescriptionCollection Implements System.ComponentModel.IBindingListView.SortDescriptions
      Get
        Return _sortDescriptions
      End Get
    End Property

    Public Sub ApplySort(ByVal sorts As System.ComponentModel.ListSortDescriptionCollection) Implements System.ComponentModel.IBindingListView.ApplySort

      ' A multi-column sort has no single property, so SortPropertyCore reports Nothing.
      _sortProperty = Nothing
      _sortDescriptions = sorts

      Dim comparer As New Comparer(Of T)(sorts)

      ApplySortInternal(comparer)

    End Sub

    Public ReadOnly Property SupportsAdvancedSorting() As Boolean Implements System.ComponentModel.IBindingListView.SupportsAdvancedSorting
      Get
        Return True
      End Get
    End Property

    Public Sub RemoveSort() Implements System.ComponentModel.IBindingListView.RemoveSort
      RemoveSortCore()
    End Sub

#End Region

#Region " SortCore Overrides "

    ''' <summary>
    ''' Always supports sorting
    ''' </summary>
    ''' <returns>True</returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
      Get
        Return True
      End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
      Get
        Return _sorted
      End Get
    End Property

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
      Get
        Return _sortDirection
      End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
      Get
        Return _sortProperty
      End Get
    End Property

    ''' <summary>
    ''' Remove sroting
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub RemoveSortCore()

      If _sorted Then
        ' Rebuilds the list in its order from before the first sort or filter, then sends one
        ' reset so grids reload. While a filter is applied, only its rows come back and the
        ' snapshot stays for RemoveFilter.
        If _filtered Then
          UpdateFilter()
        Else
          Clear()

          Dim item As T
          For Each item In _originalCollection 'Revert back to the original list
            Add(item)
          Next

          _originalCollection.Clear()
        End If
        _sortProperty = Nothing
        _sorted = False
        AllowNew = True
        AllowRemove = True
        OnListChanged(resetEvent)
      End If

    End Sub

#End Region

#Region " Filter Implementations "

    Public ReadOnly Property SupportsFiltering() As Boolean Implements System.ComponentModel.IBindingListView.SupportsFiltering
      Get
        Return True
      End Get
    End Property

    ''' <summary>
    ''' Holds/store the filter string
    ''' This method keeps compatibility with old code
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Filter() As String Implements System.ComponentModel.IBindingListView.Filter
      Get
        Return _filterString
      End Get
      Set(ByVal value As String)
        ' A null or empty filter undoes filtering instead of parsing.
        If String.IsNullOrEmpty(value) Then
          RemoveFilter()
        Else
          _filterString = value.Trim
          ' Flagged only once the filter applied, so a refused filter leaves nothing to undo.
          UpdateFilter()
          _filtered = True
        End If
      End Set
    End Property

    ''' <summary>
    ''' Remove filter string
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RemoveFilter() Implements System.ComponentModel.IBindingListView.RemoveFilter

      If _filtered Then 'Only undo filtering if really filtered
        _filterString = Nothing
        _filtered = False
        ' Restoring the snapshot also drops any sort, so the sort state is cleared with the
        ' filter.
        _sorted = False
        _sortDescriptions = Nothing
        _sortProperty = Nothing

        Clear()

        For Each item As T In _originalCollection 'Revert back to the original list
          Add(item)
        Next

        _originalCollection.Clear()
        AllowNew = True
        AllowRemove = True
      End If

    End Sub

#Region "Enums"

    Private Enum FilterComparisonType

      Equality
      [Like]

    End Enum

#End Region

#End Region

#Region " Filter Helpers "

    ''' <summary>
    ''' Prepare filter string results
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFilter()

      'parse filter components 
      Dim filterComparisonOperatorLocation As Int32
      Dim filterValueStartOffset As Int32
      Dim filterComparisonType As FilterComparisonType

      ' '=' is checked first. A filter holding both '=' and LIKE is treated as equality, and LIKE
      ' is found only in upper case.
      Dim indexOfEquality As Int32 = _filterString.IndexOf("="c)
      Dim indexOfLike As Int32 = _filterString.IndexOf("LIKE")

      ' An operator at position 0 leaves no property name, so it counts as not found and leads to
      ' NotSupportedException.
      If indexOfEquality > 0 Then
        filterComparisonType = FilterComparisonType.Equality
        filterComparisonOperatorLocation = indexOfEquality
        filterValueStartOffset = 1
      ElseIf indexOfLike > 0 Then
        filterComparisonType = FilterComparisonType.Like
        filterComparisonOperatorLocation = indexOfLike
        filterValueStartOffset = 4
      Else
        Throw New NotSupportedException("Unable to determine filter type")
      End If

      Dim filterPropertyName As String = _filterString.Substring(0, filterComparisonOperatorLocation).Trim
      ' For example, with "Name = 'Smith'" the operator is at 5, the name is "Name", and the raw
      ' value is "'Smith'".
      Dim filterValue As String = _filterString.Substring(filterComparisonOperatorLocation + filterValueStartOffset, _filterString.Length - filterComparisonOperatorLocation - filterValueStartOffset).Trim
      ' Drops the first and last character (the quotes), so "'Smith'" becomes "smith". The value
      ' must have at least two characters.
      filterValue = filterValue.Substring(1, filterValue.Length - 2).ToLowerInvariant
      ' "'%smi%'" becomes "smi". LIKE then matches any value containing it, which covers only
      ' leading and trailing wildcards.
      If filterComparisonType = FilterComparisonType.Like Then filterValue = filterValue.Trim("%"c)

      ' The name must match a property of T, or the filter is refused before the list changes. A
      ' null value reads as empty text.
      Dim filterPropertyDescriptor As PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(GetType(T))(filterPropertyName)
      If filterPropertyDescriptor Is Nothing Then Throw New NotSupportedException("Unable to find filter property")

      ' The snapshot is taken only once, so a new filter is applied to the full original list, not
      ' the current filtered rows.
      If _originalCollection.Count = 0 Then
        _originalCollection.AddRange(Me)
      End If

      Dim workingCollection As List(Of T) = _originalCollection
      ' Clear empties the visible items only. workingCollection is the snapshot, so the loop still
      ' sees every item.
      Clear()

      For Each item As T In workingCollection

        Dim isMatch As Boolean = False
        Dim value As String = Convert.ToString(filterPropertyDescriptor.GetValue(item)).ToLowerInvariant

        Select Case filterComparisonType
          Case FilterComparisonType.Equality
            isMatch = (value = filterValue)
          Case Else
            isMatch = (value.Contains(filterValue))
        End Select

        If isMatch Then
          Add(item)
        End If

      Next

      AllowNew = False
      AllowRemove = False

    End Sub

    ''' <summary>
    ''' Applies a new sort to the core collection
    ''' </summary>
    ''' <param name="comparer">The comparer used to sort the underlying list</param>
    ''' <remarks></remarks>
    Private Sub ApplySortInternal(ByVal comparer As Comparer(Of T))

      ' The first sort keeps the unsorted order so RemoveSort can restore it.
      If _originalCollection.Count = 0 Then
        _originalCollection.AddRange(Me)
      End If

      Dim itemsList As List(Of T) = CType(Items, List(Of T))
      If itemsList IsNot Nothing Then
        ' Sorts the underlying list in place, so no per-item change events are raised. The single
        ' reset below updates bound grids.
        itemsList.Sort(comparer)
        _sorted = True
        AllowNew = False
        AllowRemove = False
        OnListChanged(resetEvent)
      End If

    End Sub


#End Region

  End Class

#Region " Editable Parent List "

  ''' <summary>
  ''' List of editable items that becomes dirty when any child does. It listens to each child's
  ''' DirtyChanged event.
  ''' </summary>
  Public Class EditableCollectionAdvanced(Of T As EditableDataType)

    Inherits CollectionAdvanced(Of T)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal list As System.Collections.Generic.List(Of T))
      MyBase.New(list)

      Dim hasDirtyChildren As Boolean = False

      For Each item As T In list
        ' The list starts dirty if any supplied item is already dirty.
        If Not hasDirtyChildren AndAlso item.IsDirty Then
          hasDirtyChildren = True
        End If
        AddHandler item.DirtyChanged, AddressOf HandleItemDirtyChanged
      Next

      If hasDirtyChildren Then
        SetDirty(True)
      End If

    End Sub

#End Region

#Region " Add Methods "

    ''' <summary>
    ''' Method to handle adding a child item
    ''' Needed so we can detect when the child's state changes to dirty
    ''' so it can mark the collection as dirty
    ''' </summary>
    ''' <param name="itemObj">The child object being added.</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal itemObj As T)

      ' Wired before the base add, so the item's later dirty changes reach this list.
      AddHandler itemObj.DirtyChanged, AddressOf HandleItemDirtyChanged

      MyBase.Add(itemObj)

    End Sub

    ''' <summary>
    ''' Override so child's DirtyChanged event wiring can happen
    ''' </summary>
    ''' <returns>The new child object</returns>
    ''' <remarks></remarks>
    Protected Overrides Function AddNewCore() As Object

      Dim newCollectionItem As T = CType(MyBase.AddNewCore(), T)

      ' Rows created by a grid need the same wiring as items added through Add.
      AddHandler newCollectionItem.DirtyChanged, AddressOf HandleItemDirtyChanged

      Return newCollectionItem

    End Function

#End Region

#Region " Delete Methods "

    ''' <summary>
    ''' Revert all child object changes and remove the dirty flag.
    ''' </summary>
    ''' <remarks></remarks>
    Public NotOverridable Overrides Sub CancelChanges()

      ' While a sort or filter is applied the snapshot holds every item, hidden ones included.
      Dim changes As List(Of T) = If(_originalCollection.Count = 0, GetChanges(), _originalCollection.FindAll(Function(item) item.IsNew OrElse item.IsDirty))

      SyncLock changes
        For Each item As T In changes
          ' New items are removed entirely. Their handler is detached first so they no longer
          ' affect this list's dirty state.
          If item.IsNew Then
            RemoveHandler item.DirtyChanged, AddressOf HandleItemDirtyChanged
            ' Removed from the snapshot too, so undoing a sort or filter does not bring it back. A
            ' hidden item is not in Items, so Remove leaves Items as it is.
            _originalCollection.Remove(item)
            Items.Remove(item)
          Else
            item.RevertToLoadedData()
          End If
        Next
      End SyncLock

      SetDirty(False)
      ' Items was changed directly, bypassing RemoveItem, so one reset makes bound grids reload.
      OnListChanged(resetEvent)

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub HandleItemDirtyChanged(ByVal isDirtyObj As Boolean)

      If isDirtyObj Then 'Some child object state is dirty, so mark set this object dirty
        SetDirty(True)
      Else
        ' A child turning clean doesn't mean every child is clean. When this list is dirty, all
        ' children are rechecked.
        If isDirtyObj <> IsDirty Then
          SetDirty(ForceDirtyCheck())
        End If
      End If

    End Sub

#End Region

  End Class

#End Region

End Namespace
