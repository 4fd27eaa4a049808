' Stand-in for DevExpress.XtraEditors basic controls (XtraMessageBox, SimpleButton, LabelControl, GroupControl, ProgressBarControl) of the DevExpress WinForms suite.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        [Default]
        TopCenter
        MiddleCenter
        MiddleLeft
        MiddleRight
    End Enum

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    Public Enum HighlightStyle
        [Default]
        Standard
        Skinned
    End Enum

    ''' <summary>Modal message box: the program's three overloads, shown by the WinForms MessageBox.</summary>
    Partial Public NotInheritable Class XtraMessageBox
        Private Sub New()
        End Sub
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End Function
    End Class

    ''' <summary>The item list of an editor, which redraws the editor on every change.</summary>
    Public Class EditorItemCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Private ReadOnly _changed As Action
        Friend Sub New(changed As Action)
            _changed = changed
        End Sub
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item) : _changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index) : _changed()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item) : _changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems() : _changed()
        End Sub
    End Class

    ''' <summary>The ToolTip text of the editors, shown by one shared WinForms ToolTip.</summary>
    Friend NotInheritable Class EditorToolTip
        Private Shared _tip As System.Windows.Forms.ToolTip
        Friend Shared Sub SetText(text As String, ParamArray targets As Control())
            If _tip Is Nothing Then _tip = New System.Windows.Forms.ToolTip()
            For Each c In targets
                Dim target As Control = c
                If _tip.GetToolTip(target) = "" Then AddHandler target.Disposed, Sub() _tip.SetToolTip(target, Nothing)
                _tip.SetToolTip(target, text)
            Next
        End Sub
    End Class

    ''' <summary>Base of the editors' Properties objects: appearance and the designer's BeginInit/EndInit
    ''' (events of the owning editor are not raised while initializing).</summary>
    Partial Public Class EditorProperties
        Implements System.ComponentModel.ISupportInitialize
        Private _init As Integer
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property IsLoading As Boolean
            Get
                Return _init > 0
            End Get
        End Property
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init += 1
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If _init > 0 Then _init -= 1
        End Sub
    End Class

    Partial Public Class SimpleButtonImageOptions
        Private ReadOnly _owner As SimpleButton
        Private _location As ImageLocation
        Friend Sub New(owner As SimpleButton)
            _owner = owner
        End Sub
        Public Property Image As Image
            Get
                Return _owner.Image
            End Get
            Set(value As Image)
                _owner.Image = value
            End Set
        End Property
        ''' <summary>Where the image sits relative to the caption.</summary>
        Public Property Location As ImageLocation
            Get
                Return _location
            End Get
            Set(value As ImageLocation)
                _location = value
                Select Case value
                    Case ImageLocation.MiddleLeft : _owner.TextImageRelation = TextImageRelation.ImageBeforeText
                    Case ImageLocation.MiddleRight : _owner.TextImageRelation = TextImageRelation.TextBeforeImage
                    Case ImageLocation.TopCenter, ImageLocation.MiddleCenter : _owner.TextImageRelation = TextImageRelation.ImageAboveText
                    Case Else : _owner.TextImageRelation = TextImageRelation.ImageBeforeText
                End Select
            End Set
        End Property
    End Class

    ''' <summary>A push button with appearance, image location and tooltip.</summary>
    Partial Public Class SimpleButton
        Inherits Button
        Private _toolTip As String
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions(Me)
            ImageOptions.Location = ImageLocation.Default
            UseVisualStyleBackColor = True
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public Property ImageLocation As ImageLocation
            Get
                Return ImageOptions.Location
            End Get
            Set(value As ImageLocation)
                ImageOptions.Location = value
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
        ' Mono does not move a hidden anchored control when its form is resized (WinForms does), so a
        ' button that a form shows later keeps its distances to the form's edges here and takes them up
        ' when it is shown.
        Private _distRight, _distBottom As Integer
        Protected Overrides Sub OnLocationChanged(e As EventArgs)
            MyBase.OnLocationChanged(e) : KeepDistances()
        End Sub
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e) : KeepDistances()
        End Sub
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e) : KeepDistances()
        End Sub
        Private Sub KeepDistances()
            If Parent Is Nothing Then Return
            _distRight = Parent.ClientSize.Width - Right : _distBottom = Parent.ClientSize.Height - Bottom
        End Sub
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            If Visible AndAlso Parent IsNot Nothing Then
                Dim x As Integer = Left, y As Integer = Top
                If (Anchor And (AnchorStyles.Left Or AnchorStyles.Right)) = AnchorStyles.Right Then x = Parent.ClientSize.Width - _distRight - Width
                If (Anchor And (AnchorStyles.Top Or AnchorStyles.Bottom)) = AnchorStyles.Bottom Then y = Parent.ClientSize.Height - _distBottom - Height
                Location = New Point(x, y)
            End If
            MyBase.OnVisibleChanged(e)
        End Sub
    End Class

    ''' <summary>A text label with appearance, border and auto-size modes (Vertical keeps the width and grows the height).</summary>
    Partial Public Class LabelControl
        Inherits Label
        Private _mode As LabelAutoSizeMode, _border As BorderStyles
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Sub New()
            AutoSize = True
            AddHandler Appearance.Changed, Sub()
                                               Appearance.ApplyTo(Me)
                                               TextAlign = Appearance.TextOptions.ToContentAlignment(ContentAlignment.TopLeft)
                                           End Sub
        End Sub
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _mode
            End Get
            Set(value As LabelAutoSizeMode)
                _mode = value
                AutoSize = (value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal)
                FitHeight()
            End Set
        End Property
        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(value As BorderStyles)
                _border = value
                MyBase.BorderStyle = If(value = BorderStyles.Simple OrElse value = BorderStyles.HotFlat, System.Windows.Forms.BorderStyle.FixedSingle, System.Windows.Forms.BorderStyle.None)
            End Set
        End Property
        Private Sub FitHeight()
            If _mode <> LabelAutoSizeMode.Vertical Then Return
            Dim w As Integer = Math.Max(1, ClientSize.Width - Padding.Horizontal)
            Dim h As Integer = TextRenderer.MeasureText(If(Text = "", " ", Text), Font, New Size(w, Integer.MaxValue), TextFormatFlags.WordBreak).Height
            h += Padding.Vertical + (Height - ClientSize.Height)
            If Height <> h Then Height = h
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e) : FitHeight()
        End Sub
        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Return MyBase.GetPreferredSize(proposedSize) + Padding.Size
        End Function
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e) : FitHeight()
        End Sub
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e) : FitHeight()
        End Sub
    End Class

    ''' <summary>A container with a caption band.</summary>
    Partial Public Class GroupControl
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
            AddHandler AppearanceCaption.Changed, Sub() UpdateCaption()
            UpdateCaption()
        End Sub
        Private ReadOnly Property CaptionFont As Font
            Get
                Return If(AppearanceCaption.Font, Font)
            End Get
        End Property
        Private Sub UpdateCaption()
            Padding = New Padding(2, CaptionFont.Height + 6, 2, 2)
            Invalidate()
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e) : Invalidate()
        End Sub
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e) : UpdateCaption()
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e) : Invalidate()
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim band As New Rectangle(0, 0, Width - 1, Padding.Top - 1)
            Using b As New SolidBrush(SystemColors.ControlLight)
                e.Graphics.FillRectangle(b, band)
            End Using
            e.Graphics.DrawRectangle(SystemPens.ControlDark, New Rectangle(0, 0, Width - 1, Height - 1))
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, band.Bottom, Width - 1, band.Bottom)
            TextRenderer.DrawText(e.Graphics, Text, CaptionFont, New Rectangle(6, 0, Width - 12, band.Height),
                                  If(Not Enabled, SystemColors.GrayText, If(AppearanceCaption.ForeColor.IsEmpty, ForeColor, AppearanceCaption.ForeColor)), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        End Sub
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class ProgressBarProperties
        Inherits EditorProperties
        Private ReadOnly _owner As Control
        Private _showTitle As Boolean
        Friend Sub New(owner As Control)
            _owner = owner
        End Sub
        ''' <summary>Show the percentage as text on the bar.</summary>
        Public Property ShowTitle As Boolean
            Get
                Return _showTitle
            End Get
            Set(value As Boolean)
                _showTitle = value : _owner.Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>A 0..100 progress bar that repaints at once when Position changes.</summary>
    Partial Public Class ProgressBarControl
        Inherits Control
        Private _position As Integer
        Public ReadOnly Property Properties As ProgressBarProperties
        Public Sub New()
            Properties = New ProgressBarProperties(Me)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            SetStyle(ControlStyles.Selectable, False)
            AddHandler Properties.Appearance.Changed, Sub() Properties.Appearance.ApplyTo(Me)
        End Sub
        Public Property Position As Integer
            Get
                Return _position
            End Get
            Set(value As Integer)
                ' The range is fixed at 0 to 100 in this stub, whereas DevExpress clamps Position
                ' to Properties.Minimum and Properties.Maximum, which default to 0 and 100.
                _position = Math.Max(0, Math.Min(100, value))
                Invalidate()
                If IsHandleCreated AndAlso Visible Then Update()
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(SystemColors.Window)
            Dim inner As New Rectangle(1, 1, Width - 2, Height - 2)
            Dim fill As New Rectangle(inner.X, inner.Y, CInt(inner.Width * _position / 100.0), inner.Height)
            Using b As New SolidBrush(SystemColors.Highlight)
                g.FillRectangle(b, fill)
            End Using
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            If Properties.ShowTitle Then
                TextRenderer.DrawText(g, _position & "%", Font, inner, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub
    End Class

End Namespace
