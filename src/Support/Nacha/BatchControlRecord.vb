' Holds one batch control record (NachaReader uses it for lines starting with 8), parsed from 11
' fixed-width fields, and writes it back as a single line. The constructor turns the two dollar
' totals from implied-cents digits into strings with two decimals. ToString multiplies them back
' by 100 and zero-pads the numeric fields. The other fields are stored exactly as read.
Namespace Support.Nacha
Public Class BatchControlRecord

    Public Property RecordTypeCode As String
    Public Property ServiceClassCode As String
    Public Property EntryAndAddendaCount As String
    Public Property EntryHash As String
    Public Property TotalDebitEntryDollarAmount As String
    Public Property TotalCreditEntryDollarAmount As String
    Public Property CompanyIdentification As String
    Public Property MessageAuthenticationCode As String
    Public Property Reserved As String
    Public Property OriginatingDFIIdentification As String
    Public Property BatchNumber As String

    Public Sub New(fields As String())

        Try
            ' The count must match the 11 widths NachaReader sets for this record type; otherwise
            ' an ArgumentException is thrown before any property is set.
            If fields.Length <> 11 Then Throw New ArgumentException("Number of fields in the Batch Control Record is " & fields.Length & ". A valid Batch Control Record must have 11 fields.")
            Me.RecordTypeCode = fields(0)
            Me.ServiceClassCode = fields(1)
            Me.EntryAndAddendaCount = fields(2)
            Me.EntryHash = fields(3)
            'Field 5 Total Dollar Amount, Debit Entries.
            'Field 6 Total Dollar Amount, Credit Entries.
            Me.TotalDebitEntryDollarAmount = (CDec(fields(4)) / 100).ToString("0.00")
            ' Example: "000000270087" gives CDec 270087, and dividing by 100 gives "2700.87". A
            ' non-numeric field makes CDec throw.
            Me.TotalCreditEntryDollarAmount = (CDec(fields(5)) / 100).ToString("0.00")
            Me.CompanyIdentification = fields(6)
            'Message Authentication Code This field may contain a MAC or remain zero filled.
            Me.MessageAuthenticationCode = fields(7)
            'Reserved  You may enter blanks.
            Me.Reserved = fields(8)
            Me.OriginatingDFIIdentification = fields(9)
            Me.BatchNumber = fields(10)
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Overloads Function ToString() As String

        Try
            ' The totals go back to cents, so "2700.87" becomes 270087 and then "000000270087".
            ' The text fields are only right-aligned with spaces to the given widths, never cut,
            ' so a longer value would lengthen the line.
            Return String.Format("{0}{1}{2:000000}{3:0000000000}{4:000000000000}{5:000000000000}{6,10}{7,19}{8,6}{9,8}{10:0000000}",
                                 RecordTypeCode, _
                                 ServiceClassCode, _
                                 CInt(EntryAndAddendaCount), _
                                 CLng(EntryHash), _
                                 CDbl(TotalDebitEntryDollarAmount) * 100, _
                                 CDbl(TotalCreditEntryDollarAmount) * 100, _
                                 CompanyIdentification, _
                                 MessageAuthenticationCode, _
                                 Reserved, _
                                 OriginatingDFIIdentification, _
                                 CInt(BatchNumber))

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
End Namespace
