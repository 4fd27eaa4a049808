Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports System.Windows
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Drawing
Namespace Support

	''' <summary>
	''' Class adds custom CheckBoxes to header of GridView column.
	''' It also toggles item's CheckBoxes in GridView. You need to subscribe two events of this class:
	''' CheckBoxColumnHandler.TogglingItem and CheckBoxColumnHandler.QueryItemToggled to
	''' get it work. After subscribing these events you can concentrate on data processing in your
	''' TogglingItem and QueryItemToggled implementation, without worrying about UI-part of CheckBox
	''' toggling process as it is handled by this class.
	''' </summary>
	Public NotInheritable Class CheckBoxColumnHandler

		Public Class ToggleItemCancelEventArgs
			Inherits System.ComponentModel.CancelEventArgs
			Public Sub New()
			End Sub
			Public RowHandle As Integer = 0
		End Class

		''' 
		''' <summary> * Class passed as argument to QueryItemChecled event * </summary>
		''' 
		Public Class QueryItemCheckedEventArgs
			Inherits System.EventArgs
			''' 
			''' <summary> * Public c-tor </summary>
			''' 
			Public Sub New()
			End Sub

			''' 
			''' <summary> * Index of a row. This argument should be set by QueryItemChecked handler. </summary>
			''' 
			Public RowHandle As Integer = 0

			''' 
			''' <summary> * True or false. This argument should be set by QueryItemChecked handler. </summary>
			''' 
			Public [Checked] As Boolean = False
		End Class

		#Region " Members, c-tor "

		''' 
		''' <summary> * ColumnView which CheckBoxColumn is handled </summary>
		''' 
		Private WithEvents _view As GridView = Nothing

		''' 
		''' <summary> * CheckEdit component used in columnView </summary>
		''' 
		Private WithEvents _columnCheckEdit As RepositoryItemCheckEdit = Nothing

		#Region "member arguments passed to BeforeCheckingAll"

		''' 
		''' <summary> * Column to which this handler is binded </summary>
		''' 
		Private _column As GridColumn = Nothing

		''' 
		''' <summary> * One instance of CheckEdit is used to check/draw all checkboxes on the Grid </summary>
		''' 
		Private _checkEdit As RepositoryItemCheckEdit = New RepositoryItemCheckEdit()

		''' 
		''' <summary> * Rectangle occupied by CheckEdit. Used in MouseClick event handler </summary>
		''' 
		Private _checkBoxRect As Rectangle = New Rectangle(0, 0, 0, 0)

		''' 
		''' <summary> * False if all checkBoxes i.e. the handled column is unchecked, true otherwise </summary>
		''' 
		Private _checkEditState As Boolean

		#End Region
		''' 
		''' <summary> * Public c-tor </summary>
		''' 
		''' <param name="gridView">Grid view</param>
		''' <param name="checkBoxColumn">Column to add custom checkboxes to</param>
		Public Sub New(ByVal gridView As GridView, ByVal checkBoxColumn As GridColumn)
			' Assigning the WithEvents field hooks CustomDrawColumnHeader and MouseUp on this
			' view.
			_view = gridView
			_column = checkBoxColumn
			' The column's editor must be a RepositoryItemCheckEdit stored under ColumnEditName,
			' or the cast throws. Assigning it hooks EditValueChanging and EditValueChanged.
			_columnCheckEdit = DirectCast(_view.GridControl.RepositoryItems(checkBoxColumn.ColumnEditName), RepositoryItemCheckEdit)
		End Sub

		''' 
		''' <summary> * Invalidates column's header and resets its CheckEditState </summary>
		''' 
		Public Sub Reset()
			' Clears the header box without changing any row value.
			_checkEditState = False
			_view.InvalidateColumnHeader(_column)
		End Sub

		''' 
		''' <summary> * Invalidates column's header and refreshes its CheckEditState </summary>
		''' 
		Public Sub Refresh()
			_checkEditState = AllItemsChecked()
			_view.InvalidateColumnHeader(_column)
		End Sub
		#End Region

		#Region " Check item "

		''' 
		''' <summary> * Check is it's time to uncheck all items on the Grid i.e. all items are checked. </summary>
		''' 
		''' <returns>True is all items are checked, fasle otherwise</returns>
		Private Function AllItemsChecked() As Boolean
			' With no rows the header stays unchecked.
			Dim bChecked As Boolean = _view.DataRowCount > 0
			Dim bVal As Boolean

			For i As Integer = 0 To _view.DataRowCount - 1
				Dim rowHandle As Integer = _view.GetRowHandle(i)
				Dim val As Object = _view.GetRowCellValue(rowHandle, _column)
				' A null cell counts as unchecked, and a non-Boolean value makes DirectCast throw.
				' The QueryItemToggled handler may still overwrite Checked.
				bVal = (val IsNot Nothing) AndAlso DirectCast(val, Boolean)
				Dim arg As New QueryItemCheckedEventArgs() With {.RowHandle = rowHandle, .Checked = bVal}
				RaiseEvent QueryItemToggled(Me, arg)
				' The first unchecked row decides the result, so later rows are not queried.
				If Not arg.Checked Then
					bChecked = False
					Exit For
				End If
			Next
			Return bChecked
		End Function
		#End Region

		#Region " Toggle item "

		''' 
		''' <summary> * Iterates through all items to toggle them </summary>
		''' 
		Private Sub CheckAll()
			' BeforeCheckingAll and AfterCheckingAll pass Nothing as e, so handlers must not read
			' it.
			RaiseEvent BeforeCheckingAll(Me, Nothing)
			Dim rowHandle As Integer = 0
			Try
				_view.BeginDataUpdate()
				For i As Integer = 0 To _view.DataRowCount - 1
					rowHandle = _view.GetRowHandle(i)
					OnToggleItem(rowHandle)
				Next
			Catch ex As Exception
				Throw
			Finally
				' Runs even if a row fails, so the view never stays inside BeginDataUpdate and
				' AfterCheckingAll always fires; the row's error then reaches the caller.
				_view.EndDataUpdate()
				RaiseEvent AfterCheckingAll(Me, Nothing)
			End Try
		End Sub

		''' 
		''' <summary> * Item is being toggled </summary>
		''' 
		Private Sub OnToggleItem(ByVal rowHandle As Integer)
			' A handler that sets Cancel leaves that row unchanged.
			Dim arg As New ToggleItemCancelEventArgs() With {.RowHandle = rowHandle}
			RaiseEvent TogglingItem(Me, arg)
			If Not arg.Cancel Then
				' Rows implementing IEditableObject get BeginEdit and EndEdit around the write,
				' and EndEdit runs even if SetRowCellValue throws.
				Dim rowObj As IEditableObject = TryCast(_view.GetRow(rowHandle), IEditableObject)
				Try
					If rowObj IsNot Nothing Then
						rowObj.BeginEdit()
					End If
					' Every row is set to the header state rather than inverted, so rows that
					' differed all end with the same value.
					_view.SetRowCellValue(rowHandle, _column, _checkEditState)
				Finally
					If rowObj IsNot Nothing Then
						rowObj.EndEdit()
					End If
				End Try
			End If
		End Sub
		#End Region

		#Region " Paint "

		''' 
		''' <summary> * Draws checkbox int the column header </summary>
		''' 
		''' <param name="g">graphics</param>
		''' <param name="r">rectangle</param>
		Private Sub DrawCheckBox(ByVal g As System.Drawing.Graphics, ByVal r As Rectangle)
			Using checkInfo As CheckEditViewInfo = DirectCast(_checkEdit.CreateViewInfo(), CheckEditViewInfo)
				Dim painter As CheckEditPainter = DirectCast(_checkEdit.CreatePainter(), CheckEditPainter)
				checkInfo.EditValue = _checkEditState
				checkInfo.Bounds = r
				checkInfo.CalcViewInfo(g)
				' Glyph bounds from the latest paint. MouseUp hit-tests against them, so before
				' the first paint the empty rectangle matches no click.
				_checkBoxRect = checkInfo.CheckInfo.GlyphRect
				Using cache As GraphicsCache = New GraphicsCache(g)
					Dim drawArgs As ControlGraphicsInfoArgs = New ControlGraphicsInfoArgs(checkInfo, cache, r)
					painter.Draw(drawArgs)
				End Using
			End Using
		End Sub
		#End Region

		#Region " Event handlers "

		''' 
		''' <summary> * Ovverides default drawing of our columns header and draws it's own content.
		''' Draws it's own checkbox.</summary>
		''' 
		''' <param name="sender">Ignored</param>
		''' <param name="e">EventArgs. Used to get access to link.Column property and e.Info</param>
		Private Sub View_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As ColumnHeaderCustomDrawEventArgs) Handles _view.CustomDrawColumnHeader
			If e.Column Is _column Then
				' Inner elements are cleared before the header is drawn so none are painted under
				' the checkbox.
				e.Info.InnerElements.Clear()
				e.Painter.DrawObject(e.Info)
				DrawCheckBox(e.Graphics, e.Bounds)
				' Without Handled the grid would paint its default header over this one.
				e.Handled = True
			End If
		End Sub

		''' 
		''' <summary> * Checks if checkbox on our columns header was clicked. If so - invokes CheckAll() method.
		''' </summary>
		''' 
		''' <param name="sender">Ignored</param>
		''' <param name="e">Ovverides default drawing of our columns header de</param>
		Private Sub View_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _view.MouseUp
			Dim hi As GridHitInfo = _view.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
			' Only a click inside the glyph on this column's header toggles the rows.
			If hi.InColumnPanel AndAlso hi.Column Is _column AndAlso _checkBoxRect.Contains(hi.HitPoint) Then
				' The state is flipped before CheckAll because every row receives the new value.
				_checkEditState = Not _checkEditState
				CheckAll()
			End If
		End Sub

		''' 
		''' <summary>
		''' Handles event of internal CheckEdit to block toggling of the focused if current user is
		''' not allowed to toggle this item (QueryItemToggled returns false). To decide would the focused
		''' item be toggled or would toggling of item be canceled the CheckEdit_EditValueChanging
		''' method calls _view.FocusedRowHandle, a presumption is that toggling item is focused (as
		''' user pick item). So current user is allowed to toggle every item on the Grid, except those
		''' for which QueryItemChecked returns false.
		''' </summary>
		''' 
		''' <param name="sender">Ignored</param>
		''' <param name="e">Argument gives as power to cancel toggling of the item</param>
		Private Sub _columnCheckEdit_EditValueChanging(ByVal sender As Object, ByVal e As ChangingEventArgs) Handles _columnCheckEdit.EditValueChanging
			' The row being edited is taken to be the focused row.
			Dim arg As New ToggleItemCancelEventArgs() With {.RowHandle = _view.FocusedRowHandle}
			RaiseEvent TogglingItem(Me, arg)
			e.Cancel = arg.Cancel
		End Sub

		''' 
		''' <summary> * Handles internal CheckEdit EditValueChanged event </summary>
		''' 
		''' <param name="sender">Ignored</param>
		''' <param name="e">Ignored</param>
		Private Sub CheckEdit_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _columnCheckEdit.EditValueChanged
			Dim bVal As Boolean = False
            If _view.FocusedValue IsNot Nothing Then
                Dim ctrl As CheckEdit = DirectCast(sender, CheckEdit)
                If ctrl Is Nothing Then Return
                bVal = ctrl.Checked
                ' Checking one row may complete the set, so all rows are rescanned. Unchecking any
                ' row means not all rows are checked, so no scan is needed.
                If bVal Then
                    _checkEditState = AllItemsChecked()
                Else
                    _checkEditState = False
                End If
                _view.InvalidateColumnHeader(_column)
            End If
            ' The view is repainted even when FocusedValue is Nothing and the header state is left
            ' unchanged.
            _view.Invalidate()
		End Sub

		#End Region

		#Region " Public events "

		''' 
		''' <summary> * Fires before it's time to toggle items and uncheck All the checkBoxes </summary>
		''' 
		''' <param name="sender">CheckBoxColumnHandler</param>
		''' <param name="e">Empty EventArgs</param>
		Public Event BeforeCheckingAll ( _
		 ByVal sender As Object, _
		 ByVal e As EventArgs _
		)

		''' 
		''' <summary> * Fires after all items on the Grid are toggled </summary>
		''' 
		''' <param name="sender">CheckBoxColumnHandler</param>
		''' <param name="e">Empty EventArgs</param>
		Public Event AfterCheckingAll ( _
		 ByVal sender As Object, _
		 ByVal e As EventArgs _
		)

		''' 
		''' <summary> * Fires before item is toggled and gives us chance to force our custom toggle specials </summary>
		''' 
		''' <param name="sender">CheckBoxColumnHandler</param>
		''' <param name="e">EventArgs</param>
		Public Event TogglingItem ( _
		 ByVal sender As Object, _
		 ByVal e As ToggleItemCancelEventArgs _
		)

		''' 
		''' <summary> * Fires when we need to qurty the control for CheckBoxes state </summary>
		''' 
		''' <param name="sender">CheckBoxColumnHandler</param>
		''' <param name="e">EventArgs</param>
		Public Event QueryItemToggled ( _
		 ByVal sender As Object, _
		 ByVal e As QueryItemCheckedEventArgs _
		)

		#End Region
	End Class
End Namespace
