' Represents one batch header record of a NACHA ACH file. The constructor takes an array of 13
' already-split field strings in a fixed order and stores each in its own string property.
' ToString lays them back out as a single line, with fixed-width padding for most fields. No field
' is validated or trimmed beyond the count check, so values pass through to the output as given.
Imports System

Namespace Support.Nacha
    Public Class BatchHeaderRecord
        ''' <summary>
        ''' Every field, including the dates and the batch number, is held as text; only BatchNumber
        ''' is converted, and only inside ToString.
        ''' </summary>
        Private _RecordTypeCode As String
        Private _ServiceClassCode As String
        Private _CompanyName As String
        Private _CompanyDiscretionayData As String
        Private _CompanyIdentification As String
        Private _StandardEntryClassCode As String
        Private _CompanyEntryDescription As String
        Private _CompanyDecsriptionDate As String
        Private _EffectiveEntryDate As String
        Private _SettlementDate_Julian As String
        Private _OriginatorStatusCode As String
        Private _OriginatingDFIIdentification As String
        Private _BatchNumber As String

        Public Property RecordTypeCode() As String
            Get
                Return Me._RecordTypeCode
            End Get
            Set(value As String)
                Me._RecordTypeCode = value
            End Set
        End Property
        Public Property ServiceClassCode() As String
            Get
                Return Me._ServiceClassCode
            End Get
            Set(value As String)
                Me._ServiceClassCode = value
            End Set
        End Property
        Public Property CompanyName() As String
            Get
                Return Me._CompanyName
            End Get
            Set(value As String)
                Me._CompanyName = value
            End Set
        End Property
        Public Property CompanyDiscretionayData() As String
            Get
                Return Me._CompanyDiscretionayData
            End Get
            Set(value As String)
                Me._CompanyDiscretionayData = value
            End Set
        End Property
        Public Property CompanyIdentification() As String
            Get
                Return Me._CompanyIdentification
            End Get
            Set(value As String)
                Me._CompanyIdentification = value
            End Set
        End Property
        Public Property StandardEntryClassCode() As String
            Get
                Return Me._StandardEntryClassCode
            End Get
            Set(value As String)
                Me._StandardEntryClassCode = value
            End Set
        End Property
        Public Property CompanyEntryDescription() As String
            Get
                Return Me._CompanyEntryDescription
            End Get
            Set(value As String)
                Me._CompanyEntryDescription = value
            End Set
        End Property
        Public Property CompanyDecsriptionDate() As String
            Get
                Return Me._CompanyDecsriptionDate
            End Get
            Set(value As String)
                Me._CompanyDecsriptionDate = value
            End Set
        End Property
        Public Property EffectiveEntryDate() As String
            Get
                Return Me._EffectiveEntryDate
            End Get
            Set(value As String)
                Me._EffectiveEntryDate = value
            End Set
        End Property
        Public Property SettlementDate_Julian() As String
            Get
                Return Me._SettlementDate_Julian
            End Get
            Set(value As String)
                Me._SettlementDate_Julian = value
            End Set
        End Property
        Public Property OriginatorStatusCode() As String
            Get
                Return Me._OriginatorStatusCode
            End Get
            Set(value As String)
                Me._OriginatorStatusCode = value
            End Set
        End Property
        Public Property OriginatingDFIIdentification() As String
            Get
                Return Me._OriginatingDFIIdentification
            End Get
            Set(value As String)
                Me._OriginatingDFIIdentification = value
            End Set
        End Property
        Public Property BatchNumber() As String
            Get
                Return Me._BatchNumber
            End Get
            Set(value As String)
                Me._BatchNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Array positions 0 to 12 map to the properties in the same order that ToString writes
        ''' them. A Nothing array fails on fields.Length with a NullReferenceException before any
        ''' property is set.
        ''' </summary>
        Public Sub New(fields As String())
            Try
                ' The message reports the actual count; for example, a 12-element array gives
                ' "...is 12. A valid Batch Header Record must have 13 fields."
                If fields.Length <> 13 Then
                    Throw New ArgumentException("Number of fields in the Batch Header Record is " & fields.Length & ". A valid Batch Header Record must have 13 fields.")
                End If
                Me.RecordTypeCode = fields(0)
                Me.ServiceClassCode = fields(1)
                Me.CompanyName = fields(2)
                Me.CompanyDiscretionayData = fields(3)
                Me.CompanyIdentification = fields(4)
                Me.StandardEntryClassCode = fields(5)
                Me.CompanyEntryDescription = fields(6)
                Me.CompanyDecsriptionDate = fields(7)
                Me.EffectiveEntryDate = fields(8)
                Me.SettlementDate_Julian = fields(9)
                Me.OriginatorStatusCode = fields(10)
                Me.OriginatingDFIIdentification = fields(11)
                Me.BatchNumber = fields(12)
            Catch ex As Exception
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' Declared Overloads, not Overrides, so this layout applies only when called through a
        ''' BatchHeaderRecord reference. Through an Object reference, for example in string
        ''' concatenation or Console.WriteLine(Object), the base ToString runs instead.
        ''' </summary>
        Public Overloads Function ToString() As String
            Try
                ' Negative widths left-align and pad with spaces, positive widths right-align, and
                ' values longer than a width are not truncated, so the line grows. Fields 0, 1, 5
                ' and 10 have no width and go in as given. CompanyName "ABC" becomes ABC followed
                ' by 13 spaces. BatchNumber "42" passes through CInt to 42 and then through the
                ' 0000000 format to 0000042. A BatchNumber that CInt cannot convert, such as
                ' non-numeric text, raises InvalidCastException.
                Return String.Format("{0}{1}{2,-16}{3,-20}{4,-10}{5}{6,-10}{7,6}{8,6}{9,3}{10}{11,8}{12:0000000}", Me.RecordTypeCode, Me.ServiceClassCode, Me.CompanyName, Me.CompanyDiscretionayData, Me.CompanyIdentification, Me.StandardEntryClassCode, Me.CompanyEntryDescription, Me.CompanyDecsriptionDate, Me.EffectiveEntryDate, Me.SettlementDate_Julian, Me.OriginatorStatusCode, Me.OriginatingDFIIdentification, CInt(Me.BatchNumber))
            Catch ex As Exception
                Throw
            End Try
        End Function
    End Class
End Namespace
