Imports PayrollDirectDeposit.Data

''' <summary>
''' The rules under the bank set-ups and the ACH and prenote entry lines.
''' </summary>
<TestFixture>
Public Class DepositRulesTests

    <Test>
    Public Sub RoutingNumberChecksumIsValidated()
        ' With the ABA weights 3, 7, 1 repeated, the digits of 071000013 sum to 49 + 1 + 7 + 3 =
        ' 60, a multiple of ten. Ending in 4 instead gives 61.
        Assert.That(RoutingNumber.ValidateRoutingNumber("071000013"), Iz.True)
        Assert.That(RoutingNumber.ValidateRoutingNumber("071000014"), Iz.False, "wrong check digit")
        Assert.That(RoutingNumber.ValidateRoutingNumber("571000013"), Iz.False, "leading 5")
        Assert.That(RoutingNumber.ValidateRoutingNumber("07100001"), Iz.False, "eight digits")
        Assert.That(RoutingNumber.ValidateRoutingNumber("07100001A"), Iz.False, "not numeric")
        ' The digits of 000000000 sum to zero, which is also a multiple of ten, so the checksum
        ' alone would accept it and it has to be refused separately.
        Assert.That(RoutingNumber.ValidateRoutingNumber("000000000"), Iz.False, "all zeros")
        ' Each of these values could pass a lenient numeric parse, so only a digit-by-digit check
        ' of every character rejects them.
        For Each signed As String In {"+71000013", " 71000013", ".71000013"}
            Assert.That(RoutingNumber.ValidateRoutingNumber(signed), Iz.False, signed)
        Next
    End Sub

    <Test>
    Public Sub ExtraDataEncryptionRoundTrips()
        ' ChrW(30) joins two values in one string, and the round trip has to keep it.
        Dim encrypted As String = ExtraData.Encrypt("123456789" & ChrW(30) & "JANE DOE", 42)

        ' The encrypted form is written only in uppercase hex digits.
        Assert.That(encrypted, Does.Match("^[0-9A-F]+$"))
        Assert.That(ExtraData.Decrypt(encrypted, 42), Iz.EqualTo("123456789" & ChrW(30) & "JANE DOE"))
        Assert.That(ExtraData.Decrypt("not hex", 42), Iz.EqualTo("not hex"), "a plain stored value reads back as it is")
        ' 12345678 is made only of hex digits yet must come back unchanged, so Decrypt cannot
        ' treat every hex-looking value as encrypted.
        Assert.That(ExtraData.Decrypt("12345678", 42), Iz.EqualTo("12345678"), "so does a plain account number")
        Dim accented As String = "JOS" & ChrW(201) & " PE" & ChrW(209) & "A"
        ' Letters outside ASCII also survive the round trip.
        Assert.That(ExtraData.Decrypt(ExtraData.Encrypt(accented, 42), 42), Iz.EqualTo(accented))
        ' A negative key is refused with ArgumentOutOfRangeException.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() ExtraData.Encrypt("123", -1))
    End Sub

    ''' <summary>
    ''' Builds a new checking-account check on each call, so a test can change one field without
    ''' affecting another test.
    ''' </summary>
    Private Shared Function Check() As BatchPrintCheck
        Return New BatchPrintCheck With {.AccountType = 0, .RoutingNumber = "071000013", .AccountNumberHidden = "123456789",
            .Amount = 250.75D, .IndividualIdentification = "EMP001", .NameOnBankAccount = "Jane Doe With A Very Long Name",
            .EmployerRoutingNumber = "07100001", .TraceNumber = 1}
    End Function

    <Test>
    Public Sub EntryLinesFollowTheNachaLayout()
        Dim line As String = Check().ToString(False)
        ' Record type 6 and code 22 come first, then the nine-digit routing number and the account
        ' padded to 17. Next are 250.75 written as 0000025075 cents, the id padded to 15, and the
        ' 30-character name upper-cased and cut to 22. Then come two blank discretionary
        ' characters, addenda indicator 0, and a trace made of the eight-digit employer routing
        ' number with 1 padded to seven digits, 94 characters in all.
        Assert.That(line, Iz.EqualTo("622071000013" & "123456789".PadRight(17) & "0000025075" & "EMP001".PadRight(15) & "JANE DOE WITH A VERY L" & "  0" & "071000010000001"))

        ' Characters 12 to 28 hold the account field. Passing True keeps only the last four
        ' digits, behind five asterisks.
        Assert.That(Check().ToString(True).Substring(12, 17), Iz.EqualTo("*****6789".PadRight(17)), "a test run masks the account")

        Dim savings As BatchPrintCheck = Check()
        savings.AccountType = 1
        Dim prenote As String = savings.PrenoteString()
        ' Account type 1 gives code 33, where the checking line has 22.
        Assert.That(prenote.Substring(0, 3), Iz.EqualTo("633"))
        ' A prenote carries zero in the ten-digit amount field, and the line is still 94
        ' characters long.
        Assert.That(prenote.Substring(29, 10), Iz.EqualTo("0000000000"))
        Assert.That(prenote.Length, Iz.EqualTo(94))
    End Sub

    <Test>
    Public Sub EntryLineWithoutAccountNameFails()
        Dim incomplete As BatchPrintCheck = Check()
        incomplete.NameOnBankAccount = Nothing
        ' With no account name, building the line fails with NullReferenceException; no default
        ' name is used.
        Assert.Throws(Of NullReferenceException)(Sub() incomplete.ToString(False))
    End Sub

End Class
