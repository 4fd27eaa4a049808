' Stand-in for DevExpress.XtraGrid.Views (BaseView, ColumnView, GridView, their options, event args and view info) of the DevExpress WinForms suite.
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevExpress.XtraGrid.Views.Base

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Private _grid As GridControl
        Friend InitCount As Integer
        Public Property Name As String

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                If value Is _grid Then Return
                _grid = value
                OnGridControlChanged()
            End Set
        End Property

        Friend ReadOnly Property IsInitializing As Boolean
            Get
                Return InitCount > 0 OrElse (_grid IsNot Nothing AndAlso _grid.InitCount > 0)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            InitCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            InitCount -= 1
            If InitCount = 0 Then OnInitEnded()
        End Sub

        Friend MustOverride Sub OnGridControlChanged()
        Friend MustOverride Sub OnDataSourceChanged()
        Friend MustOverride Sub OnInitEnded()
        Public MustOverride Sub Invalidate()
    End Class

    Public MustInherit Class ColumnView
        Inherits BaseView
        Public ReadOnly Property Columns As GridColumnCollection
        Public Sub New()
            Columns = New GridColumnCollection(Me)
        End Sub
        Friend MustOverride Sub OnColumnsChanged()
        Public MustOverride Sub RefreshData()
    End Class

    Public Class BaseViewCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseView)
        Public Sub AddRange(views As BaseView())
            For Each v As BaseView In views
                If Not Contains(v) Then Add(v)
            Next
        End Sub
    End Class

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
    End Class

    Public Enum ScrollVisibility
        Auto
        Always
        Never
    End Enum

    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

End Namespace

