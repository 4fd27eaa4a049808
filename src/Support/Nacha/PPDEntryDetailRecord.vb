Namespace Support.Nacha
Public Class PPDEntryDetailRecord

    Public Property RecordTypeCode As String
    Public Property TransactionCode As String
    Public Property ReceivingDFIIndentification As String
    Public Property DFIAccountNumberHidden As String
    Public Property DFIAccountNumber As String
    Public Property Amount As String
    Public Property IndividualIdentificationNumber As String
    Public Property IndividualName As String
    Public Property DiscretionaryData As String
    Public Property AddendaRecordIndicator As String
    Public Property TraceNumber As String

    Public Sub New(fields As String())

        Try
            ' Widths from NachaReader are 1,2,9,17,10,15,22,2,1,15, 94 characters in all.
            If fields.Length <> 10 Then Throw New ArgumentException("Number of fields in the PPD Entry Detail Record is " & fields.Length & ". A valid PPD Entry Detail Record must have 10 fields.")
            Me.RecordTypeCode = fields(0)
            Me.TransactionCode = fields(1)
            Me.ReceivingDFIIndentification = fields(2)
            ' DFIAccountNumberHidden keeps the account number as read, and it is the value
            ' ToString writes back. DFIAccountNumber gets the MaskField result of the trimmed
            ' field for display.
            Me.DFIAccountNumberHidden = fields(3)
            Me.DFIAccountNumber = PayrollDirectDeposit.SharedObjects.MaskField(fields(3).Trim)
            'Amount does not have a decimal point in the NACHA text file. The last two digits are always the cents amounts.
            'E.g. $2700.87 is shown as 000000270087
            Me.Amount = (CDec(fields(4)) / 100).ToString("0.00")
            Me.IndividualIdentificationNumber = fields(5)
            Me.IndividualName = fields(6)
            Me.DiscretionaryData = fields(7)
            Me.AddendaRecordIndicator = fields(8)
            Me.TraceNumber = fields(9)
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Overloads Function ToString() As String

        Try
            ' Amount passes through CLng, because its 10 digits can exceed the Int32 maximum of
            ' 2,147,483,647 cents. TraceNumber is a String, which ignores the numeric format, so it
            ' is written exactly as read.
            Return String.Format("{0}{1}{2,9}{3,-17}{4:0000000000}{5,-15}{6,-22}{7,2}{8}{9:000000000000000}", _
                                 RecordTypeCode, _
                                 TransactionCode, _
                                 ReceivingDFIIndentification, _
                                 DFIAccountNumberHidden, _
                                 CLng(CDbl(Amount) * 100), _
                                 IndividualIdentificationNumber, _
                                 IndividualName, _
                                 DiscretionaryData, _
                                 AddendaRecordIndicator, _
                                 TraceNumber)
        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
End Namespace
