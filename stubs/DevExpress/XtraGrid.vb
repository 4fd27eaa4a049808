' Stand-in for DevExpress.XtraGrid (GridControl, summaries, format conditions) of the DevExpress WinForms suite.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid

    ''' <summary>A Control hosting a DataGridView (rows) and a footer strip; the MainView (GridView)
    ''' keeps the bound list, columns and row order and drives both.</summary>
    Public Class GridControl
        Inherits System.Windows.Forms.Control
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Friend WithEvents Grid As New GridSurface()
        Friend ReadOnly Footer As New GridFooterSurface()
        Friend InitCount As Integer
        Private _dataSource As Object, _mainView As BaseView, _tips As DevExpress.Utils.ToolTipController
        Public ReadOnly Property ViewCollection As New BaseViewCollection
        Public ReadOnly Property RepositoryItems As New DevExpress.XtraEditors.Repository.RepositoryItemCollection

        Public Sub New()
            Footer.Dock = DockStyle.Bottom
            Footer.Visible = False
            Grid.Dock = DockStyle.Fill
            Controls.Add(Footer)
            Controls.Add(Grid)
            Grid.BringToFront()
        End Sub

        Public ReadOnly Property Views As BaseViewCollection
            Get
                Return ViewCollection
            End Get
        End Property

        ''' <summary>List, BindingList, BindingSource (any IList or IListSource) or Nothing.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                If _mainView IsNot Nothing Then _mainView.OnDataSourceChanged()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                _mainView = value
                If value Is Nothing Then Return
                If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                value.GridControl = Me
            End Set
        End Property

        Public Property ToolTipController As DevExpress.Utils.ToolTipController
            Get
                Return _tips
            End Get
            Set(value As DevExpress.Utils.ToolTipController)
                If _tips IsNot Nothing Then _tips.HideHint()
                _tips = value
                Grid.ShowCellToolTips = value Is Nothing
            End Set
        End Property

        Public Function GetViewAt(p As Point) As BaseView
            Return If(ClientRectangle.Contains(p), _mainView, Nothing)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            InitCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            InitCount -= 1
            If InitCount = 0 AndAlso _mainView IsNot Nothing Then _mainView.OnInitEnded()
        End Sub

        ''' <summary>Mouse args of the inner grid moved into this control's client coordinates.</summary>
        Friend Function ToClient(e As MouseEventArgs) As MouseEventArgs
            Return New MouseEventArgs(e.Button, e.Clicks, e.X + Grid.Left, e.Y + Grid.Top, e.Delta)
        End Function

        Private Sub Grid_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Grid.MouseDoubleClick
            OnMouseDoubleClick(ToClient(e))
        End Sub

        Private Sub Grid_MouseMove(sender As Object, e As MouseEventArgs) Handles Grid.MouseMove
            If _tips IsNot Nothing Then _tips.ProcessMouseMove(Me, New Point(e.X + Grid.Left, e.Y + Grid.Top))
        End Sub

        Private Sub Grid_MouseLeave(sender As Object, e As EventArgs) Handles Grid.MouseLeave
            If _tips IsNot Nothing Then _tips.HideHint()
        End Sub
    End Class

    Friend Class GridSurface
        Inherits DataGridView
        Public Sub New()
            DoubleBuffered = True
        End Sub
    End Class

    Friend Class GridFooterSurface
        Inherits System.Windows.Forms.Control
        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Height = 24
        End Sub
    End Class

    ''' <summary>One footer summary of a column. FieldName falls back to the owning column's.</summary>
    Public Class GridSummaryItem
        Private _fieldName As String
        Friend OwnerColumn As DevExpress.XtraGrid.Columns.GridColumn
        Public Property SummaryType As DevExpress.Data.SummaryItemType
        Public Property DisplayFormat As String

        Public Sub New()
        End Sub

        Public Sub New(summaryType As DevExpress.Data.SummaryItemType)
            Me.SummaryType = summaryType
        End Sub

        Public Property FieldName As String
            Get
                If String.IsNullOrEmpty(_fieldName) AndAlso OwnerColumn IsNot Nothing Then Return OwnerColumn.FieldName
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = value
            End Set
        End Property
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(summaryType As DevExpress.Data.SummaryItemType)
            MyBase.New(summaryType)
        End Sub
        Public Sub New(summaryType As DevExpress.Data.SummaryItemType, fieldName As String, displayFormat As String)
            MyBase.New(summaryType)
            Me.FieldName = fieldName
            Me.DisplayFormat = displayFormat
        End Sub
    End Class

    ''' <summary>
    ''' Only None, Equal and NotEqual exist here. The DevExpress enum also has conditions such as
    ''' Greater, Less, Between and Expression.
    ''' </summary>
    Public Enum FormatConditionEnum
        None
        Equal
        NotEqual
    End Enum

    ''' <summary>Paints a row (ApplyToRow) or the Column's cells with Appearance when the row's
    ''' Column value meets Condition against Value1.</summary>
    Public Class StyleFormatCondition
        Public Property Column As DevExpress.XtraGrid.Columns.GridColumn
        Public Property Condition As FormatConditionEnum
        Public Property Value1 As Object
        Public Property ApplyToRow As Boolean
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject

        Friend Function Matches(row As Object) As Boolean
            If Column Is Nothing OrElse row Is Nothing Then Return False
            Dim v As Object = GridDataHelper.GetValue(row, Column.FieldName)
            Select Case Condition
                Case FormatConditionEnum.Equal : Return GridDataHelper.ValuesEqual(v, Value1)
                Case FormatConditionEnum.NotEqual : Return Not GridDataHelper.ValuesEqual(v, Value1)
            End Select
            ' A condition left at None never matches in this stub, so it paints nothing.
            Return False
        End Function
    End Class

    Public Class StyleFormatConditionCollection
        Inherits System.Collections.ObjectModel.Collection(Of StyleFormatCondition)
        Private ReadOnly _view As BaseView
        Friend Sub New(view As BaseView)
            _view = view
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As StyleFormatCondition)
            MyBase.InsertItem(index, item)
            _view.Invalidate()
        End Sub
    End Class

    ''' <summary>Reading, writing, converting and comparing bound values.</summary>
    Friend NotInheritable Class GridDataHelper
        Public Shared Function ResolveList(dataSource As Object) As System.Collections.IList
            Dim src As IListSource = TryCast(dataSource, IListSource)
            If src IsNot Nothing AndAlso Not TypeOf dataSource Is System.Collections.IList Then Return src.GetList()
            Return TryCast(dataSource, System.Collections.IList)
        End Function

        Public Shared Function FindProperty(row As Object, field As String) As PropertyDescriptor
            If row Is Nothing OrElse String.IsNullOrEmpty(field) Then Return Nothing
            Return TypeDescriptor.GetProperties(row).Find(field, True)
        End Function

        Public Shared Function GetValue(row As Object, field As String) As Object
            Dim pd As PropertyDescriptor = FindProperty(row, field)
            Return If(pd Is Nothing, Nothing, pd.GetValue(row))
        End Function

        Public Shared Sub SetValue(row As Object, field As String, value As Object)
            Dim pd As PropertyDescriptor = FindProperty(row, field)
            If pd Is Nothing OrElse pd.IsReadOnly Then Return
            pd.SetValue(row, ConvertTo(value, pd.PropertyType))
        End Sub

        Public Shared Function ConvertTo(value As Object, target As Type) As Object
            If value Is Nothing OrElse value Is DBNull.Value Then Return Nothing
            Dim t As Type = If(Nullable.GetUnderlyingType(target), target)
            If t.IsInstanceOfType(value) Then Return value
            If t Is GetType(Boolean) Then Return ToBool(value)
            If t Is GetType(String) Then Return Convert.ToString(value)
            If t.IsEnum Then Return If(TypeOf value Is String, [Enum].Parse(t, CStr(value)), [Enum].ToObject(t, value))
            Return Convert.ChangeType(value, t)
        End Function

        Public Shared Function ToBool(v As Object) As Boolean
            If v Is Nothing OrElse v Is DBNull.Value Then Return False
            If TypeOf v Is CheckState Then Return CType(v, CheckState) = CheckState.Checked
            Try
                Return Convert.ToBoolean(v)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Equal as objects, as numbers (Boolean/enum/numeric of any type) or as text.</summary>
        Public Shared Function ValuesEqual(a As Object, b As Object) As Boolean
            If Object.Equals(a, b) Then Return True
            If a Is Nothing OrElse b Is Nothing Then Return False
            If Not TypeOf a Is String AndAlso Not TypeOf b Is String Then
                Try
                    Return Convert.ToDecimal(a) = Convert.ToDecimal(b)
                Catch ex As Exception
                End Try
            End If
            Return String.Equals(Convert.ToString(a), Convert.ToString(b))
        End Function

        Public Shared Function Compare(a As Object, b As Object) As Integer
            Try
                Return System.Collections.Comparer.Default.Compare(a, b)
            Catch ex As ArgumentException
                Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture)
            End Try
        End Function
    End Class

End Namespace
