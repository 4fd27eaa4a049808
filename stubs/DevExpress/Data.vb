' Stand-in for DevExpress.Data (summary/sort enums and the custom summary event) of the DevExpress WinForms suite.
Namespace DevExpress.Data

    Public Enum SummaryItemType
        None
        Count
        Sum
        Custom
    End Enum

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    ''' <summary>Raised once per row of the view while a Custom summary is computed; TotalValue carries over.</summary>
    Public Class CustomSummaryEventArgs
        Inherits EventArgs
        Public Property FieldValue As Object
        Public Property Item As Object
        Public Property TotalValue As Object
        Public Property RowHandle As Integer
    End Class

End Namespace