Namespace DevExpress.XtraGrid.Views.Base.ViewInfo

    Public Class BaseViewInfo
        Public ReadOnly Property View As BaseView
        Public Sub New(view As BaseView)
            Me.View = view
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum

    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
    End Class

    Public Class GridOptionsBehavior
        Public Property [ReadOnly] As Boolean
        Public Property Editable As Boolean = True
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
    End Class

    Public Class GridOptionsCustomization
        Public Property AllowFilter As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowGroup As Boolean = True
    End Class

    Public Class GridOptionsFilter
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
    End Class

    Public Class GridOptionsSelection
        Friend View As BaseView
        Private _enable As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean
            Get
                Return _enable
            End Get
            Set(value As Boolean)
                _enable = value
                If View IsNot Nothing Then View.Invalidate()
            End Set
        End Property
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property FocusedRow As New AppearanceObject
        Public ReadOnly Property HideSelectionRow As New AppearanceObject
        Public ReadOnly Property FocusedCell As New AppearanceObject
        Public ReadOnly Property SelectedRow As New AppearanceObject
        Public ReadOnly Property ViewCaption As New AppearanceObject
        Friend ReadOnly Property All As AppearanceObject()
            Get
                Return {Row, FocusedRow, HideSelectionRow, FocusedCell, SelectedRow, ViewCaption}
            End Get
        End Property
    End Class

    Public Class FooterCellInfoArgs
        Public Property DisplayText As String
    End Class

    Public Class FooterCellCustomDrawEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Info As New FooterCellInfoArgs
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public Property Handled As Boolean
        Public Sub New(column As GridColumn, text As String, g As Graphics, bounds As Rectangle)
            Me.Column = column
            Info.DisplayText = text
            Graphics = g
            Me.Bounds = bounds
        End Sub
    End Class

    ''' <summary>A header being painted; InnerElements are its caption parts (clear them for a bare background).</summary>
    Public Class HeaderObjectInfoArgs
        Public ReadOnly Property InnerElements As New List(Of Object)
        Friend ReadOnly PaintArgs As DataGridViewCellPaintingEventArgs
        Friend Sub New(e As DataGridViewCellPaintingEventArgs)
            PaintArgs = e
            InnerElements.Add(e.FormattedValue)
        End Sub
    End Class

    Public Class HeaderObjectPainter
        Public Sub DrawObject(info As HeaderObjectInfoArgs)
            Dim e As DataGridViewCellPaintingEventArgs = info.PaintArgs
            e.PaintBackground(e.ClipBounds, False)
            If info.InnerElements.Count > 0 Then e.PaintContent(e.ClipBounds)
        End Sub
    End Class

    Public Class ColumnHeaderCustomDrawEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Graphics As Graphics
        ''' <summary>In GridControl client coordinates.</summary>
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Info As HeaderObjectInfoArgs
        Public ReadOnly Property Painter As New HeaderObjectPainter
        Public Property Handled As Boolean
        Public Sub New(column As GridColumn, g As Graphics, bounds As Rectangle, info As HeaderObjectInfoArgs)
            Me.Column = column
            Graphics = g
            Me.Bounds = bounds
            Me.Info = info
        End Sub
    End Class

    ''' <summary>The grid view: keeps the bound list, the row order (handles 0..RowCount-1 over the
    ''' sorted, filtered rows) and the focused row, and drives the GridControl's DataGridView
    ''' (virtual mode, values read on every paint) and footer.</summary>
    Public Class GridView
        Inherits ColumnView

        Public Event FocusedRowChanged As EventHandler(Of FocusedRowChangedEventArgs)
        Public Event CustomDrawFooterCell As EventHandler(Of FooterCellCustomDrawEventArgs)
        Public Event CustomDrawColumnHeader As EventHandler(Of ColumnHeaderCustomDrawEventArgs)
        Public Event CustomSummaryCalculate As EventHandler(Of CustomSummaryEventArgs)
        Public Event MouseUp As MouseEventHandler

        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public ReadOnly Property FormatConditions As StyleFormatConditionCollection
        Public ReadOnly Property SortInfo As GridColumnSortInfoCollection
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property VertScrollVisibility As ScrollVisibility

        Private WithEvents _dgv As DataGridView
        Private WithEvents _footer As System.Windows.Forms.Control
        Private _list As System.Collections.IList
        Private _notifier As IBindingList
        Private _rows As New List(Of Integer)
        Private ReadOnly _shown As New List(Of GridColumn)
        Private _focused As Integer = DevExpress.XtraGrid.GridControl.InvalidRowHandle
        Private _focusedColumn As GridColumn
        Private _updateCount As Integer
        Private _syncing, _ownListChange As Boolean
        Private _editColumn As GridColumn, _editRow As Integer

        Public Sub New()
            FormatConditions = New StyleFormatConditionCollection(Me)
            SortInfo = New GridColumnSortInfoCollection(Me)
            OptionsSelection.View = Me
            For Each a As AppearanceObject In Appearance.All
                AddHandler a.Changed, Sub(s, e) Invalidate()
            Next
        End Sub

#Region " Attaching and layout "

        Friend Overrides Sub OnGridControlChanged()
            _dgv = If(GridControl Is Nothing, Nothing, GridControl.Grid)
            _footer = If(GridControl Is Nothing, Nothing, GridControl.Footer)
            If _dgv IsNot Nothing Then
                _dgv.VirtualMode = True
                ' The DataGridView is kept read-only, and check box cells are the only thing a
                ' user can change in this stub. DevExpress GridView edits the cells of any
                ' editable column in place.
                _dgv.ReadOnly = True
                _dgv.EditMode = DataGridViewEditMode.EditProgrammatically
                _dgv.AllowUserToAddRows = False
                _dgv.AllowUserToDeleteRows = False
                _dgv.AllowUserToResizeRows = False
                _dgv.AllowUserToOrderColumns = False
                _dgv.RowHeadersVisible = False
                _dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                _dgv.MultiSelect = False
                _dgv.BackgroundColor = SystemColors.Window
            End If
            OnDataSourceChanged()
            OnInitEnded()
        End Sub

        Friend Overrides Sub OnInitEnded()
            If _dgv Is Nothing OrElse IsInitializing Then Return
            _footer.Visible = OptionsView.ShowFooter
            RebuildColumns()
            RebuildRows(False, GetFocusedRow())
        End Sub

        Friend Overrides Sub OnColumnsChanged()
            If _dgv IsNot Nothing AndAlso Not IsInitializing Then
                RebuildColumns()
                SyncGrid()
            End If
        End Sub

        Private Function CanSort(c As GridColumn) As Boolean
            Return OptionsCustomization.AllowSort AndAlso c.OptionsColumn.AllowSort <> DefaultBoolean.False AndAlso Not TypeOf c.ColumnEdit Is RepositoryItemCheckEdit
        End Function

        Private Shared Function ToAlignment(h As HorzAlignment) As DataGridViewContentAlignment
            Select Case h
                Case HorzAlignment.Near : Return DataGridViewContentAlignment.MiddleLeft
                Case HorzAlignment.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case HorzAlignment.Far : Return DataGridViewContentAlignment.MiddleRight
            End Select
            Return DataGridViewContentAlignment.NotSet
        End Function

        ''' <summary>One DataGridView column per visible GridColumn, in VisibleIndex order.</summary>
        Private Sub RebuildColumns()
            _syncing = True
            Try
                _dgv.Columns.Clear()
                _shown.Clear()
                _dgv.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                For Each c As GridColumn In Columns.Where(Function(x) x.Visible).OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex))
                    Dim dc As DataGridViewColumn = If(TypeOf c.ColumnEdit Is RepositoryItemCheckEdit, New DataGridViewCheckBoxColumn(), CType(New DataGridViewTextBoxColumn(), DataGridViewColumn))
                    dc.Name = c.Name
                    dc.HeaderText = If(c.OptionsColumn.ShowCaption, c.GetCaption(), "")
                    dc.ToolTipText = c.ToolTip
                    dc.SortMode = If(CanSort(c), DataGridViewColumnSortMode.Programmatic, DataGridViewColumnSortMode.NotSortable)
                    dc.MinimumWidth = Math.Max(2, c.MinWidth)
                    dc.Width = Math.Max(dc.MinimumWidth, c.Width)
                    dc.FillWeight = Math.Max(1, c.Width)
                    dc.Resizable = If(c.OptionsColumn.AllowSize AndAlso Not c.OptionsColumn.FixedWidth, DataGridViewTriState.True, DataGridViewTriState.False)
                    If c.OptionsColumn.FixedWidth Then dc.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dc.HeaderCell.Style.Font = c.AppearanceHeader.Font
                    dc.HeaderCell.Style.Alignment = ToAlignment(c.AppearanceHeader.TextOptions.HAlignment)
                    If c.AppearanceCell.Font IsNot Nothing Then dc.DefaultCellStyle.Font = c.AppearanceCell.Font
                    dc.DefaultCellStyle.Alignment = ToAlignment(c.AppearanceCell.TextOptions.HAlignment)
                    _dgv.Columns.Add(dc)
                    _shown.Add(c)
                Next
            Finally
                _syncing = False
            End Try
        End Sub

        ''' <summary>Row count, sort glyphs and current cell of the DataGridView from the view state.</summary>
        Private Sub SyncGrid()
            If _dgv Is Nothing OrElse _shown.Count = 0 Then Return
            _syncing = True
            Try
                If _dgv.RowCount <> _rows.Count Then _dgv.RowCount = _rows.Count
                For i As Integer = 0 To _shown.Count - 1
                    If _dgv.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable Then Continue For
                    Dim shownColumn As GridColumn = _shown(i)
                    Dim s As GridColumnSortInfo = SortInfo.FirstOrDefault(Function(x) x.Column Is shownColumn)
                    _dgv.Columns(i).HeaderCell.SortGlyphDirection = If(s Is Nothing, SortOrder.None, If(s.SortOrder = ColumnSortOrder.Descending, SortOrder.Descending, SortOrder.Ascending))
                Next
                If IsValidRowHandle(_focused) AndAlso (_dgv.CurrentCell Is Nothing OrElse _dgv.CurrentCell.RowIndex <> _focused) Then
                    _dgv.CurrentCell = _dgv(If(_dgv.CurrentCell Is Nothing, 0, _dgv.CurrentCell.ColumnIndex), _focused)
                End If
            Catch ex As InvalidOperationException
            Finally
                _syncing = False
            End Try
            _dgv.Invalidate()
            _footer.Invalidate()
        End Sub

#End Region

#Region " Data and rows "

        Friend Overrides Sub OnDataSourceChanged()
            If _notifier IsNot Nothing Then RemoveHandler _notifier.ListChanged, AddressOf List_Changed
            _list = GridDataHelper.ResolveList(If(GridControl Is Nothing, Nothing, GridControl.DataSource))
            _notifier = TryCast(_list, IBindingList)
            If _notifier IsNot Nothing Then AddHandler _notifier.ListChanged, AddressOf List_Changed
            RebuildRows(True, Nothing)
        End Sub

        Private Sub List_Changed(sender As Object, e As ListChangedEventArgs)
            If _ownListChange Then Return
            If e.ListChangedType = ListChangedType.ItemChanged Then Invalidate() Else RefreshData()
        End Sub

        ''' <summary>Recomputes the filtered, sorted row order; focus stays on keep when it is still
        ''' shown, otherwise on the same handle (row 0 when newSource).</summary>
        Private Sub RebuildRows(newSource As Boolean, keep As Object)
            Dim rows As New List(Of Integer)
            If _list IsNot Nothing Then
                Dim filters As List(Of GridColumn) = Columns.Where(Function(c) Not c.FilterInfo.IsEmpty).ToList()
                For i As Integer = 0 To _list.Count - 1
                    Dim row As Object = _list(i)
                    If filters.All(Function(c) c.FilterInfo.Matches(row)) Then rows.Add(i)
                Next
                If SortInfo.Count > 0 Then rows = rows.OrderBy(Function(i) i, Comparer(Of Integer).Create(AddressOf CompareRows)).ToList()
            End If
            _rows = rows
            Dim handle As Integer = DevExpress.XtraGrid.GridControl.InvalidRowHandle
            If rows.Count > 0 Then
                Dim k As Integer = If(keep Is Nothing, -1, rows.FindIndex(Function(i) _list(i) Is keep))
                handle = If(newSource, 0, If(k >= 0, k, Math.Min(Math.Max(_focused, 0), rows.Count - 1)))
            End If
            Dim old As Integer = _focused
            _focused = handle
            SyncGrid()
            If old <> handle OrElse (handle >= 0 AndAlso (newSource OrElse GetRow(handle) IsNot keep)) Then
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(old, handle))
            End If
        End Sub

        Private Function CompareRows(a As Integer, b As Integer) As Integer
            For Each s As GridColumnSortInfo In SortInfo
                Dim r As Integer = GridDataHelper.Compare(GridDataHelper.GetValue(_list(a), s.Column.FieldName), GridDataHelper.GetValue(_list(b), s.Column.FieldName))
                If r <> 0 Then Return If(s.SortOrder = ColumnSortOrder.Descending, -r, r)
            Next
            Return 0
        End Function

        Friend Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < _rows.Count AndAlso _list IsNot Nothing AndAlso _rows(rowHandle) < _list.Count
        End Function

        ''' <summary>The bound list, in list order.</summary>
        Public ReadOnly Property DataSource As Object
            Get
                Return _list
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        ''' <summary>No grouping, so data row i has handle i.</summary>
        Public Function GetRowHandle(dataRowIndex As Integer) As Integer
            Return dataRowIndex
        End Function

        Public Function GetRow(rowHandle As Integer) As Object
            Return If(IsValidRowHandle(rowHandle), _list(_rows(rowHandle)), Nothing)
        End Function

        Public Function GetFocusedRow() As Object
            Return GetRow(_focused)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            Return GridDataHelper.GetValue(GetRow(rowHandle), column.FieldName)
        End Function

        Public Function GetFocusedRowCellValue(column As GridColumn) As Object
            Return GetRowCellValue(_focused, column)
        End Function

        ''' <summary>Writes the bound property named by column.FieldName, converting the value to its type.</summary>
        Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing OrElse column Is Nothing Then Return
            GridDataHelper.SetValue(row, column.FieldName, value)
            RefreshRow(rowHandle)
        End Sub

        Public Sub SetFocusedRowCellValue(column As GridColumn, value As Object)
            SetRowCellValue(_focused, column, value)
        End Sub

        Public Property FocusedRowHandle As Integer
            Get
                Return _focused
            End Get
            Set(value As Integer)
                ' Handles outside 0..RowCount-1 are ignored, so negative handles are never focused
                ' here. DevExpress uses negative handles for group rows and the new item row.
                If Not IsValidRowHandle(value) OrElse value = _focused Then Return
                Dim old As Integer = _focused
                _focused = value
                SyncGrid()
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(old, value))
            End Set
        End Property

        ''' <summary>Value of the focused cell (the in-place editor's while it is being toggled).</summary>
        Public ReadOnly Property FocusedValue As Object
            Get
                If _editColumn IsNot Nothing AndAlso _editColumn Is _focusedColumn Then Return DirectCast(_editColumn.ColumnEdit, RepositoryItemCheckEdit).InplaceEditor.Checked
                Return GetRowCellValue(_focused, _focusedColumn)
            End Get
        End Property

        Public Sub RefreshRow(rowHandle As Integer)
            If _dgv Is Nothing OrElse _updateCount > 0 Then Return
            If rowHandle >= 0 AndAlso rowHandle < _dgv.RowCount Then _dgv.InvalidateRow(rowHandle)
            _footer.Invalidate()
        End Sub

        Public Overrides Sub RefreshData()
            If _updateCount = 0 Then RebuildRows(False, GetFocusedRow())
        End Sub

        Public Sub BeginDataUpdate()
            _updateCount += 1
        End Sub

        Public Sub EndDataUpdate()
            _updateCount = Math.Max(0, _updateCount - 1)
            RefreshData()
        End Sub

        ''' <summary>Posts the in-place editor's value to the focused row and repaints it.</summary>
        Public Sub UpdateCurrentRow()
            If _editColumn IsNot Nothing Then SetRowCellValue(_editRow, _editColumn, DirectCast(_editColumn.ColumnEdit, RepositoryItemCheckEdit).InplaceEditor.Checked)
            RefreshRow(_focused)
        End Sub

        ''' <summary>Removes the row's object from the bound list; invalid handles are ignored.</summary>
        Public Sub DeleteRow(rowHandle As Integer)
            If Not IsValidRowHandle(rowHandle) Then Return
            Dim keep As Object = GetFocusedRow()
            _ownListChange = True
            Try
                _list.RemoveAt(_rows(rowHandle))
            Finally
                _ownListChange = False
            End Try
            RebuildRows(False, keep)
        End Sub

#End Region

#Region " Painting, hit testing, editing "

        Public Overrides Sub Invalidate()
            If _dgv Is Nothing Then Return
            _dgv.Invalidate()
            _footer.Invalidate()
        End Sub

        Public Sub InvalidateColumnHeader(column As GridColumn)
            If _dgv IsNot Nothing Then _dgv.Invalidate(New Rectangle(0, 0, _dgv.Width, _dgv.ColumnHeadersHeight + 1))
        End Sub

        Public Function Focus() As Boolean
            Return _dgv IsNot Nothing AndAlso _dgv.Focus()
        End Function

        Public Function GetViewInfo() As DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo
            Return New GridViewInfo(Me)
        End Function

        ''' <summary>Effective colours of a row: Row appearance, focused-row appearance, then
        ''' format conditions (over the focused colours only when HighPriority).</summary>
        Friend Sub GetRowColors(rowHandle As Integer, column As GridColumn, ByRef back As Color, ByRef fore As Color, ByRef selBack As Color, ByRef selFore As Color)
            back = If(Appearance.Row.BackColor.IsEmpty, SystemColors.Window, Appearance.Row.BackColor)
            fore = If(Appearance.Row.ForeColor.IsEmpty, SystemColors.WindowText, Appearance.Row.ForeColor)
            selBack = back : selFore = fore
            If OptionsSelection.EnableAppearanceFocusedRow Then
                selBack = If(Appearance.FocusedRow.BackColor.IsEmpty, SystemColors.Highlight, Appearance.FocusedRow.BackColor)
                selFore = If(Appearance.FocusedRow.ForeColor.IsEmpty, SystemColors.HighlightText, Appearance.FocusedRow.ForeColor)
            End If
            Dim row As Object = GetRow(rowHandle)
            For Each fc As StyleFormatCondition In FormatConditions
                If Not (fc.ApplyToRow OrElse fc.Column Is column) OrElse Not fc.Matches(row) Then Continue For
                If Not fc.Appearance.BackColor.IsEmpty Then
                    back = fc.Appearance.BackColor
                    If fc.Appearance.Options.HighPriority Then selBack = back
                End If
                If Not fc.Appearance.ForeColor.IsEmpty Then
                    fore = fc.Appearance.ForeColor
                    If fc.Appearance.Options.HighPriority Then selFore = fore
                End If
            Next
        End Sub

        Private Sub Dgv_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles _dgv.CellValueNeeded
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= _shown.Count Then Return
            Dim c As GridColumn = _shown(e.ColumnIndex)
            Dim v As Object = GetRowCellValue(e.RowIndex, c)
            If TypeOf c.ColumnEdit Is RepositoryItemCheckEdit Then
                v = GridDataHelper.ToBool(v)
            ElseIf TypeOf c.ColumnEdit Is RepositoryItemLookUpEdit Then
                v = DirectCast(c.ColumnEdit, RepositoryItemLookUpEdit).GetDisplayText(v)
            End If
            e.Value = v
        End Sub

        Private Sub Dgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles _dgv.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= _shown.Count Then Return
            Dim back, fore, selBack, selFore As Color
            GetRowColors(e.RowIndex, _shown(e.ColumnIndex), back, fore, selBack, selFore)
            e.CellStyle.BackColor = back
            e.CellStyle.ForeColor = fore
            e.CellStyle.SelectionBackColor = selBack
            e.CellStyle.SelectionForeColor = selFore
            If TypeOf e.Value Is Date Then
                Dim d As Date = CDate(e.Value)
                e.Value = If(d.TimeOfDay = TimeSpan.Zero, d.ToShortDateString(), d.ToString())
                e.FormattingApplied = True
            End If
        End Sub

        Private Sub Dgv_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles _dgv.CellPainting
            If e.RowIndex <> -1 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= _shown.Count Then Return
            Dim b As Rectangle = e.CellBounds
            b.Offset(_dgv.Left, _dgv.Top)
            Dim a As New ColumnHeaderCustomDrawEventArgs(_shown(e.ColumnIndex), e.Graphics, b, New HeaderObjectInfoArgs(e))
            RaiseEvent CustomDrawColumnHeader(Me, a)
            If a.Handled Then e.Handled = True
        End Sub

        Private Sub Dgv_CurrentCellChanged(sender As Object, e As EventArgs) Handles _dgv.CurrentCellChanged
            If Not _syncing AndAlso _dgv.CurrentCell IsNot Nothing Then FocusedRowHandle = _dgv.CurrentCell.RowIndex
        End Sub

        Private Sub Dgv_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles _dgv.CellMouseDown
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= _shown.Count Then Return
            _focusedColumn = _shown(e.ColumnIndex)
            FocusedRowHandle = e.RowIndex
        End Sub

        Private Sub Dgv_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles _dgv.CellMouseClick
            If e.Button = MouseButtons.Left AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex < _shown.Count Then
                ToggleCheck(e.RowIndex, _shown(e.ColumnIndex))
            End If
        End Sub

        Private Sub Dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles _dgv.KeyDown
            If e.KeyCode = Keys.Space AndAlso _dgv.CurrentCell IsNot Nothing AndAlso _dgv.CurrentCell.ColumnIndex < _shown.Count Then
                ToggleCheck(_focused, _shown(_dgv.CurrentCell.ColumnIndex))
                e.Handled = True
            End If
        End Sub

        ''' <summary>User toggle of a check box cell: gated by the read-only/edit options; the
        ''' repository events run first, then the new value is posted to the row.</summary>
        Private Sub ToggleCheck(rowHandle As Integer, c As GridColumn)
            Dim item As RepositoryItemCheckEdit = TryCast(c.ColumnEdit, RepositoryItemCheckEdit)
            If item Is Nothing OrElse Not IsValidRowHandle(rowHandle) Then Return
            If OptionsBehavior.ReadOnly OrElse Not OptionsBehavior.Editable OrElse Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly Then Return
            _focusedColumn = c
            _editColumn = c
            _editRow = rowHandle
            Try
                If item.Toggle(GridDataHelper.ToBool(GetRowCellValue(rowHandle, c))) Then SetRowCellValue(rowHandle, c, item.InplaceEditor.Checked)
            Finally
                _editColumn = Nothing
            End Try
        End Sub

        Private Sub Dgv_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles _dgv.ColumnHeaderMouseClick
            If e.Button <> MouseButtons.Left OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= _shown.Count Then Return
            Dim c As GridColumn = _shown(e.ColumnIndex)
            If Not CanSort(c) Then Return
            ' A left click on a sortable header replaces the whole sort with this one column, and
            ' repeat clicks switch between ascending and descending. Modifier keys are not read,
            ' whereas DevExpress adds a column to the sort on Shift+click and clears a column's
            ' sort on Ctrl+click.
            Dim desc As Boolean = SortInfo.Count = 1 AndAlso SortInfo(0).Column Is c AndAlso SortInfo(0).SortOrder = ColumnSortOrder.Ascending
            _updateCount += 1
            SortInfo.Clear()
            SortInfo.Add(New GridColumnSortInfo(c, If(desc, ColumnSortOrder.Descending, ColumnSortOrder.Ascending)))
            EndDataUpdate()
        End Sub

        Private Sub Dgv_MouseUp(sender As Object, e As MouseEventArgs) Handles _dgv.MouseUp
            RaiseEvent MouseUp(Me, GridControl.ToClient(e))
        End Sub

        Private Sub Dgv_Scrolled(sender As Object, e As EventArgs) Handles _dgv.Scroll, _dgv.ColumnWidthChanged, _dgv.Resize
            _footer.Invalidate()
        End Sub

        ''' <summary>p in GridControl client coordinates.</summary>
        Public Function CalcHitInfo(p As Point) As GridHitInfo
            Dim hi As New GridHitInfo With {.HitPoint = p, .RowHandle = DevExpress.XtraGrid.GridControl.InvalidRowHandle}
            If _dgv Is Nothing Then Return hi
            If _footer.Visible AndAlso _footer.Bounds.Contains(p) Then
                hi.HitTest = GridHitTest.Footer
                Return hi
            End If
            If Not _dgv.Bounds.Contains(p) Then Return hi
            Dim t As DataGridView.HitTestInfo = _dgv.HitTest(p.X - _dgv.Left, p.Y - _dgv.Top)
            If t.ColumnIndex >= 0 AndAlso t.ColumnIndex < _shown.Count Then hi.Column = _shown(t.ColumnIndex)
            Select Case t.Type
                Case DataGridViewHitTestType.ColumnHeader
                    hi.HitTest = GridHitTest.Column
                    hi.InColumnPanel = True
                Case DataGridViewHitTestType.Cell
                    hi.HitTest = GridHitTest.RowCell
                    hi.RowHandle = t.RowIndex
                Case Else
                    hi.InColumnPanel = p.Y - _dgv.Top < _dgv.ColumnHeadersHeight
                    hi.HitTest = If(hi.InColumnPanel, GridHitTest.ColumnPanel, GridHitTest.EmptyRow)
            End Select
            Return hi
        End Function

        Private Function SummaryText(c As GridColumn, item As GridSummaryItem) As String
            Dim value As Object = Nothing
            Select Case item.SummaryType
                Case SummaryItemType.Count
                    value = _rows.Count
                Case SummaryItemType.Sum
                    Dim total As Decimal = 0
                    For h As Integer = 0 To _rows.Count - 1
                        Dim v As Object = GridDataHelper.GetValue(GetRow(h), item.FieldName)
                        If v IsNot Nothing AndAlso IsNumeric(v) Then total += CDec(v)
                    Next
                    value = total
                Case SummaryItemType.Custom
                    Dim e As New CustomSummaryEventArgs With {.Item = item}
                    ' Raises the event only once per row. DevExpress also raises it for a Start
                    ' and a Finalize stage (SummaryProcess), so a handler that resets or completes
                    ' its total at those stages gets no such call here.
                    For h As Integer = 0 To _rows.Count - 1
                        e.RowHandle = h
                        e.FieldValue = GridDataHelper.GetValue(GetRow(h), item.FieldName)
                        RaiseEvent CustomSummaryCalculate(Me, e)
                    Next
                    value = e.TotalValue
            End Select
            If value Is Nothing Then Return ""
            Dim fmt As String = If(String.IsNullOrEmpty(item.DisplayFormat), If(item.SummaryType = SummaryItemType.Sum, "{0:n2}", "{0}"), item.DisplayFormat)
            Return String.Format(fmt, value)
        End Function

        ''' <summary>Footer: one cell under each shown column that has a summary item.</summary>
        Private Sub Footer_Paint(sender As Object, e As PaintEventArgs) Handles _footer.Paint
            Dim g As Graphics = e.Graphics
            g.Clear(SystemColors.Control)
            If _dgv Is Nothing Then Return
            Dim x As Integer = _dgv.Left + If(_dgv.BorderStyle = BorderStyle.None, 0, 1) - _dgv.HorizontalScrollingOffset
            For i As Integer = 0 To Math.Min(_shown.Count, _dgv.ColumnCount) - 1
                Dim w As Integer = _dgv.Columns(i).Width
                Dim c As GridColumn = _shown(i)
                Dim item As GridSummaryItem = c.Summary.FirstOrDefault(Function(s) s.SummaryType <> SummaryItemType.None)
                If item IsNot Nothing Then
                    Dim r As New Rectangle(x + 1, 2, w - 2, _footer.Height - 4)
                    Dim a As New FooterCellCustomDrawEventArgs(c, SummaryText(c, item), g, r)
                    RaiseEvent CustomDrawFooterCell(Me, a)
                    If Not a.Handled Then
                        ControlPaint.DrawBorder3D(g, r, Border3DStyle.SunkenOuter)
                        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
                        Select Case a.Appearance.TextOptions.HAlignment
                            Case HorzAlignment.Center : flags = flags Or TextFormatFlags.HorizontalCenter
                            Case HorzAlignment.Far : flags = flags Or TextFormatFlags.Right
                        End Select
                        TextRenderer.DrawText(g, a.Info.DisplayText, If(a.Appearance.Font, _dgv.Font), Rectangle.Inflate(r, -3, 0),
                                              If(a.Appearance.ForeColor.IsEmpty, SystemColors.ControlText, a.Appearance.ForeColor), flags)
                    End If
                End If
                x += w
            Next
        End Sub

#End Region

    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Enum GridHitTest
        None
        RowCell
        Column
        ColumnPanel
        EmptyRow
        Footer
    End Enum

    Public Class GridHitInfo
        Public Property Column As GridColumn
        Public Property RowHandle As Integer
        Public Property HitTest As GridHitTest
        Public Property InColumnPanel As Boolean
        Public Property HitPoint As Point
    End Class

    Public Class GridViewInfo
        Inherits DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo
        Public ReadOnly Property RowsInfo As GridRowInfoCollection
        Public Sub New(view As DevExpress.XtraGrid.Views.Grid.GridView)
            MyBase.New(view)
            RowsInfo = New GridRowInfoCollection(view)
        End Sub
    End Class

    Public Class GridRowInfoCollection
        Private ReadOnly _view As DevExpress.XtraGrid.Views.Grid.GridView
        Friend Sub New(view As DevExpress.XtraGrid.Views.Grid.GridView)
            _view = view
        End Sub
        ''' <summary>Info of a data row (its effective colours), Nothing for an invalid handle.</summary>
        Public Function FindRow(rowHandle As Integer) As GridRowInfo
            If Not _view.IsValidRowHandle(rowHandle) Then Return Nothing
            Dim back, fore, selBack, selFore As Color
            _view.GetRowColors(rowHandle, Nothing, back, fore, selBack, selFore)
            Dim focused As Boolean = rowHandle = _view.FocusedRowHandle
            Dim info As New GridDataRowInfo With {.RowHandle = rowHandle}
            info.Appearance.BackColor = If(focused, selBack, back)
            info.Appearance.ForeColor = If(focused, selFore, fore)
            Return info
        End Function
    End Class

    Public Class GridRowInfo
        Public Property RowHandle As Integer
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class GridDataRowInfo
        Inherits GridRowInfo
    End Class

End Namespace
