' Stand-in for DevExpress.XtraTab (XtraTabControl, XtraTabPage) of the DevExpress WinForms suite.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraTab

    ''' <summary>
    ''' Only None is defined in this stub; the DevExpress TabButtons enum also has values for the
    ''' header's Prev, Next and Close buttons.
    ''' </summary>
    Public Enum TabButtons
        None = 0
    End Enum

    Public Enum TabButtonShowMode
        [Default]
        WhenNeeded
    End Enum

    ''' <summary>One page of an XtraTabControl (a container; visible only while selected).</summary>
    Partial Public Class XtraTabPage
        Inherits Panel
    End Class

    Partial Public Class XtraTabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of XtraTabPage)
        Private ReadOnly _owner As XtraTabControl
        Friend Sub New(owner As XtraTabControl)
            _owner = owner
        End Sub
        Public Sub AddRange(pages As IEnumerable(Of XtraTabPage))
            For Each p In pages
                Add(p)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As XtraTabPage)
            MyBase.InsertItem(index, item)
            item.Dock = DockStyle.Fill
            _owner.Controls.Add(item)
            _owner.ShowSelected()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            _owner.Controls.Remove(Me(index))
            If _owner.SelectedTabPage Is Me(index) Then _owner.SelectedTabPage = Nothing
            MyBase.RemoveItem(index)
            _owner.ShowSelected()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As XtraTabPage)
            RemoveItem(index) : InsertItem(index, item)
        End Sub
        Protected Overrides Sub ClearItems()
            For Each p In Me
                _owner.Controls.Remove(p)
            Next
            MyBase.ClearItems()
            _owner.SelectedTabPage = Nothing
            _owner.ShowSelected()
        End Sub
    End Class

    ''' <summary>A set of pages of which only the selected one is shown. The program hides the tab header
    ''' (ShowTabHeader = False) and switches pages by SelectedTabPageIndex; no header is drawn.</summary>
    Partial Public Class XtraTabControl
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize
        Private _selected As XtraTabPage
        Public ReadOnly Property TabPages As XtraTabPageCollection
        ''' <summary>
        ''' These header and border properties are only stored here and nothing in this stub reads
        ''' them, whereas DevExpress draws the tab header and the borders from them.
        ''' </summary>
        Public Property ShowTabHeader As DefaultBoolean
        Public Property HeaderAutoFill As DefaultBoolean
        Public Property HeaderButtons As TabButtons
        Public Property HeaderButtonsShowMode As TabButtonShowMode
        Public Property BorderStyle As BorderStyles
        Public Property BorderStylePage As BorderStyles

        Public Sub New()
            TabPages = New XtraTabPageCollection(Me)
        End Sub

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return _selected
            End Get
            Set(value As XtraTabPage)
                _selected = value : ShowSelected()
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return If(_selected Is Nothing, -1, TabPages.IndexOf(_selected))
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < TabPages.Count Then SelectedTabPage = TabPages(value)
            End Set
        End Property

        Friend Sub ShowSelected()
            If _selected Is Nothing AndAlso TabPages.Count > 0 Then _selected = TabPages(0)
            For Each p In TabPages
                p.Visible = (p Is _selected)
            Next
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            ShowSelected()
        End Sub
    End Class

End Namespace
