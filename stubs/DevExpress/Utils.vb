' Stand-in for DevExpress.Utils (enums and the shared appearance object) of the DevExpress WinForms suite.
Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Enum ToolTipType
        [Default]
        Standard
        SuperTip
    End Enum

    ''' <summary>The Use* flags of an appearance (stored only).</summary>
    Partial Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property HighPriority As Boolean
    End Class

    ''' <summary>Text layout options of an appearance.</summary>
    Partial Public Class TextOptions
        Friend Owner As AppearanceObject
        Private _h As HorzAlignment, _v As VertAlignment, _w As WordWrap
        Public Property HAlignment As HorzAlignment
            Get
                Return _h
            End Get
            Set(value As HorzAlignment)
                _h = value : Owner?.OnChanged()
            End Set
        End Property
        Public Property VAlignment As VertAlignment
            Get
                Return _v
            End Get
            Set(value As VertAlignment)
                _v = value : Owner?.OnChanged()
            End Set
        End Property
        Public Property WordWrap As WordWrap
            Get
                Return _w
            End Get
            Set(value As WordWrap)
                _w = value : Owner?.OnChanged()
            End Set
        End Property

        ''' <summary>ContentAlignment for the stored alignments; Default parts come from fallback.</summary>
        Public Function ToContentAlignment(fallback As ContentAlignment) As ContentAlignment
            Dim f As Integer = CInt(fallback)
            Dim col As Integer = If((f And &H111) <> 0, 0, If((f And &H222) <> 0, 1, 2))
            Dim row As Integer = If(f < 16, 0, If(f < 256, 1, 2))
            If _h <> HorzAlignment.Default Then col = CInt(_h) - 1
            If _v <> VertAlignment.Default Then row = CInt(_v) - 1
            Return CType(1 << (row * 4 + col), ContentAlignment)
        End Function

        ''' <summary>HorizontalAlignment for the stored horizontal alignment.</summary>
        Public Function ToHorizontalAlignment(fallback As HorizontalAlignment) As HorizontalAlignment
            Select Case _h
                Case HorzAlignment.Near : Return HorizontalAlignment.Left
                Case HorzAlignment.Center : Return HorizontalAlignment.Center
                Case HorzAlignment.Far : Return HorizontalAlignment.Right
            End Select
            Return fallback
        End Function
    End Class

    ''' <summary>Font/colours/options shape shared by every Appearance* property.
    ''' Unset values are Nothing / Color.Empty; Changed is raised on every change.</summary>
    Partial Public Class AppearanceObject
        Private _font As Font, _back As Color = Color.Empty, _fore As Color = Color.Empty
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As TextOptions
        Public Event Changed As EventHandler

        Public Sub New()
            TextOptions = New TextOptions With {.Owner = Me}
        End Sub

        ''' <summary>
        ''' An unset Font reads as Nothing in this stub, whereas a DevExpress AppearanceObject
        ''' returns a default font.
        ''' </summary>
        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value : OnChanged()
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                ' Assigning BackColor, ForeColor or Font in this stub leaves the matching
                ' Options.Use* flag as it was, unlike DevExpress, which sets that flag to True on
                ' assignment. ApplyTo also ignores the flags and looks only at whether a value is
                ' set.
                _back = value : OnChanged()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value : OnChanged()
            End Set
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Copies the set font and colours onto a WinForms control; values unset here
        ''' are taken from fallback when given; values unset in both leave the control as it is.</summary>
        Public Sub ApplyTo(c As Control, Optional fallback As AppearanceObject = Nothing)
            If c Is Nothing Then Return
            Dim f As Font = If(_font, fallback?.Font)
            Dim b As Color = If(_back.IsEmpty AndAlso fallback IsNot Nothing, fallback.BackColor, _back)
            Dim fc As Color = If(_fore.IsEmpty AndAlso fallback IsNot Nothing, fallback.ForeColor, _fore)
            If f IsNot Nothing Then c.Font = f
            If Not b.IsEmpty Then c.BackColor = b
            If Not fc.IsEmpty Then c.ForeColor = fc
        End Sub
    End Class

End Namespace
