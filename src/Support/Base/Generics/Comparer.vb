Imports System.ComponentModel

Namespace Support.Base.Generics

    ''' <summary>
    ''' Compares two items by one or several bound properties, each ascending or descending.
    ''' </summary>
    Public Class Comparer(Of T)
        Implements IComparer(Of T)

        ''' <summary>
        ''' The sorts are in priority order. A later sort only decides between items that every
        ''' earlier sort found equal.
        ''' </summary>
        Private ReadOnly _sorts As List(Of ListSortDescription)

        Public Sub New(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
            _sorts = New List(Of ListSortDescription) From {New ListSortDescription(prop, direction)}
        End Sub

        Public Sub New(ByVal sorts As ListSortDescriptionCollection)
            _sorts = sorts.Cast(Of ListSortDescription)().ToList()
        End Sub

        Public Function Compare(ByVal x As T, ByVal y As T) As Integer Implements IComparer(Of T).Compare
            For Each sort As ListSortDescription In _sorts
                ' Comparer.Default sorts Nothing before any value and throws when the values are
                ' not IComparable. For example, with Name ascending then Age descending, two equal
                ' names with ages 30 and 20 compare as 1, and the negation gives -1, so the age of
                ' 30 comes first.
                Dim result As Integer = System.Collections.Comparer.Default.Compare(sort.PropertyDescriptor.GetValue(x), sort.PropertyDescriptor.GetValue(y))
                If sort.SortDirection = ListSortDirection.Descending Then result = -result
                If result <> 0 Then Return result
            Next
            ' Items equal under every sort compare as 0.
            Return 0
        End Function

    End Class

End Namespace
