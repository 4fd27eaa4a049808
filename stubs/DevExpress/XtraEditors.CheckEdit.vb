' Stand-in for DevExpress.XtraEditors.CheckEdit and RadioGroup (check box and radio editors) of the DevExpress WinForms suite.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    Partial Public Class CheckEditProperties
        Inherits EditorProperties
        Private ReadOnly _owner As CheckEdit
        ''' <summary>
        ''' Only stored: the caption is drawn by CheckBox as plain text, whereas in DevExpress
        ''' setting AllowHtmlString makes HTML-like tags in the caption format it.
        ''' </summary>
        Public Property AllowHtmlString As Boolean
        Friend Sub New(owner As CheckEdit)
            _owner = owner
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(_owner)
        End Sub
        Public Property Caption As String
            Get
                Return _owner.Text
            End Get
            Set(value As String)
                _owner.Text = value
            End Set
        End Property
    End Class

    ''' <summary>A check box. Checked/CheckState come from CheckBox; CheckedChanged fires on user and code
    ''' changes (not while the designer initializes Properties), sender = Me.</summary>
    Partial Public Class CheckEdit
        Inherits CheckBox
        Private _toolTip As String
        Public ReadOnly Property Properties As CheckEditProperties
        Public Sub New()
            Properties = New CheckEditProperties(Me)
            Text = "Check"
        End Sub
        ''' <summary>Where this check box's glyph is (CheckInfo.GlyphRect); to be disposed by the caller.</summary>
        Public Function GetViewInfo() As Object
            Dim info As New DevExpress.XtraEditors.ViewInfo.CheckEditViewInfo With {.EditValue = Checked, .Bounds = ClientRectangle}
            info.CalcViewInfo(Nothing)
            Return info
        End Function
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If Not Properties.IsLoading Then MyBase.OnCheckedChanged(e)
        End Sub
        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = value : EditorToolTip.SetText(value, Me)
            End Set
        End Property
    End Class

    Partial Public Class RadioGroupItemCollection
        Inherits EditorItemCollection(Of RadioGroupItem)
        Friend Sub New(owner As RadioGroup)
            MyBase.New(AddressOf owner.BuildButtons)
        End Sub
    End Class

    Partial Public Class RadioGroupProperties
        Inherits EditorProperties
        Private ReadOnly _owner As RadioGroup
        Private _columns As Integer
        Public ReadOnly Property Items As RadioGroupItemCollection
        Friend Sub New(owner As RadioGroup)
            _owner = owner
            Items = New RadioGroupItemCollection(owner)
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(_owner)
        End Sub
        ''' <summary>Items per row (0 = all in one row).</summary>
        Public Property Columns As Integer
            Get
                Return _columns
            End Get
            Set(value As Integer)
                _columns = value : _owner.PerformLayout()
            End Set
        End Property
    End Class

    ''' <summary>A group of radio buttons. EditValue is the chosen item's Value; SelectedIndex its index;
    ''' EditValueChanged fires on user and code changes (not while the designer initializes Properties).</summary>
    Partial Public Class RadioGroup
        Inherits Control
        Private ReadOnly _buttons As New List(Of RadioButton)
        Private _value As Object, _syncing As Boolean
        Public ReadOnly Property Properties As RadioGroupProperties
        ''' <summary>
        ''' Only EditValueChanged is declared here, whereas the DevExpress RadioGroup, being a
        ''' BaseEdit, also raises EditValueChanging before the value changes.
        ''' </summary>
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Properties = New RadioGroupProperties(Me)
            ' Here focus and Tab stops go to child RadioButton controls, whereas the DevExpress
            ' RadioGroup draws its items itself and takes focus as a single control.
            SetStyle(ControlStyles.Selectable, False) ' Tab goes straight to the buttons
        End Sub

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                Dim changed As Boolean = Not Object.Equals(value, _value)
                _value = value
                SyncButtons()
                If changed AndAlso Not Properties.IsLoading Then RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                For i As Integer = 0 To Properties.Items.Count - 1
                    If Object.Equals(Properties.Items(i).Value, _value) Then Return i
                Next
                Return -1
            End Get
            Set(value As Integer)
                EditValue = If(value >= 0 AndAlso value < Properties.Items.Count, Properties.Items(value).Value, Nothing)
            End Set
        End Property

        Friend Sub BuildButtons()
            For Each b In _buttons
                Controls.Remove(b) : b.Dispose()
            Next
            _buttons.Clear()
            For i As Integer = 0 To Properties.Items.Count - 1
                Dim index As Integer = i
                Dim b As New RadioButton With {.Text = Properties.Items(i).Description, .AutoCheck = True}
                AddHandler b.CheckedChanged, Sub()
                                                 If Not _syncing AndAlso b.Checked Then SelectedIndex = index
                                             End Sub
                _buttons.Add(b)
                Controls.Add(b)
            Next
            SyncButtons()
            PerformLayout()
        End Sub

        Private Sub SyncButtons()
            _syncing = True
            Dim sel As Integer = SelectedIndex
            For i As Integer = 0 To _buttons.Count - 1
                _buttons(i).Checked = (i = sel)
                _buttons(i).TabStop = (i = sel OrElse (sel < 0 AndAlso i = 0))
            Next
            _syncing = False
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If _buttons.Count = 0 Then Return
            Dim cols As Integer = If(Properties.Columns > 0, Properties.Columns, _buttons.Count)
            Dim rows As Integer = (_buttons.Count + cols - 1) \ cols
            Dim w As Integer = Math.Max(1, (ClientSize.Width - 4) \ cols), h As Integer = Math.Max(1, (ClientSize.Height - 4) \ rows)
            For i As Integer = 0 To _buttons.Count - 1
                _buttons(i).Bounds = New Rectangle(2 + (i Mod cols) * w, 2 + (i \ cols) * h, w, h)
            Next
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Dim i As Integer = Math.Max(0, SelectedIndex)
            If i < _buttons.Count Then _buttons(i).Focus()
        End Sub
    End Class

End Namespace
