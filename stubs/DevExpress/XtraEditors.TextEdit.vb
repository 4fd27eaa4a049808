' Stand-in for DevExpress.XtraEditors.TextEdit and MemoEdit (text editors with masks) of the DevExpress WinForms suite.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Mask

Namespace DevExpress.XtraEditors

    ''' <summary>Input mask of a TextEdit: RegEx (and Simple, read as a regular expression) limits what the user can enter.</summary>
    Partial Public Class MaskProperties
        Private _mask As String = "", _type As MaskType, _regex As System.Text.RegularExpressions.Regex
        Public Property EditMask As String
            Get
                Return _mask
            End Get
            Set(value As String)
                _mask = If(value, "") : _regex = Nothing
            End Set
        End Property
        Public Property MaskType As MaskType
            Get
                Return _type
            End Get
            Set(value As MaskType)
                _type = value : _regex = Nothing
            End Set
        End Property
        ''' <summary>True when text is acceptable: empty, or a full match of the mask (always true without a mask).</summary>
        Public Function Accepts(text As String) As Boolean
            ' Simple masks are matched here as regular expressions, unlike DevExpress, where the
            ' Simple mask type has its own placeholder syntax. So a Simple mask such as "000-00"
            ' only accepts the literal characters 000-00 in this stub.
            If _type = MaskType.None OrElse _mask = "" OrElse String.IsNullOrEmpty(text) Then Return True
            If _regex Is Nothing Then _regex = New System.Text.RegularExpressions.Regex("^(?:" & _mask & ")$")
            Return _regex.IsMatch(text)
        End Function
    End Class

    Partial Public Class TextEditProperties
        Inherits EditorProperties
        Private ReadOnly _owner As TextEdit
        Public ReadOnly Property Mask As New MaskProperties
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property AppearanceFocused As New AppearanceObject
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject
        Friend Sub New(owner As TextEdit)
            _owner = owner
            For Each a In {Appearance, AppearanceDisabled, AppearanceFocused, AppearanceReadOnly}
                AddHandler a.Changed, Sub() _owner.UpdateAppearance()
            Next
        End Sub
        Public Property MaxLength As Integer
            Get
                Return _owner.MaxLength
            End Get
            Set(value As Integer)
                ' Zero or a negative value is stored as 32767 here, and the getter then reads back
                ' 32767. In DevExpress, a MaxLength of 0 means no limit.
                _owner.MaxLength = If(value <= 0, 32767, value)
            End Set
        End Property
        Public Property CharacterCasing As CharacterCasing
            Get
                Return _owner.CharacterCasing
            End Get
            Set(value As CharacterCasing)
                _owner.CharacterCasing = value
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return _owner.ReadOnly
            End Get
            Set(value As Boolean)
                _owner.ReadOnly = value
            End Set
        End Property
        Public Property ScrollBars As ScrollBars
            Get
                Return _owner.ScrollBars
            End Get
            Set(value As ScrollBars)
                _owner.ScrollBars = value
            End Set
        End Property
        Public Property WordWrap As Boolean
            Get
                Return _owner.WordWrap
            End Get
            Set(value As Boolean)
                _owner.WordWrap = value
            End Set
        End Property
    End Class

    ''' <summary>A single-line text editor. EditValueChanged fires on every text change (user or code) except
    ''' while the designer initializes Properties; KeyPress/Leave/Validated are the TextBox's own, sender = Me.</summary>
    Partial Public Class TextEdit
        Inherits TextBox
        Private _toolTip As String, _lastText As String = "", _codeSet As Boolean
        Public ReadOnly Property Properties As TextEditProperties
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Properties = New TextEditProperties(Me)
        End Sub

        Public Property EditValue As Object
            Get
                ' This getter always gives the text as a String, so a number or date assigned to
                ' EditValue comes back as text. DevExpress's EditValue keeps the object that was
                ' assigned.
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                _codeSet = True
                Try
                    MyBase.Text = value
                Finally
                    _codeSet = False
                End Try
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = value : EditorToolTip.SetText(value, Me)
            End Set
        End Property

        ''' <summary>Typed characters the mask would not accept are refused (after the program's own KeyPress handlers).</summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse [ReadOnly] Then Return
            Dim c As String = e.KeyChar
            If CharacterCasing = CharacterCasing.Upper Then c = c.ToUpper() Else If CharacterCasing = CharacterCasing.Lower Then c = c.ToLower()
            Dim t As String = Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, c)
            If Not Properties.Mask.Accepts(t) Then e.Handled = True
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            ' A user change (e.g. a paste) the mask does not accept is undone.
            If Not _codeSet AndAlso Not Properties.Mask.Accepts(MyBase.Text) Then
                Dim pos As Integer = Math.Max(0, SelectionStart - 1)
                Text = _lastText
                SelectionStart = Math.Min(pos, _lastText.Length)
                Return
            End If
            Dim changed As Boolean = MyBase.Text <> _lastText
            _lastText = MyBase.Text
            MyBase.OnTextChanged(e)
            If changed AndAlso Not Properties.IsLoading Then RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub UpdateAppearance()
            Dim p = Properties, state As AppearanceObject = p.Appearance
            If Not Enabled Then
                state = p.AppearanceDisabled
            ElseIf [ReadOnly] Then
                state = p.AppearanceReadOnly
            ElseIf Focused Then
                state = p.AppearanceFocused
            End If
            state.ApplyTo(Me, p.Appearance)
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e) : UpdateAppearance()
        End Sub
        Protected Overrides Sub OnReadOnlyChanged(e As EventArgs)
            MyBase.OnReadOnlyChanged(e) : UpdateAppearance()
        End Sub
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e) : UpdateAppearance()
        End Sub
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e) : UpdateAppearance()
        End Sub
    End Class

    ''' <summary>A multi-line text editor.</summary>
    Partial Public Class MemoEdit
        Inherits TextEdit
        Public Sub New()
            Multiline = True
            AcceptsReturn = True
        End Sub
    End Class

End Namespace
