Namespace Support.Nacha
Public Class NachaReader

    ''' <summary>
    ''' Only one header, batch header, batch control and file control are kept, so a later record of
    ''' the same type replaces the earlier one. Entries from all batches collect in one list.
    ''' </summary>
    Public Property FileHeaderRecordItem As FileHeaderRecord
    Public Property BatchHeaderRecordItem As BatchHeaderRecord
    ''' <summary>
    ''' A BindingList, so controls bound to it see each Add.
    ''' </summary>
    Public Property PPDEntryDetailRecordList As New System.ComponentModel.BindingList(Of PPDEntryDetailRecord)
    Public Property BatchControlRecordItem As BatchControlRecord
    Public Property FileControlRecordItem As FileControlRecord

    Public Sub New(ByVal path As String)
        MyBase.New()
        ProcessNachaFile(path)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A second call appends to the existing entry list instead of clearing it. Records read before
    ''' an exception stay assigned.
    ''' </summary>
    Public Sub ProcessNachaFile(ByVal path As String)

        Try
            Using reader As New Microsoft.VisualBasic.FileIO.TextFieldParser(path)
                reader.TextFieldType = FileIO.FieldType.FixedWidth
                'Important for accurate field lengths. Permit the space character.
                reader.TrimWhiteSpace = False

                While Not reader.EndOfData
                    'Process the current NACHA line based on its Record Type Code, the first character in the record
                    'Need to look ahead first to determine the current record type
                    Select Case reader.PeekChars(1)
                        Case "1"
                            reader.SetFieldWidths(1, 2, 10, 10, 6, 4, 1, 3, 2, 1, 23, 23, 8)
                            FileHeaderRecordItem = New FileHeaderRecord(reader.ReadFields)
                        Case "5"
                            reader.SetFieldWidths(1, 3, 16, 20, 10, 3, 10, 6, 6, 3, 1, 8, 7)
                            BatchHeaderRecordItem = New BatchHeaderRecord(reader.ReadFields)
                        Case "6"
                            'This will handle debits & credits - Record Type Code 2 & 3 or Record Type Code 2 & 7 for 
                            'live & prenote transactions
                            reader.SetFieldWidths(1, 2, 9, 17, 10, 15, 22, 2, 1, 15)
                            PPDEntryDetailRecordList.Add(New PPDEntryDetailRecord(reader.ReadFields))
                        Case "8"
                            reader.SetFieldWidths(1, 3, 6, 10, 12, 12, 10, 19, 6, 8, 7)
                            BatchControlRecordItem = New BatchControlRecord(reader.ReadFields)
                        Case "9"
                            'NACHA text files will have lines of "999999999999999999999999999999999999999999999999999999999999999999999999999999"
                            'to pad out the rest of the file. Ignore the NACHA PAD characters at the end of the text file when reading the NACHA text file.
                            'If you find the 999 PAD Characters then ignore it
                            'If you see Record Type Code of 9 but it's not the PAD characters, then treat as a File Control Record
                            If reader.PeekChars(3) <> "999" Then
                                reader.SetFieldWidths(1, 6, 6, 8, 10, 12, 12, 39)
                                FileControlRecordItem = New FileControlRecord(reader.ReadFields)
                            Else
                                ' ReadFields with the current widths is still needed to move past
                                ' the pad line.
                                reader.ReadFields()
                            End If
                        Case Else
                            ' This stops the whole read, and records already parsed remain set.
                            Throw New Exception("The number " & reader.PeekChars(1) & " is not a valid NACHA record Type for this reader.")
                    End Select
                End While

            End Using

        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
End Namespace
