''' <summary>
''' The jobs of the Undelivered Items screen, run through Sub Main against the SQL Server stand-in
''' loaded with stubs/sample-data.sql. This month's undelivered CSL/SLS lines there are CSL-001
''' item 101, SLS-001 items 102 and 201, and branch 2's SLS-001 item 102: qty 22, net 260.25.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' Turns each grid row into "brancode vochno itemcode", for example "1 SLS-001 102", so a test
    ''' can compare the whole result, in grid order, with one array.
    ''' </summary>
    Private Shared Function Lines(ui As OEViewUndel) As String()
        Return ui.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) $"{r.Cells("brancode").Value} {r.Cells("vochno").Value} {r.Cells("itemcode").Value}").ToArray()
    End Function

    ''' <summary>The open screen's toolbar button or menu item of that name.</summary>
    Private Shared Function ToolItem(name As String) As ToolStripItem
        ' Looks the member up by name with the non-public instance flags, which also find Friend
        ' members, so a Theory can pass its toolbar button or menu item as a string.
        Return GetType(OEViewUndel).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen())
    End Function

    ''' <summary>Checks a printout of the sample's Show: its heading, rows and totals row.</summary>
    Private Shared Sub CheckPrintout(html As String)
        Assert.Contains("<h1>Sample Trading Co.</center></h1>", html)
        Assert.Contains("<h3>Undelivered Items</center></h3>", html)
        ' The period line must show the default range that LoadSettings sets, the first of this
        ' month through today, in the dd-MMM-yyyy form of sDtFormatMMM.
        Assert.Contains("For the Period : " & Format(DateSerial(Today.Year, Today.Month, 1), sDtFormatMMM) & " - " & Format(Today, sDtFormatMMM), html)
        ' The four sample lines plus two more rows; the last "<tr " opens the totals row, which
        ' the next lines read on their own.
        Assert.Equal(4 + 2, Text.RegularExpressions.Regex.Matches(html, "<tr ").Count)
        Assert.Contains(">Harbor Stores<", html)
        ' The grid's columns: qty is the 9th of 17, netamnt the 17th.
        Dim totals As String() = Text.RegularExpressions.Regex.Matches(html.Substring(html.LastIndexOf("<tr ")), "<td[^>]*>([^<]*)</td>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).ToArray()
        ' Every cell of the totals row is read, empty ones included, so the count of 17 also
        ' checks that the row spans all of the grid's columns.
        Assert.Equal(17, totals.Length)
        ' Zero-based 7, 8 and 16 are the 8th, 9th and 17th cells: the label sits just left of qty,
        ' and 22 and 260.25 are the sums of the four sample lines.
        Assert.Equal({"Total : ", "22", "260.25"}, {totals(7), totals(8), totals(16)})
    End Sub

    <Fact>
    Public Sub Start_OpensTheScreenWithItsDefaults()
        Drive(AddressOf Main,
              Sub(f)
                  Dim ui As OEViewUndel = Screen()
                  Assert.Equal("Undelivered Items", ui.Text)
                  Assert.Equal("dd/MMM/yyyy", ui.datefm.CustomFormat)
                  ' The defaults come from LoadSettings: if today is the 15th, datefm shows the
                  ' 1st of this month and dateto the 15th.
                  Assert.Equal(DateSerial(Today.Year, Today.Month, 1), ui.datefm.Value.Date)
                  Assert.Equal(Today, ui.dateto.Value.Date)
                  Assert.Equal({"1 - Main", "2 - North"}, ui.BranchList.Items.Cast(Of String)())
                  ' Only branch 1 starts checked, the same branch that BranDefault restores in
                  ' BranchButtons_CheckAllOrTheLoginBranch.
                  Assert.Equal({"1 - Main"}, ui.BranchList.CheckedItems.Cast(Of String)())
                  Assert.True(ui.BranchList.Visible)
                  Assert.Equal(6, ui.vochtypelist.Items.Count)
                  Assert.True(ui.cmdPrnt.Visible)
                  Assert.True(ui.ExportToExcelToolStripMenuItem.Available)
                  ui.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Start_HidesPrintAndTheBranchListWhenNotAllowedOrSingle()
        ' LoadSettings runs first so that the globals hold the config values; the next lines then
        ' override access and branches before the screen is built from them.
        LoadSettings()
        sAccess = "1110101"
        ' The filter keeps only branch 1's row, and snoofbranches is set to match by hand, because
        ' LoadSettings counted the full table.
        dtbranches = New DataView(dtbranches, "brancode = 1", "", DataViewRowState.CurrentRows).ToTable()
        snoofbranches = 1
        Drive(Sub() Call New OEViewUndel().ShowDialog(),
              Sub(f)
                  Dim ui As OEViewUndel = Screen()
                  Assert.False(ui.cmdPrnt.Visible)
                  Assert.False(ui.ExportToExcelToolStripMenuItem.Available)
                  Assert.False(ui.BranchList.Visible)
                  Assert.False(ui.BranAll.Visible)
                  ' Even with the list hidden, the single branch stays checked, so Show still has
                  ' a branch to query.
                  Assert.Equal(1, ui.BranchList.CheckedItems.Count)
                  ui.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Show_ListsUndeliveredLinesWithTotals()
        Drive(AddressOf Main,
              Sub(f) Screen().cmdShowReport.PerformClick(),
              Sub(f)
                  Dim ui As OEViewUndel = Screen()
                  ' The same four lines that the class summary names, in this order: branch, then
                  ' voucher, then item.
                  Assert.Equal({"1 CSL-001 101", "1 SLS-001 102", "1 SLS-001 201", "2 SLS-001 102"}, Lines(ui))
                  Assert.Equal(22, CDbl(ui.tqty.Text))
                  Assert.Equal(260.25, CDbl(ui.tamount.Text))
                  ' The date column must reach the grid typed as DateTime, not as text.
                  Assert.IsType(Of DateTime)(ui.DataGridView1.Rows(0).Cells("vochdate").Value)
                  Assert.True(ui.cmdPrnt.Enabled)
                  ui.Close()
              End Sub)
    End Sub

    <Theory>
    <InlineData("acctcdfm", "C001", "1 CSL-001 101")>
    <InlineData("spercdfm", "S02", "1 SLS-001 102,1 SLS-001 201")>
    <InlineData("itemcdfm", "102", "1 SLS-001 102,2 SLS-001 102")>
    <InlineData("brandcdfm", "2", "1 SLS-001 201")>
    Public Sub Show_NarrowsByEachFilter(field As String, value As String, expected As String)
        Drive(AddressOf Main,
              Sub(f)
                  ' Controls(field) finds the text box by its Name inside PanelAcct; for example,
                  ' brand 2 leaves only item 201, and item 102 keeps both branches' SLS-001 lines.
                  Screen().PanelAcct.Controls(field).Text = value
                  Screen().cmdShowReport.PerformClick()
              End Sub,
              Sub(f)
                  Assert.Equal(expected.Split(","c), Lines(Screen()))
                  Screen().Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Show_WithNoBranchChecked_SaysSoAndQueriesNothing()
        Dim said As String = Nothing
        Drive(AddressOf Main,
              Sub(f)
                  ' Unchecks branch 1, the only branch checked at start, so no branch is left.
                  Screen().BranchList.SetItemChecked(0, False)
                  Screen().cmdShowReport.PerformClick()
              End Sub,
              Sub(box) said = Ok(box),
              Sub(f)
                  Assert.Equal("Invalid Branch Selection!", said)
                  ' No Show ran before this one, so an empty grid means the check stopped the
                  ' query.
                  Assert.Equal(0, Screen().DataGridView1.Rows.Count)
                  Screen().Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Show_WithNothingFound_SaysSoAndKeepsThePreviousResults()
        Dim said As String = Nothing
        Drive(AddressOf Main,
              Sub(f) Screen().cmdShowReport.PerformClick(),
              Sub(f)
                  ' Item 999 is not in the sample, so the second Show finds nothing.
                  Screen().itemcdfm.Text = "999"
                  Screen().cmdShowReport.PerformClick()
              End Sub,
              Sub(box) said = Ok(box),
              Sub(f)
                  Assert.Equal("Data not exist for selected criteria", said)
                  ' The first Show's four rows and its qty total of 22 stay in place after the
                  ' empty one.
                  Assert.Equal(4, Screen().DataGridView1.Rows.Count)
                  Assert.Equal(22, CDbl(Screen().tqty.Text))
                  Screen().Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Show_BeyondTheLimit_NamesTheEarliestDateAndResetsTheRange()
        Dim said As String = Nothing
        Drive(AddressOf Main,
              Sub(f)
                  ' With a 30-day limit, a start 100 days back is 70 days too early; the message
                  ' names today minus 30, and the pickers are reset to that date and to today.
                  sReportLimitDays = 30
                  Screen().datefm.Value = Today.AddDays(-100)
                  Screen().cmdShowReport.PerformClick()
              End Sub,
              Sub(box) said = Ok(box),
              Sub(f)
                  Assert.Equal("Please dont use date beyond { " & Format(Today.AddDays(-30), sDtFormatMMM) & " } ", said)
                  Assert.Equal(Today.AddDays(-30), Screen().datefm.Value.Date)
                  Assert.Equal(Today, Screen().dateto.Value.Date)
                  Assert.Equal(0, Screen().DataGridView1.Rows.Count)
                  Screen().Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Print_OpensTheReportOfTheGrid()
        Dim html As String = Nothing
        Drive(AddressOf Main,
              Sub(f) Screen().cmdShowReport.PerformClick(),
              Sub(f) Screen().cmdPrnt.PerformClick(),
              Sub(report)
                  Assert.IsType(Of ShowHTMLRpt)(report)
                  ' Calls the screen's private ConvertToHtmlFile while the report is open, to get
                  ' the HTML that the printout is built from.
                  html = GetType(OEViewUndel).GetMethod("ConvertToHtmlFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen(), Nothing)
                  report.Close()
              End Sub,
              Sub(f) Screen().Close())
        CheckPrintout(html)
    End Sub

    <Theory>
    <InlineData("cmdPrnt")>
    <InlineData("ExportToExcelToolStripMenuItem")>
    Public Sub PrintOrExport_WithAnEmptyGrid_SaysSo(item As String)
        Dim said As String = Nothing
        Drive(AddressOf Main,
              Sub(f) ToolItem(item).PerformClick(),
              Sub(box) said = Ok(box),
              Sub(f) Screen().Close())
        Assert.Equal("Data not exist for selected criteria", said)
    End Sub

    <Theory>
    <InlineData("h_itemcdfm", "itemcdfm", "101,102,201", "201")>
    <InlineData("h_brandcdfm", "brandcdfm", "1,2", "2")>
    <InlineData("h_acctcdfm", "acctcdfm", "C001,C002,C003,S01,S02", "C002")>
    <InlineData("h_spercdfm", "spercdfm", "S01,S02", "S02")>
    Public Sub LookUp_PutsTheChosenCodeInTheField(button As String, field As String, codes As String, chosen As String)
        Drive(AddressOf Main,
              Sub(f) CType(Screen().PanelAcct.Controls(button), Button).PerformClick(),
              Sub(list)
                  Dim pick As ListView = list.Controls.OfType(Of ListView)().Single()
                  ' The list keeps the query's order by 1, the code; the account list also holds
                  ' salespersons S01 and S02, while the salesperson list holds only codes found in
                  ' spercode.
                  Assert.Equal(codes.Split(","c), pick.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                  Dim item As ListViewItem = pick.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = chosen)
                  item.Selected = True
                  item.Focused = True
                  ' Enter on the selected, focused item raises ItemActivate, so HelpShow returns
                  ' that row's returnField value, and that value goes into the field.
                  Ui.Type(pick, "{ENTER}")
              End Sub,
              Sub(f)
                  Assert.Equal(chosen, Screen().PanelAcct.Controls(field).Text)
                  Screen().Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub LookUp_ByF2_Closed_LeavesTheField()
        Drive(AddressOf Main,
              Sub(f)
                  Screen().acctcdfm.Text = "C003"
                  ' Mono's SendKeys types a "q" after F2, so the key goes in as the text box raises it.
                  GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen().acctcdfm, {New KeyEventArgs(Keys.F2)})
              End Sub,
              Sub(list) list.Close(),
              Sub(f)
                  ' Closing the list without a choice makes HelpShow return currentValue, so C003
                  ' stays in the field.
                  Assert.Equal("C003", Screen().acctcdfm.Text)
                  Screen().Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub DrillDown_OpensTheVoucherOfTheRow_AndNothingFromTheHeader()
        Dim doubleClick As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Drive(AddressOf Main,
              Sub(f) Screen().cmdShowReport.PerformClick(),
              Sub(f) doubleClick.Invoke(Screen().DataGridView1, {New DataGridViewCellEventArgs(0, 1)}),
              Sub(voucher)
                  Assert.Equal("ShowSourceDoc", voucher.Name)
                  ' ShowSourceDoc titles a voucher with its type, number, date and party, so
                  ' checking only the start and the end leaves the date out.
                  Assert.StartsWith("SLS SLS-001 - ", voucher.Text)
                  Assert.EndsWith("C002 Harbor Stores", voucher.Text)
                  ' Voucher SLS-001 of branch 1 has two lines, items 102 and 201.
                  Assert.Equal(2, voucher.Controls.OfType(Of DataGridView)().Single().Rows.Count)
                  voucher.Close()
              End Sub,
              Sub(f)
                  ' Mono's grid sends no cell double-click for its header: call the handler as Windows does.
                  GetType(OEViewUndel).GetMethod("DataGridView1_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen(), {Screen().DataGridView1, New DataGridViewCellEventArgs(0, -1)})
                  ' Only the screen is open: row -1 is the header, and it opens no voucher.
                  Assert.Equal(1, Application.OpenForms.Count)
                  Screen().Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub BranchButtons_CheckAllOrTheLoginBranch()
        Drive(AddressOf Main,
              Sub(f)
                  Dim ui As OEViewUndel = Screen()
                  ui.BranAll.PerformClick()
                  ' BranAll checks both branches; BranDefault then leaves only branch 1 checked.
                  Assert.Equal(2, ui.BranchList.CheckedItems.Count)
                  ui.BranDefault.PerformClick()
                  Assert.Equal({"1 - Main"}, ui.BranchList.CheckedItems.Cast(Of String)())
                  ui.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub VoucherTypeButtons_CheckAllOrNone()
        Drive(AddressOf Main,
              Sub(f)
                  Dim ui As OEViewUndel = Screen()
                  ui.vochtypeAll.PerformClick()
                  Assert.Equal(6, ui.vochtypelist.CheckedItems.Count)
                  ui.vochtypeNone.PerformClick()
                  Assert.Equal(0, ui.vochtypelist.CheckedItems.Count)
                  ui.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub ExportToExcel_SavesThePrintoutsTableToTheNamedFile()
        ' A fresh Guid name in the temp folder keeps this file apart from any other, and the file
        ' is deleted after the check.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        Drive(AddressOf Main,
              Sub(f) Screen().cmdShowReport.PerformClick(),
              Sub(f) Screen().ExportToExcelToolStripMenuItem.PerformClick(),
              Sub(dialog)
                  Assert.Equal("Save As", dialog.Text)
                  ' The file-name box is the combo box that starts with empty text.
                  dialog.Controls.OfType(Of ComboBox)().Single(Function(c) c.Text = "").Text = file
                  dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
              End Sub,
              Sub(f) Screen().Close())
        ' The exported file must hold the same HTML as the printout, so the same checks apply to
        ' it.
        CheckPrintout(IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Close_EndsTheProgramFromEachOfItsButtons()
        ' Each exit item must close every form, and a fresh Main runs for each one.
        For Each name As String In {"cmdExt", "ExitToolStripMenuItem2", "ExitToolStripMenuItem"}
            Drive(AddressOf Main, Sub(f) ToolItem(name).PerformClick())
            Assert.Empty(Application.OpenForms)
        Next
    End Sub

    <Fact>
    Public Sub Enter_MovesToTheNextControl()
        Drive(AddressOf Main,
              Sub(f) Ui.Type(Screen().itemcdfm, "{ENTER}"),
              Sub(f)
                  ' Enter in itemcdfm must move the focus to datefm, the next control.
                  Assert.Same(Screen().datefm, Screen().ActiveControl)
                  Screen().Close()
              End Sub)
    End Sub
End Class
