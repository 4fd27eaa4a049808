' Holds the data a printed check needs, namely payee, date, check number, total, ledger ids and a
' mailing address, for subclasses to extend through their Overridable members. The address parts
' can only be written, each trimmed on entry, and are read back solely as lines joined by Address
' and FullAddress. The wording of the amount comes from CheckPrinter.NumberToText applied to
' Total.
Option Explicit On
Option Strict On

Imports PayrollDirectDeposit.Support

Namespace Support
    Public MustInherit Class CheckPrintBase

#Region " Class Member Declarations "
        Private _CheckSummaryID As Integer
        Private _GlAccountID As Integer
        Private _postalCode As String = String.Empty
        Private _region As String = String.Empty
        Private _city As String = String.Empty
        Private _address2 As String = String.Empty
        Private _address1 As String = String.Empty
        ''' <summary>
        ''' Rebuilt from scratch on every read of Address, so it only ever holds the last composed
        ''' result.
        ''' </summary>
        Private _address As String = String.Empty
        Private _PayTo As String
        Private _PrintDate As DateTime
        Private _CheckNumber As String
        Private _Total As Decimal
#End Region
        Public Overridable Property CheckSummaryID() As Integer
            Get
                Return _CheckSummaryID
            End Get
            Set(ByVal value As Integer)
                _CheckSummaryID = value
            End Set
        End Property
        Public Overridable Property GlAccountID() As Integer
            Get
                Return _GlAccountID
            End Get
            Set(ByVal value As Integer)
                _GlAccountID = value
            End Set
        End Property
        Public Overridable Property PayTo() As String
            Get
                Return _PayTo
            End Get
            Set(ByVal value As String)
                _PayTo = value
            End Set
        End Property
        Public Overridable Property PrintDate() As DateTime
            Get
                Return _PrintDate
            End Get
            Set(ByVal value As DateTime)
                _PrintDate = value
            End Set
        End Property
        Public Overridable Property CheckNumber() As String
            Get
                Return _CheckNumber
            End Get
            Set(ByVal value As String)
                _CheckNumber = value
            End Set
        End Property
        Public Overridable Property Total() As Decimal
            Get
                Return _Total
            End Get
            Set(ByVal value As Decimal)
                _Total = value
            End Set
        End Property
        ''' <summary>
        ''' Recomputed from Total on each read, so it always matches the current amount.
        ''' </summary>
        Public Overridable ReadOnly Property TotalText() As String
            Get
                Return CheckPrinter.NumberToText(Total)
            End Get
        End Property
        ''' <summary>
        ''' The trimmed value is stored, so a string of spaces becomes empty and is skipped when
        ''' Address is built.
        ''' </summary>
        Public Overridable WriteOnly Property Address1() As String
            Set(ByVal value As String)
                _address1 = value.Trim
            End Set
        End Property
        Public Overridable WriteOnly Property Address2() As String
            Set(ByVal value As String)
                _address2 = value.Trim
            End Set
        End Property
        Public Overridable WriteOnly Property City() As String
            Set(ByVal value As String)
                _city = value.Trim
            End Set
        End Property
        Public Overridable WriteOnly Property Region() As String
            Set(ByVal value As String)
                _region = value.Trim
            End Set
        End Property
        Public Overridable WriteOnly Property PostalCode() As String
            Set(ByVal value As String)
                _postalCode = value.Trim
            End Set
        End Property
        ''' <summary>
        ''' Builds up to three CrLf-separated lines: street 1, street 2, then "City, Region Postal",
        ''' skipping any empty part. For example, address1 "12 Main St", no address2, city
        ''' "Springfield", region "IL" and postal "62701" gives "12 Main St" CrLf "Springfield, IL
        ''' 62701".
        ''' </summary>
        Public Overridable ReadOnly Property Address() As String
            Get
                _address = String.Empty
                If _address1 <> String.Empty Then
                    _address = _address1
                End If
                If _address2 <> String.Empty Then
                    If _address <> String.Empty Then
                        _address &= String.Format("{0}{1}", ControlChars.CrLf, _address2)
                    Else
                        _address = _address2
                    End If
                End If
                Dim cityLine As String = String.Empty
                If _city <> String.Empty Then
                    cityLine = _city
                    ' The comma goes in only when a region or postal code follows, so a city alone
                    ' prints as "Springfield" with no trailing comma.
                    If _region <> String.Empty OrElse _postalCode <> String.Empty Then
                        cityLine &= ","
                    End If
                End If
                If _region <> String.Empty Then
                    If cityLine <> String.Empty Then
                        cityLine &= String.Format(" {0}", _region)
                    Else
                        ' With no city the region starts the line without a leading space, giving
                        ' "IL 62701".
                        cityLine = _region
                    End If
                End If
                If _postalCode <> String.Empty Then
                    If cityLine <> String.Empty Then
                        ' IsUSAFormat returns True, so the postal code stays on the city line; the
                        ' other branch would move it onto a line of its own.
                        If IsUSAFormat() Then
                            cityLine &= String.Format(" {0}", _postalCode)
                        Else
                            cityLine &= String.Format("{0}{1}", ControlChars.CrLf, _postalCode)
                        End If
                    Else
                        cityLine = _postalCode
                    End If
                End If
                If cityLine <> String.Empty Then
                    If _address <> String.Empty Then
                        _address &= String.Format("{0}{1}", ControlChars.CrLf, cityLine)
                    Else
                        _address = cityLine
                    End If
                End If
                Return _address
            End Get
        End Property
        ''' <summary>
        ''' Puts PayTo on the first line with the Address lines below; when every address part is
        ''' empty only PayTo is returned, and that is Nothing if PayTo was never set.
        ''' </summary>
        Public Overridable ReadOnly Property FullAddress() As String
            Get
                Dim retval As String
                Dim Addr As String = Address
                If Addr <> String.Empty Then
                    retval = String.Format("{0}{1}{2}", PayTo, ControlChars.CrLf, Addr)
                Else
                    retval = PayTo
                End If
                Return retval
            End Get
        End Property
        Private Function IsUSAFormat() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Protected, so only derived classes can create an instance.
        ''' </summary>
        Protected Sub New()

        End Sub
    End Class
End Namespace
