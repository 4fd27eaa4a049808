Imports PayrollDirectDeposit.Support.Nacha

''' <summary>
''' The NACHA reader behind "View ACH File" and the record rewrite behind its Save.
''' </summary>
<TestFixture>
Public Class NachaTests

    ''' <summary>
    ''' Each fixture line is built from fixed-width fields to exactly 94 characters; the header, for
    ''' example, is 23 + 17 + 23 + 23 + 8. Any edit must keep every field's width, or the round-trip
    ''' test fails.
    ''' </summary>
    Friend Shared ReadOnly HeaderLine As String = "101 071000013 123456789" & "2612151430A094101" & "FIRST BANK".PadRight(23) & "SAMPLE SCHOOL".PadRight(23) & Space(8)
    Friend Shared ReadOnly BatchLine As String = "5220" & "SAMPLE SCHOOL".PadRight(16) & Space(20) & "1123456789PPD" & "PAYROLL".PadRight(10) & "261215261218   1071000010000001"
    Friend Shared ReadOnly EntryLine As String = "622071000013" & "123456789".PadRight(17) & "0000025075" & "EMP001".PadRight(15) & "JANE DOE".PadRight(22) & "  0071000010000001"
    Friend Shared ReadOnly BatchControlLine As String = "8220000001" & "0007100001" & "000000000000" & "000000025075" & "1123456789" & Space(25) & "071000010000001"
    Friend Shared ReadOnly FileControlLine As String = "9000001000001" & "00000001" & "0007100001" & "000000000000" & "000000025075" & Space(39)

    Private _path As String

    ''' <summary>
    ''' This runs before every test, so a test that overwrites the file with other lines never
    ''' affects the next one. GetTempFileName creates an empty file, which WriteAllLines then
    ''' replaces.
    ''' </summary>
    <SetUp>
    Public Sub WriteFile()
        _path = Path.GetTempFileName()
        ' The trailing line of 94 nines is padding. The first test expects it to be skipped, since
        ' the file control values it reads still come from FileControlLine.
        File.WriteAllLines(_path, {HeaderLine, BatchLine, EntryLine, BatchControlLine, FileControlLine, New String("9"c, 94)})
    End Sub

    <TearDown>
    Public Sub DeleteFile()
        File.Delete(_path)
    End Sub

    <Test>
    Public Sub ReaderParsesEveryRecordAndSkipsThePadding()
        Dim reader As New NachaReader(_path)

        Assert.That(reader.FileHeaderRecordItem.ImmediateOrigin, Iz.EqualTo(" 123456789"))
        Assert.That(reader.BatchHeaderRecordItem.CompanyIdentification, Iz.EqualTo("1123456789"))
        Assert.That(reader.PPDEntryDetailRecordList.Count, Iz.EqualTo(1))
        Dim entry As PPDEntryDetailRecord = reader.PPDEntryDetailRecordList(0)
        ' The ten-digit field 0000025075 holds cents, so the reader returns the text 250.75 with
        ' two implied decimals.
        Assert.That(entry.Amount, Iz.EqualTo("250.75"))
        Assert.That(entry.DFIAccountNumberHidden.Trim(), Iz.EqualTo("123456789"))
        Assert.That(entry.DFIAccountNumber, Iz.EqualTo("*****6789"), "the padded field masked as its number")
        Assert.That(reader.BatchControlRecordItem.TotalCreditEntryDollarAmount, Iz.EqualTo("250.75"))
        ' This equals the routing digits 07100001 of the single entry line, zero-filled to ten
        ' digits.
        Assert.That(reader.FileControlRecordItem.EntryHash, Iz.EqualTo("0007100001"))
    End Sub

    <Test>
    Public Sub RecordsRewriteTheLinesTheyWereReadFrom()
        Dim reader As New NachaReader(_path)

        ' ToString must rebuild each record character for character, padded blanks included,
        ' because the rewrite writes these strings back.
        Assert.That(reader.FileHeaderRecordItem.ToString(), Iz.EqualTo(HeaderLine))
        Assert.That(reader.BatchHeaderRecordItem.ToString(), Iz.EqualTo(BatchLine))
        Assert.That(reader.PPDEntryDetailRecordList(0).ToString(), Iz.EqualTo(EntryLine))
        Assert.That(reader.BatchControlRecordItem.ToString(), Iz.EqualTo(BatchControlLine))
        Assert.That(reader.FileControlRecordItem.ToString(), Iz.EqualTo(FileControlLine))

        ' Amounts past Int32's 2,147,483,647 cents still fit their 10- and 12-digit fields.
        Dim bigEntry As String = EntryLine.Replace("0000025075", "3000000000")
        Dim bigControl As String = FileControlLine.Replace("000000025075", "003000000000")
        ' The batch control line is written unchanged and the padding line is left out; only the
        ' two altered records are compared.
        File.WriteAllLines(_path, {HeaderLine, BatchLine, bigEntry, BatchControlLine, bigControl})
        reader = New NachaReader(_path)
        Assert.That(reader.PPDEntryDetailRecordList(0).ToString(), Iz.EqualTo(bigEntry))
        Assert.That(reader.FileControlRecordItem.ToString(), Iz.EqualTo(bigControl))
    End Sub

    <Test>
    Public Sub UnknownRecordTypeStopsTheReadWithItsMessage()
        ' A record whose type digit is 7 follows the header, and the reader has no case for that
        ' type.
        File.WriteAllLines(_path, {HeaderLine, "7" & Space(93)})

        ' Assert.Throws matches the exception type exactly, so the reader must throw a plain
        ' Exception, not a subclass.
        Dim ex = Assert.Throws(Of Exception)(Function() New NachaReader(_path))
        Assert.That(ex.Message, Iz.EqualTo("The number 7 is not a valid NACHA record Type for this reader."))
    End Sub

    <Test>
    Public Sub RecordWithWrongFieldCountIsRefused()
        ' The record constructors take already-split fields and check their count, refusing a
        ' two-field entry or a one-field file control with exactly ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() New PPDEntryDetailRecord({"6", "22"}))
        Assert.Throws(Of ArgumentException)(Function() New FileControlRecord({"9"}))
    End Sub

End Class
