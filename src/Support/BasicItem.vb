' Holds a display text, an item ID and a primary key as one list entry, with ToString returning
' the text so bound lists show it and CompareTo ordering entries alphabetically by that text.
Option Explicit On
Option Strict On

Namespace Support
    Public NotInheritable Class BasicItem
        Implements IComparable

        Private _itemText As String
        Private _itemID As Integer
        Private _primaryKey As Integer

        ''' <summary>
        ''' Starts with empty text, ID -1 and key 0.
        ''' </summary>
        Public Sub New()

            _itemText = String.Empty
            _itemID = -1
            _primaryKey = 0

        End Sub
        ''' <summary>
        ''' The primary key keeps its default of 0, and the text is stored as given, without the
        ''' trim the ItemText setter applies.
        ''' </summary>
        Public Sub New(ByVal itemText As String, ByVal itemID As Integer)

            _itemText = itemText
            _itemID = itemID

        End Sub
        Public Sub New(ByVal itemText As String, ByVal itemID As Integer, ByVal primaryKey As Integer)

            _itemText = itemText
            _itemID = itemID
            _primaryKey = primaryKey

        End Sub

        Public Property ItemText() As String
            Get
                Return Me._itemText
            End Get
            Set(ByVal value As String)
                ' Surrounding whitespace is dropped on every assignment through this property.
                Me._itemText = value.Trim
            End Set
        End Property
        Public Property ItemID() As Integer
            Get
                Return Me._itemID
            End Get
            Set(ByVal value As Integer)
                Me._itemID = value
            End Set
        End Property
        Public Property PrimaryKey() As Integer
            Get
                Return Me._primaryKey
            End Get
            Set(ByVal Value As Integer)
                Me._primaryKey = Value
            End Set
        End Property

        Public Overrides Function ToString() As String

            Return Me._itemText

        End Function
        ''' <summary>
        ''' Returns the relative sort order for the comparing objects. Sorted by ItemText.
        ''' </summary>
        ''' <param name="obj">The object to compare.</param>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            ' Nothing and any other type fail this test, so sorting a list that mixes in other
            ' objects raises the ArgumentException below.
            If TypeOf obj Is BasicItem Then
                Dim other As BasicItem = DirectCast(obj, BasicItem)
                ' Uses String.CompareTo, which compares culture-sensitively rather than by ordinal
                ' character codes.
                Return Me.ItemText.CompareTo(other.ItemText)
            Else
                Throw New ArgumentException("object is not a BasicItem")
            End If

        End Function

    End Class
End Namespace
