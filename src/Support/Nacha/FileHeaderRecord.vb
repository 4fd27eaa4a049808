Namespace Support.Nacha
''' <summary>
''' This is (Record Type 1)
''' NACHA does not support a vertical tab character for a blank for any field unless specifically directed.
''' </summary>
Public Class FileHeaderRecord

    Public Property RecordTypeCode As String
    Public Property PriorityCode As String
    Public Property ImmediateDestination As String
    Public Property ImmediateOrigin As String
    Public Property FileCreationDate As String
    Public Property FileCreationTime As String
    Public Property FileIDModifier As String
    Public Property RecordSize As String
    Public Property BlockingFactor As String
    'For BlockingFactor: 10 - 4 numeric The blocking factor determines the number of fixed length records within each physical block contained within the file. Each block must contain a whole number of records and cannot exceed 940 in size. The blocking factor is a constant value, equal to 10, since each record is 94 characters long.
    'For RecordSize: 003 - 4 numeric The record size is equal to 094 since each record is 94 characters long.
    Public Property FormatCode As String
    Public Property ImmediateDestinationName As String
    Public Property ImmediateOriginName As String
    Public Property ReferenceCode As String

    ''' <summary>
    ''' Fields must arrive in file order from NachaReader's widths 1,2,10,10,6,4,1,3,2,1,23,23,8,
    ''' which add up to the 94-character record.
    ''' </summary>
    Public Sub New(fields As String())

        Try
            If fields.Length <> 13 Then Throw New ArgumentException("Number of fields in the File Header Record is " & fields.Length & ". A valid File Header Record must have 13 fields.")
            Me.RecordTypeCode = fields(0)
            Me.PriorityCode = fields(1)
            Me.ImmediateDestination = fields(2)
            Me.ImmediateOrigin = fields(3)
            Me.FileCreationDate = fields(4)
            Me.FileCreationTime = fields(5)
            Me.FileIDModifier = fields(6)
            Me.RecordSize = fields(7)
            Me.BlockingFactor = fields(8)
            Me.FormatCode = fields(9)
            Me.ImmediateDestinationName = fields(10)
            Me.ImmediateOriginName = fields(11)
            Me.ReferenceCode = fields(12)
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Declared Overloads rather than Overrides, so this version runs only when called through a
    ''' variable typed as FileHeaderRecord; called through Object, the default type name comes back
    ''' instead.
    ''' </summary>
    Public Overloads Function ToString() As String


        Try
            ' A width pads but never truncates: positive widths pad on the left, negative widths
            ' pad on the right. Fields without a width are written as read, so the line stays 94
            ' characters only while each value keeps its parsed length.
            Return String.Format("{0}{1}{2,10}{3,10}{4,6}{5,4}{6}{7}{8}{9}{10,-23}{11,-23}{12,-8}",
                                 RecordTypeCode, _
                                 PriorityCode, _
                                 ImmediateDestination, _
                                 ImmediateOrigin, _
                                 FileCreationDate, _
                                 FileCreationTime, _
                                 FileIDModifier, _
                                 RecordSize, _
                                 BlockingFactor, _
                                 FormatCode, _
                                 ImmediateDestinationName, _
                                 ImmediateOriginName, _
                                 ReferenceCode
                                 )

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
End Namespace
