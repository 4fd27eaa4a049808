Namespace Support.Nacha
Public Class FileControlRecord

    Public Property RecordTypeCode As String
    Public Property BatchCount As String
    Public Property BlockCount As String
    Public Property EntryAndAddendaCount As String
    Public Property EntryHash As String
    'All amounts contained in Entry Detail and Addenda Records are to be summed in this field, including addenda associated with credits and debits.
    'This field can be used for validation.
    Public Property TotalDebitEntryDollarAmountInFile As String
    Public Property TotalCreditEntryDollarAmountInFile As String
    Public Property Reserved As String

    Public Sub New(fields As String())

        Try
            ' Widths from NachaReader are 1,6,6,8,10,12,12,39, 94 characters in all.
            If fields.Length <> 8 Then Throw New ArgumentException("Number of fields in the File Control Record is " & fields.Length & ". A valid File Control Record must have 8 fields.")

            Me.RecordTypeCode = fields(0)
            'Count of Batch Header through Batch Control Records included in file. "000010" for example
            Me.BatchCount = fields(1)
            Me.BlockCount = fields(2)
            Me.EntryAndAddendaCount = fields(3)
            Me.EntryHash = fields(4)
            'Field 6 Total Dollar Amount, Debit Entries in File.
            'Field 7 Total Dollar Amount, Credit Entries in File. 
            Me.TotalDebitEntryDollarAmountInFile = (CDec(fields(5)) / 100).ToString("0.00")
            Me.TotalCreditEntryDollarAmountInFile = (CDec(fields(6)) / 100).ToString("0.00")
            Me.Reserved = fields(7)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Overloads Function ToString() As String

        Try
            ' Totals pass through CLng, like EntryHash, because their 12 digits can exceed the
            ' Int32 maximum of 2,147,483,647 cents (21,474,836.47 dollars).
            Return String.Format("{0}{1:000000}{2:000000}{3:00000000}{4:0000000000}{5:000000000000}{6:000000000000}{7,39}",
                                 RecordTypeCode, _
                                 CInt(BatchCount), _
                                 CInt(BlockCount), _
                                 CInt(EntryAndAddendaCount), _
                                 CLng(EntryHash), _
                                 CLng(CDbl(TotalDebitEntryDollarAmountInFile) * 100), _
                                 CLng(CDbl(TotalCreditEntryDollarAmountInFile) * 100), _
                                 Reserved)

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
End Namespace
