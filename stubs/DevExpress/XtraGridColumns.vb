' Stand-in for DevExpress.XtraGrid.Columns (GridColumn and its sort/filter/options types) of the DevExpress WinForms suite.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Columns

    ''' <summary>One column: shows the row property named FieldName. Hidden columns (Visible False)
    ''' are still readable through the view.</summary>
    Public Class GridColumn
        Inherits Component
        Private _view As ColumnView
        Private _fieldName, _caption As String
        Private _visible As Boolean, _visibleIndex As Integer = -1, _width As Integer = 75
        Private _edit As DevExpress.XtraEditors.Repository.RepositoryItem
        Private _filter As New ColumnFilterInfo()
        Public Property Name As String
        Public Property ToolTip As String
        Public Property MinWidth As Integer = 20
        Public Property MaxWidth As Integer
        Public ReadOnly Property AppearanceHeader As New AppearanceObject
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public ReadOnly Property OptionsColumn As New GridColumnOptions
        Public ReadOnly Property OptionsFilter As New GridColumnFilterOptions
        Public ReadOnly Property OptionsEditForm As New GridColumnEditFormOptions
        Public ReadOnly Property Summary As GridSummaryItemCollection

        Public Sub New()
            AppearanceHeader.Font = System.Windows.Forms.Control.DefaultFont
            Summary = New GridSummaryItemCollection(Me)
            AddHandler AppearanceHeader.Changed, AddressOf AppearanceChanged
            AddHandler AppearanceCell.Changed, AddressOf AppearanceChanged
        End Sub

        Private Sub AppearanceChanged(sender As Object, e As EventArgs)
            Changed()
        End Sub

        Private Sub Changed()
            If _view IsNot Nothing Then _view.OnColumnsChanged()
        End Sub

        Public ReadOnly Property View As ColumnView
            Get
                Return _view
            End Get
        End Property

        Friend Sub SetView(view As ColumnView)
            _view = view
        End Sub

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = value : Changed()
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value : Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Changed()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value : Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value : Changed()
            End Set
        End Property

        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return _edit
            End Get
            Set(value As DevExpress.XtraEditors.Repository.RepositoryItem)
                _edit = value : Changed()
            End Set
        End Property

        Public ReadOnly Property ColumnEditName As String
            Get
                Return If(_edit Is Nothing, "", _edit.Name)
            End Get
        End Property

        ''' <summary>Row filter of this column; New ColumnFilterInfo() clears it.</summary>
        Public Property FilterInfo As ColumnFilterInfo
            Get
                Return _filter
            End Get
            Set(value As ColumnFilterInfo)
                _filter = If(value, New ColumnFilterInfo())
                If _view IsNot Nothing Then _view.RefreshData()
            End Set
        End Property

        ''' <summary>The first summary item, created (type None) when there is none.</summary>
        Public ReadOnly Property SummaryItem As GridSummaryItem
            Get
                If Summary.Count = 0 Then Summary.Add(New GridColumnSummaryItem())
                Return Summary(0)
            End Get
        End Property

        ''' <summary>Header text: Caption, or FieldName split at its capitals.</summary>
        Friend Function GetCaption() As String
            If Not String.IsNullOrEmpty(_caption) Then Return _caption
            Return Regex.Replace(If(_fieldName, ""), "(?<=[a-z0-9])(?=[A-Z])", " ")
        End Function
    End Class

    Public Class GridColumnOptions
        Public Property AllowEdit As Boolean = True
        Public Property AllowFocus As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowShowHide As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
        Public Property FixedWidth As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property ShowCaption As Boolean = True
    End Class

    Public Class GridColumnFilterOptions
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AutoFilterCondition As AutoFilterCondition
    End Class

    Public Class GridColumnEditFormOptions
        Public Property Visible As DefaultBoolean = DefaultBoolean.Default
    End Class

    ''' <summary>
    ''' Only Default and Contains exist here. DevExpress's AutoFilterCondition also offers
    ''' conditions such as Like, Equals and BeginsWith.
    ''' </summary>
    Public Enum AutoFilterCondition
        [Default]
        Contains
    End Enum

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly _view As ColumnView
        Friend Sub New(view As ColumnView)
            _view = view
        End Sub
        Public Sub AddRange(columns As GridColumn())
            For Each c As GridColumn In columns
                Add(c)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.SetView(_view)
            MyBase.InsertItem(index, item)
            _view.OnColumnsChanged()
        End Sub
    End Class

    Public Class GridSummaryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridSummaryItem)
        Private ReadOnly _column As GridColumn
        Friend Sub New(column As GridColumn)
            _column = column
        End Sub
        Public Sub AddRange(items As GridSummaryItem())
            For Each i As GridSummaryItem In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridSummaryItem)
            item.OwnerColumn = _column
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class GridColumnSortInfo
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As DevExpress.Data.ColumnSortOrder
        Public Sub New(column As GridColumn, sortOrder As DevExpress.Data.ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub
    End Class

    ''' <summary>GridView.SortInfo: rows are ordered by these columns, first one first.</summary>
    Public Class GridColumnSortInfoCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumnSortInfo)
        Private ReadOnly _view As ColumnView
        Friend Sub New(view As ColumnView)
            _view = view
        End Sub
        Public Sub AddRange(sortInfos As GridColumnSortInfo())
            For Each i As GridColumnSortInfo In sortInfos
                Items.Add(i)
            Next
            _view.RefreshData()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumnSortInfo)
            MyBase.InsertItem(index, item)
            _view.RefreshData()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _view.RefreshData()
        End Sub
    End Class

    ''' <summary>Column filter "[Field] = 'literal'" (or &lt;&gt;, or an unquoted literal); empty = no filter.</summary>
    Public Class ColumnFilterInfo
        Private Shared ReadOnly Syntax As New Regex("^\s*\[(?<f>[^\]]+)\]\s*(?<op><>|=)\s*(?:'(?<v>(?:[^']|'')*)'|(?<v>\S+))\s*$")
        Public ReadOnly Property FilterString As String

        Public Sub New()
            FilterString = ""
        End Sub

        Public Sub New(filterString As String)
            Me.FilterString = If(filterString, "")
        End Sub

        Friend ReadOnly Property IsEmpty As Boolean
            Get
                Return FilterString.Trim().Length = 0
            End Get
        End Property

        Friend Function Matches(row As Object) As Boolean
            Dim m As Match = Syntax.Match(FilterString)
            ' A filter string that is not exactly one "[Field] = value" or "[Field] <> value" test
            ' keeps every row here. DevExpress parses its full criteria language, with And, Or,
            ' other comparisons and functions. For example, "[Qty] > 5" filters nothing in this
            ' stub.
            If IsEmpty OrElse Not m.Success Then Return True
            Dim eq As Boolean = GridDataHelper.ValuesEqual(GridDataHelper.GetValue(row, m.Groups("f").Value), m.Groups("v").Value.Replace("''", "'"))
            Return If(m.Groups("op").Value = "=", eq, Not eq)
        End Function
    End Class

End Namespace
