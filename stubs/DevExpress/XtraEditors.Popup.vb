' Stand-in for DevExpress.XtraEditors.ComboBoxEdit and DateEdit (drop-down editors) of the DevExpress WinForms suite.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Calendar
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    Partial Public Class PopupEditProperties
        Inherits EditorProperties
        ''' <summary>
        ''' Buttons added here are only stored, and each editor draws one fixed drop-down button,
        ''' whereas in DevExpress every button in this collection is shown on the editor.
        ''' </summary>
        Public ReadOnly Property Buttons As New EditorButtonCollection
    End Class

    ''' <summary>Base of the drop-down editors: a text box, a drop-down button and a popup window.</summary>
    Partial Public MustInherit Class PopupBaseEdit
        Inherits Control
        Friend ReadOnly Edit As New TextBox With {.Dock = DockStyle.Fill}
        Private ReadOnly _button As New Button With {.Dock = DockStyle.Right, .Width = 18, .TabStop = False}
        Private _popup As ToolStripDropDown, _host As ToolStripControlHost, _content As Control
        Private _toolTip As String

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False) ' Tab goes straight to the text box
            Controls.Add(Edit)
            Controls.Add(_button)
            AddHandler _button.Paint, AddressOf PaintArrow
            AddHandler _button.Click, Sub() ShowPopup()
            AddHandler Edit.KeyDown, AddressOf EditKeyDown
            Size = New Size(100, 20)
        End Sub

        ''' <summary>The control shown in the popup (created once).</summary>
        Protected MustOverride Function CreatePopupControl() As Control
        ''' <summary>Called before each showing, to fill and size the popup control.</summary>
        Protected MustOverride Sub PreparePopup(content As Control)
        ''' <summary>Keys typed in the text box (Alt+Down and F4 open the popup).</summary>
        Protected Overridable Sub EditKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.F4 OrElse (e.Alt AndAlso e.KeyCode = Keys.Down) Then
                ShowPopup() : e.Handled = True
            End If
        End Sub

        Friend Sub ShowPopup()
            If _popup Is Nothing Then
                _content = CreatePopupControl()
                _host = New ToolStripControlHost(_content) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False, .ControlAlign = ContentAlignment.TopLeft}
                _popup = New ToolStripDropDown With {.Padding = Padding.Empty}
                _popup.Items.Add(_host)
            End If
            PreparePopup(_content)
            _host.Size = _content.Size
            _popup.Show(Me, New Point(0, Height))
            _content.Focus()
        End Sub

        Friend Sub ClosePopup()
            If _popup IsNot Nothing Then _popup.Close()
        End Sub

        Private Sub PaintArrow(sender As Object, e As PaintEventArgs)
            Dim cx As Integer = _button.Width \ 2, cy As Integer = _button.Height \ 2
            e.Graphics.FillPolygon(If(Enabled, SystemBrushes.ControlText, SystemBrushes.GrayText),
                                   {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
        End Sub

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = value : EditorToolTip.SetText(value, Me, Edit, _button)
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e) : Edit.Focus()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _popup IsNot Nothing Then _popup.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' ---------------------------------------------------------------- ComboBoxEdit

    ''' <summary>The items of a ComboBoxEdit (any objects; shown by ToString).</summary>
    Partial Public Class ComboBoxItemCollection
        Inherits EditorItemCollection(Of Object)
        Friend Sub New(owner As ComboBoxEdit)
            MyBase.New(AddressOf owner.ItemsChanged)
        End Sub
    End Class

    Partial Public Class ComboBoxProperties
        Inherits PopupEditProperties
        Private ReadOnly _owner As ComboBoxEdit
        Private _style As TextEditStyles
        Public ReadOnly Property Items As ComboBoxItemCollection
        ''' <summary>
        ''' Only the Font of this appearance reaches the drop-down list (see PreparePopup), whereas
        ''' DevExpress also applies its colors and other appearance settings to the list.
        ''' </summary>
        Public ReadOnly Property AppearanceDropDown As New AppearanceObject
        Public Property DropDownRows As Integer = 7
        ''' <summary>
        ''' Only stored: the ListBox ignores it, whereas DevExpress uses it to choose how the item
        ''' under the mouse is highlighted.
        ''' </summary>
        Public Property HighlightedItemStyle As HighlightStyle
        Friend Sub New(owner As ComboBoxEdit)
            _owner = owner
            Items = New ComboBoxItemCollection(owner)
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(_owner)
        End Sub
        ''' <summary>DisableTextEditor: pick from the list only, no typing.</summary>
        Public Property TextEditStyle As TextEditStyles
            Get
                Return _style
            End Get
            Set(value As TextEditStyles)
                _style = value
                _owner.Edit.ReadOnly = (value = TextEditStyles.DisableTextEditor)
                _owner.Edit.BackColor = SystemColors.Window
            End Set
        End Property
    End Class

    ''' <summary>A drop-down list editor. EditValue is the chosen object (or a placeholder text);
    ''' SelectedIndex is its index in Properties.Items; SelectedIndexChanged fires whenever that index
    ''' changes, by the user or by code.</summary>
    Partial Public Class ComboBoxEdit
        Inherits PopupBaseEdit
        Private _value As Object, _lastIndex As Integer = -1
        Public ReadOnly Property Properties As ComboBoxProperties
        ''' <summary>
        ''' Only SelectedIndexChanged is declared here, whereas the DevExpress ComboBoxEdit, being a
        ''' BaseEdit, also raises EditValueChanging and EditValueChanged.
        ''' </summary>
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            Properties = New ComboBoxProperties(Me)
            AddHandler Edit.Click, Sub() If Edit.ReadOnly Then ShowPopup()
        End Sub

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                Edit.Text = If(value Is Nothing, "", value.ToString())
                CheckIndex()
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return If(_value Is Nothing, -1, Properties.Items.IndexOf(_value))
            End Get
            Set(value As Integer)
                EditValue = If(value >= 0 AndAlso value < Properties.Items.Count, Properties.Items(value), Nothing)
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Dim i As Integer = SelectedIndex
                Return If(i >= 0, Properties.Items(i), Nothing)
            End Get
            Set(value As Object)
                SelectedIndex = Properties.Items.IndexOf(value)
            End Set
        End Property

        ''' <summary>The shown text; setting it picks the item with that text, or shows it as a placeholder.</summary>
        Public Overrides Property Text As String
            Get
                Return Edit.Text
            End Get
            Set(value As String)
                For Each o In Properties.Items
                    If o IsNot Nothing AndAlso o.ToString() = value Then EditValue = o : Return
                Next
                EditValue = value
            End Set
        End Property

        Friend Sub ItemsChanged()
            CheckIndex()
        End Sub

        Private Sub CheckIndex()
            Dim i As Integer = SelectedIndex
            If i = _lastIndex Then Return
            _lastIndex = i
            If Not Properties.IsLoading Then RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub EditKeyDown(sender As Object, e As KeyEventArgs)
            MyBase.EditKeyDown(sender, e)
            If e.Handled OrElse e.Alt OrElse Properties.Items.Count = 0 Then Return
            If e.KeyCode = Keys.Down Then
                SelectedIndex = Math.Min(SelectedIndex + 1, Properties.Items.Count - 1) : e.Handled = True
            ElseIf e.KeyCode = Keys.Up Then
                SelectedIndex = Math.Max(SelectedIndex - 1, 0) : e.Handled = True
            End If
        End Sub

        Protected Overrides Function CreatePopupControl() As Control
            Dim list As New ListBox With {.BorderStyle = BorderStyle.FixedSingle, .IntegralHeight = False}
            AddHandler list.MouseClick, Sub(s, e)
                                            Dim i As Integer = list.IndexFromPoint(e.Location)
                                            If i >= 0 Then Choose(i)
                                        End Sub
            AddHandler list.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Enter AndAlso list.SelectedIndex >= 0 Then Choose(list.SelectedIndex)
                                     End Sub
            Return list
        End Function

        Protected Overrides Sub PreparePopup(content As Control)
            Dim list = DirectCast(content, ListBox)
            list.Font = If(Properties.AppearanceDropDown.Font, Font)
            list.Items.Clear()
            For Each o In Properties.Items
                list.Items.Add(o)
            Next
            list.SelectedIndex = SelectedIndex
            Dim rows As Integer = Math.Max(1, Math.Min(Properties.Items.Count, Math.Max(1, Properties.DropDownRows)))
            list.Size = New Size(Width, rows * list.ItemHeight + 4)
        End Sub

        Private Sub Choose(index As Integer)
            ClosePopup()
            SelectedIndex = index
            Edit.Focus()
        End Sub
    End Class

    ' ---------------------------------------------------------------- DateEdit

    ''' <summary>Properties of the (unused) time part of a DateEdit.</summary>
    Partial Public Class TimeEditProperties
        Inherits PopupEditProperties
    End Class

    Partial Public Class DateEditProperties
        Inherits PopupEditProperties
        ''' <summary>Earliest date the user may choose (Date.MinValue = no limit).</summary>
        Public Property MinValue As Date
        ''' <summary>Show the "Today" row under the calendar.</summary>
        Public Property ShowToday As Boolean = True
        ''' <summary>
        ''' These two are only stored and nothing here reads them, whereas in DevExpress these
        ''' settings configure the time editor that the calendar drop-down can show.
        ''' </summary>
        Public ReadOnly Property CalendarTimeProperties As New TimeEditProperties
        Public ReadOnly Property VistaTimeProperties As New TimeEditProperties
    End Class

    ''' <summary>A date editor with a drop-down calendar. A user choice raises EditValueChanging (Cancel keeps the old
    ''' date) and is refused before MinValue; every change, by the user or by code, raises EditValueChanged and DateTimeChanged.</summary>
    Partial Public Class DateEdit
        Inherits PopupBaseEdit
        Private _value As Object
        Public ReadOnly Property Properties As New DateEditProperties
        Public Event EditValueChanged As EventHandler
        Public Event DateTimeChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        ''' <summary>Raised for each day cell of the drop-down calendar.</summary>
        Public Event DrawItem As CustomDrawDayNumberCellEventHandler

        Public Sub New()
            AddHandler Properties.Appearance.Changed, Sub() Properties.Appearance.ApplyTo(Me)
            AddHandler Edit.Leave, Sub() CommitTyped()
        End Sub

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                SetValue(If(value Is Nothing OrElse TypeOf value Is DBNull, Nothing, CObj(CDate(value))), False)
            End Set
        End Property

        Public Property DateTime As Date
            Get
                Return If(_value Is Nothing, Date.MinValue, CDate(_value))
            End Get
            Set(value As Date)
                SetValue(value, False)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return Edit.Text
            End Get
            Set(value As String)
                Edit.Text = value
                CommitTyped()
            End Set
        End Property

        ''' <summary>Changes the value; a user change can be cancelled by EditValueChanging.</summary>
        Private Sub SetValue(newValue As Object, byUser As Boolean)
            If Not Object.Equals(newValue, _value) AndAlso byUser Then
                Dim e As New ChangingEventArgs(_value, newValue)
                RaiseEvent EditValueChanging(Me, e)
                If e.Cancel Then newValue = _value
            End If
            Dim changed As Boolean = Not Object.Equals(newValue, _value)
            _value = newValue
            ShowValue()
            If changed AndAlso Not Properties.IsLoading Then
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
                RaiseEvent DateTimeChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub ShowValue()
            Edit.Text = If(_value Is Nothing, "", CDate(_value).ToShortDateString())
        End Sub

        Friend Function IsAllowed(day As Date) As Boolean
            Return day.Date >= Properties.MinValue.Date
        End Function

        ''' <summary>A date chosen by the user (calendar click or typed text).</summary>
        Friend Sub ChooseDate(day As Date)
            If IsAllowed(day) Then SetValue(day.Date, True) Else ShowValue()
        End Sub

        Private Sub CommitTyped()
            Dim d As Date
            If Edit.Text.Trim() <> "" AndAlso Date.TryParse(Edit.Text, d) Then ChooseDate(d) Else ShowValue()
        End Sub

        Protected Overrides Sub EditKeyDown(sender As Object, e As KeyEventArgs)
            MyBase.EditKeyDown(sender, e)
            If e.KeyCode = Keys.Enter Then CommitTyped() : e.Handled = True
        End Sub

        Friend Sub RaiseDrawItem(e As CustomDrawDayNumberCellEventArgs)
            RaiseEvent DrawItem(Me, e)
        End Sub

        Protected Overrides Function CreatePopupControl() As Control
            Return New DateEditCalendar(Me)
        End Function

        Protected Overrides Sub PreparePopup(content As Control)
            Dim start As Date = If(_value Is Nothing, If(Properties.MinValue > Now.Date, Properties.MinValue, Now.Date), CDate(_value))
            DirectCast(content, DateEditCalendar).Reset(start)
        End Sub
    End Class

    ''' <summary>The drop-down month calendar of a DateEdit; every day cell goes through the DrawItem event.</summary>
    Friend Class DateEditCalendar
        Inherits Control
        Private Const CellW As Integer = 30, CellH As Integer = 20, HeadH As Integer = 24
        Private ReadOnly _owner As DateEdit
        Private _month As Date

        Friend Sub New(owner As DateEdit)
            _owner = owner
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
        End Sub

        Friend Sub Reset(shown As Date)
            _month = New Date(shown.Year, shown.Month, 1)
            Font = _owner.Font
            Size = New Size(7 * CellW + 2, HeadH + CellH * 7 + If(_owner.Properties.ShowToday, CellH, 0) + 2)
            Invalidate()
        End Sub

        Private ReadOnly Property FirstCellDate As Date
            Get
                Return _month.AddDays(-CInt(_month.DayOfWeek))
            End Get
        End Property

        Private Function CellBounds(i As Integer) As Rectangle
            Return New Rectangle(1 + (i Mod 7) * CellW, HeadH + CellH * (1 + i \ 7), CellW, CellH)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            Dim head As New Rectangle(1, 1, Width - 2, HeadH - 1)
            g.FillRectangle(SystemBrushes.Control, head)
            TextRenderer.DrawText(g, "<", Font, New Rectangle(1, 1, 24, HeadH - 1), SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            TextRenderer.DrawText(g, ">", Font, New Rectangle(Width - 25, 1, 24, HeadH - 1), SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            TextRenderer.DrawText(g, _month.ToString("MMMM yyyy"), Font, head, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Dim names = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortestDayNames
            For d As Integer = 0 To 6
                TextRenderer.DrawText(g, names(d), Font, New Rectangle(1 + d * CellW, HeadH, CellW, CellH), SystemColors.GrayText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
            Dim selected As Object = _owner.EditValue
            For i As Integer = 0 To 41
                Dim day As Date = FirstCellDate.AddDays(i), r As Rectangle = CellBounds(i)
                Dim args As New CustomDrawDayNumberCellEventArgs(day, g, r)
                _owner.RaiseDrawItem(args)
                If args.Handled Then Continue For
                Dim fore As Color = If(day.Month = _month.Month AndAlso _owner.IsAllowed(day), SystemColors.ControlText, SystemColors.GrayText)
                If selected IsNot Nothing AndAlso CDate(selected).Date = day Then
                    g.FillRectangle(SystemBrushes.Highlight, r) : fore = SystemColors.HighlightText
                End If
                If _owner.Properties.ShowToday AndAlso day = Now.Date Then g.DrawRectangle(Pens.IndianRed, r.X + 1, r.Y, r.Width - 3, r.Height - 1)
                TextRenderer.DrawText(g, day.Day.ToString(), Font, r, fore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
            If _owner.Properties.ShowToday Then
                TextRenderer.DrawText(g, "Today", Font, New Rectangle(1, HeadH + CellH * 7, Width - 2, CellH), SystemColors.HotTrack, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Y < HeadH Then
                If e.X < 25 Then _month = _month.AddMonths(-1) : Invalidate()
                If e.X > Width - 25 Then _month = _month.AddMonths(1) : Invalidate()
                Return
            End If
            Dim row As Integer = (e.Y - HeadH) \ CellH - 1, col As Integer = (e.X - 1) \ CellW
            Dim day As Date
            If row >= 0 AndAlso row < 6 AndAlso col >= 0 AndAlso col < 7 Then
                day = FirstCellDate.AddDays(row * 7 + col)
            ElseIf row = 6 AndAlso _owner.Properties.ShowToday Then
                day = Now.Date
            Else
                Return
            End If
            If Not _owner.IsAllowed(day) Then Return
            _owner.ClosePopup()
            _owner.ChooseDate(day)
        End Sub
    End Class

End Namespace
