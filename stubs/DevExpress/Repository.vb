' Stand-in for DevExpress.XtraEditors.Repository (in-grid editors) and DevExpress.XtraEditors.ViewInfo (check glyph view info/painter) of the DevExpress WinForms suite.
Imports System.ComponentModel

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Editor settings a grid column uses for its cells (GridColumn.ColumnEdit).</summary>
    Public MustInherit Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Check box cells. The grid calls Toggle when the user clicks an editable cell; the events
    ''' are raised with the in-place CheckEdit as sender, before the value reaches the row.</summary>
    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Public Event CheckedChanged As EventHandler
        Public Event EditValueChanging As DevExpress.XtraEditors.Controls.ChangingEventHandler
        Public Event EditValueChanged As EventHandler
        Private _editor As CheckEdit

        Friend ReadOnly Property InplaceEditor As CheckEdit
            Get
                If _editor Is Nothing Then _editor = New CheckEdit()
                Return _editor
            End Get
        End Property

        ''' <summary>Runs one user toggle from current; False when EditValueChanging cancelled it.</summary>
        Friend Function Toggle(current As Boolean) As Boolean
            Dim ed As CheckEdit = InplaceEditor
            ed.Checked = current
            Dim e As New DevExpress.XtraEditors.Controls.ChangingEventArgs(current, Not current)
            RaiseEvent EditValueChanging(ed, e)
            If e.Cancel Then Return False
            ed.Checked = Not current
            RaiseEvent CheckedChanged(ed, EventArgs.Empty)
            RaiseEvent EditValueChanged(ed, EventArgs.Empty)
            Return True
        End Function

        Public Function CreateViewInfo() As Object
            Return New DevExpress.XtraEditors.ViewInfo.CheckEditViewInfo()
        End Function

        Public Function CreatePainter() As Object
            Return New DevExpress.XtraEditors.ViewInfo.CheckEditPainter()
        End Function
    End Class

    ''' <summary>Shows, for a cell value, the DisplayMember of the DataSource item whose ValueMember equals it.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItem
        Public Property DataSource As Object
        Public Property DisplayMember As String
        Public Property ValueMember As String
        Public ReadOnly Property Buttons As New List(Of DevExpress.XtraEditors.Controls.EditorButton)

        Friend Function GetDisplayText(value As Object) As Object
            Dim list As System.Collections.IList = DevExpress.XtraGrid.GridDataHelper.ResolveList(DataSource)
            If list Is Nothing Then Return value
            For Each item As Object In list
                If DevExpress.XtraGrid.GridDataHelper.ValuesEqual(DevExpress.XtraGrid.GridDataHelper.GetValue(item, ValueMember), value) Then
                    Return DevExpress.XtraGrid.GridDataHelper.GetValue(item, DisplayMember)
                End If
            Next
            Return value
        End Function
    End Class

    ''' <summary>GridControl.RepositoryItems; also indexed by RepositoryItem.Name.</summary>
    Public Class RepositoryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of RepositoryItem)
        Public Sub AddRange(items As RepositoryItem())
            For Each i As RepositoryItem In items
                Add(i)
            Next
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As RepositoryItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors.ViewInfo

    ''' <summary>Where the check glyph of a check editor sits.</summary>
    Public Class CheckGlyphInfo
        Public Property GlyphRect As Rectangle
    End Class

    ''' <summary>Layout of one check box: set EditValue and Bounds, then CalcViewInfo centres the glyph.</summary>
    Public Class CheckEditViewInfo
        Implements IDisposable
        Public Shared ReadOnly GlyphSize As New Size(13, 13)
        Public Property EditValue As Object
        Public Property Bounds As Rectangle
        Public ReadOnly Property CheckInfo As New CheckGlyphInfo

        Public Sub CalcViewInfo(g As Graphics)
            CheckInfo.GlyphRect = New Rectangle(Bounds.X + (Bounds.Width - GlyphSize.Width) \ 2,
                                                Bounds.Y + (Bounds.Height - GlyphSize.Height) \ 2, GlyphSize.Width, GlyphSize.Height)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ControlGraphicsInfoArgs
        Public ReadOnly Property ViewInfo As CheckEditViewInfo
        Public ReadOnly Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public ReadOnly Property Bounds As Rectangle
        Public Sub New(viewInfo As CheckEditViewInfo, cache As DevExpress.Utils.Drawing.GraphicsCache, bounds As Rectangle)
            Me.ViewInfo = viewInfo
            Me.Cache = cache
            Me.Bounds = bounds
        End Sub
    End Class

    ''' <summary>Draws the glyph of a CheckEditViewInfo, checked when EditValue is True.</summary>
    Public Class CheckEditPainter
        Public Sub Draw(e As ControlGraphicsInfoArgs)
            Dim isOn As Boolean = DevExpress.XtraGrid.GridDataHelper.ToBool(e.ViewInfo.EditValue)
            ControlPaint.DrawCheckBox(e.Cache.Graphics, e.ViewInfo.CheckInfo.GlyphRect, If(isOn, ButtonState.Checked Or ButtonState.Flat, ButtonState.Flat))
        End Sub
    End Class

End Namespace
