Imports System.ComponentModel
Imports System.Reflection
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Support
Imports PayrollDirectDeposit.Support.Base.Generics

''' <summary>
''' The support classes of src/Support as their users reach them: the list base that grids sort and filter, the
''' header check box of the prenote grid and the check printer's sample print.
''' </summary>
<TestFixture>
Public Class SupportTests

    ''' <summary>
    ''' Comment is set only when one is given, so the row built with Nothing keeps the class's own
    ''' default Comment. The id defaults to 0.
    ''' </summary>
    Private Shared Function Expense(comment As String, amount As Decimal, Optional id As Integer = 0) As MiscExpenses
        Dim item As New MiscExpenses With {.MiscExpensesId = id, .Amount = amount}
        If comment IsNot Nothing Then item.Comment = comment
        Return item
    End Function

    <Test>
    Public Sub AdvancedListUndoesFilterAndSortAndCancelsWithoutLosingRows()
        Dim list As New EditableCollectionAdvanced(Of MiscExpenses)
        list.Add(Expense("Fuel", 30D, 1))
        list.Add(Expense("Food", 10D, 2))
        list.Add(Expense(Nothing, 20D, 3))
        Dim view As IBindingListView = list
        ' Rows whose IsNew is false show their id and new rows show their comment, so the rows
        ' added later appear by comment.
        Dim shown As Func(Of String) = Function() String.Join(",", list.Select(Function(item) If(item.IsNew, item.Comment, CStr(item.MiscExpensesId))))

        ' A filter with no operator, and one on a property MiscExpenses lacks, are both refused
        ' with NotSupportedException.
        Assert.Throws(Of NotSupportedException)(Sub() view.Filter = "Comment")
        Assert.Throws(Of NotSupportedException)(Sub() view.Filter = "Memo = 'Fuel'")
        Assert.That(shown(), Iz.EqualTo("1,2,3"), "a refused filter leaves the rows")
        view.RemoveFilter()
        Assert.That(shown(), Iz.EqualTo("1,2,3"))

        ' The pattern's lower-case f matches both Fuel and Food, so the match ignores case.
        view.Filter = "Comment LIKE '%f%'"
        Assert.That(shown(), Iz.EqualTo("1,2"), "the row without a comment does not match")
        ' Sorting the two filtered rows by Amount ascending puts Food (10) before Fuel (30),
        ' giving 2,1.
        view.ApplySort(New ListSortDescriptionCollection({New ListSortDescription(TypeDescriptor.GetProperties(GetType(MiscExpenses))("Amount"), ListSortDirection.Ascending)}))
        Assert.That(shown(), Iz.EqualTo("2,1"))
        view.RemoveSort()
        Assert.That(shown(), Iz.EqualTo("1,2"), "the filter stays")
        view.RemoveFilter()
        Assert.That(shown(), Iz.EqualTo("1,2,3"))

        list.Add(Expense("Fuel tax", 5D))
        list.Add(Expense("Paper", 7D))
        view.Filter = "Comment LIKE '%f%'"
        ' This plain collection holds one new row, to check that CancelChanges raises Reset there
        ' too.
        Dim plain As New Collections.MiscExpensesCollection From {Expense("Paper", 7D)}
        Dim resets As Integer
        AddHandler list.ListChanged, Sub(s, e) If e.ListChangedType = ListChangedType.Reset Then resets += 1
        AddHandler plain.ListChanged, Sub(s, e) If e.ListChangedType = ListChangedType.Reset Then resets += 1
        ' Cancelling drops every new row, including Paper, which the filter hides, and each list
        ' raises one Reset.
        list.CancelChanges()
        plain.CancelChanges()
        Assert.That(resets, Iz.EqualTo(2), "bound grids hear of the removed rows")
        Assert.That(plain.Count, Iz.EqualTo(0))
        ' Fuel tax, a new row the filter showed, is gone, leaving the two saved matches.
        Assert.That(shown(), Iz.EqualTo("1,2"))
        view.RemoveFilter()
        Assert.That(shown(), Iz.EqualTo("1,2,3"), "the hidden new row went too")
        Assert.That(list.IsDirty, Iz.False)
    End Sub

    <Test>
    Public Sub HeaderCheckBoxLetsAFailingRowStopTheToggle()
        LoadAsSplash()
        Dim checkbooks As List(Of BasicItem) = SharedObjects.DirectDepositBankAccounts.Where(Function(a) a.Value.IsBankAccountAuthorized).
            Select(Function(a) New BasicItem(a.Value.BankName, 0, a.Key)).ToList()
        Using prenote As New FrmPrenote(checkbooks)
            prenote.Show()
            Application.DoEvents()
            ' The prenote form keeps its header check box handler in the non-public property
            ' _colHander, which is read here by reflection.
            Dim header As CheckBoxColumnHandler = CType(GetType(FrmPrenote).GetProperty("_colHander", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(prenote), CheckBoxColumnHandler)
            ' This handler throws for row 1, acting as a row that refuses the toggle.
            AddHandler header.TogglingItem, Sub(s, e) If e.RowHandle = 1 Then Throw New InvalidOperationException("row 1 is locked")

            ' Clicking column -1 of row 0 toggles the header. The handler's exception comes back
            ' wrapped in TargetInvocationException, so the toggle lets it propagate.
            Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() NachaFileJobsTests.ClickCell(prenote.GridControl1, 0, -1))
            Assert.That(ex.InnerException.Message, Iz.EqualTo("row 1 is locked"))
            Assert.That(prenote.GridView1.GetRow(0).PrintCheck, Iz.True)
        End Using
    End Sub

    <Test>
    Public Sub SamplePrintNeedsNoPaycheckAndAddsTheUserOffsetOnce()
        LoadAsSplash()
        Dim field As Func(Of Type, String, FieldInfo) = Function(owner, name) owner.GetField(name, BindingFlags.NonPublic Or BindingFlags.Static)
        ' As in a process that has printed no paycheck yet.
        field(GetType(CheckPrinter), "_PayCheckSummaryIds").SetValue(Nothing, Nothing)
        ' The station's offset setting as the check printer reads it (the stand-in has no procedure to update a saved one).
        MachineSpecificSetting.GetSetting(MachineSpecificSettings.Zalnevel_CheckPrinterOffsetX, "0", False)
        ' The settings cache is a non-public static dictionary keyed by the enum's description.
        ' GetSetting above has loaded the entry, which is then edited in memory.
        Dim offset As MachineSpecificSetting = CType(field(GetType(MachineSpecificSetting), "_SettingsDictionay").GetValue(Nothing), Dictionary(Of String, MachineSpecificSetting))(EnumHelper.GetDescription(MachineSpecificSettings.Zalnevel_CheckPrinterOffsetX))
        offset.SettingValue = "40"
        Try
            Dim layout As New CheckPrintingDesignerSettings With {.FontSize = 10}
            ' Printing twice and still finding 40 shows that the offset is applied once per print
            ' rather than accumulating across calls.
            CheckPrinter.PrintSample(layout)
            CheckPrinter.PrintSample(layout)
            ' The PDF printer reports no hard margin, so the left origin is the user offset alone.
            Assert.That(field(GetType(CheckPrinter), "_LeftOrigin").GetValue(Nothing), Iz.EqualTo(40))
        Finally
            ' This resets the cached offset so that later tests in the process see 0 again.
            offset.SettingValue = "0"
        End Try
    End Sub

End Class
