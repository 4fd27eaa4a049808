' Serializable holders for a check layout: a font size, a style number and labels with type, X/Y
' position and a selection flag.
Namespace Support

    <Serializable>
    Public Class CheckPrintingDesignerObject
        Public LabelType As Integer
        Public LabelX As Single
        Public LabelY As Single
        Public IsSelected As Boolean
    End Class

    <Serializable>
    Public Class CheckPrintingDesignerSettings
        Public FontSize As Single
        Public CheckPrintingStyle As Integer
        Public DesignerObjects As New List(Of CheckPrintingDesignerObject)
    End Class

End Namespace
