' Stand-in for DevExpress.Utils.ToolTipController (+ its ToolTip* types) and DevExpress.Utils.Drawing.GraphicsCache of the DevExpress WinForms suite.
Namespace DevExpress.Utils

    ''' <summary>Text shown for one hovered object; the tooltip stays while Object stays equal.</summary>
    Public Class ToolTipControlInfo
        Public Property [Object] As Object
        Public Property Text As String
        Public Sub New(obj As Object, text As String)
            Me.Object = obj
            Me.Text = text
        End Sub
    End Class

    Public Class ToolTipControllerGetActiveObjectInfoEventArgs
        Inherits EventArgs
        Public ReadOnly Property SelectedControl As System.Windows.Forms.Control
        Public ReadOnly Property ControlMousePosition As Point
        Public Property Info As ToolTipControlInfo
        Public Sub New(ctrl As System.Windows.Forms.Control, position As Point)
            SelectedControl = ctrl
            ControlMousePosition = position
        End Sub
    End Class

    ''' <summary>Asks its GetActiveObjectInfo handlers what to show as the mouse moves over an
    ''' attached control, and shows it with a WinForms ToolTip.</summary>
    Public Class ToolTipController
        Inherits System.ComponentModel.Component
        Public Property ToolTipType As ToolTipType
        Public Event GetActiveObjectInfo As EventHandler(Of ToolTipControllerGetActiveObjectInfoEventArgs)
        Private ReadOnly _tip As New System.Windows.Forms.ToolTip()
        Private _shownKey As Object, _shownOn As System.Windows.Forms.Control

        ''' <summary>Called by an attached control on mouse move; p is in that control's client coordinates.</summary>
        Friend Sub ProcessMouseMove(ctrl As System.Windows.Forms.Control, p As Point)
            Dim e As New ToolTipControllerGetActiveObjectInfoEventArgs(ctrl, p)
            RaiseEvent GetActiveObjectInfo(Me, e)
            If e.Info Is Nothing OrElse String.IsNullOrEmpty(e.Info.Text) Then
                HideHint()
            ElseIf Not (ctrl Is _shownOn AndAlso Object.Equals(e.Info.Object, _shownKey)) Then
                _shownKey = e.Info.Object
                _shownOn = ctrl
                _tip.Show(e.Info.Text, ctrl, p.X + 12, p.Y + 20)
            End If
        End Sub

        Friend Sub HideHint()
            If _shownOn IsNot Nothing Then _tip.Hide(_shownOn)
            _shownOn = Nothing
            _shownKey = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Drawing

    ''' <summary>Wraps the Graphics that painters draw on.</summary>
    Public Class GraphicsCache
        Implements IDisposable
        Public ReadOnly Property Graphics As Graphics
        Public Sub New(g As Graphics)
            Graphics = g
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
