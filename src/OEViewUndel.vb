' Shows sales lines whose quantity is greater than the quantity dispatched, for cash sales and
' sales vouchers in a date range, with optional filters. Load reads shared globals for the title,
' access flags, default dates and branches; the help buttons and F2 keys fill the filter boxes
' through HelpShow. The Show button builds one SQL query from those boxes, fetches it with
' getdata, binds the result to DataGridView1 and fills the quantity and amount totals. Print and
' Excel export both render whatever the grid holds, plus those totals, through ConvertToHtmlFile,
' so Show must run first. Double-clicking a row hands its voucher keys to ShowSourceDoc.
Imports VB = Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports System.Text
Imports System.Data


Public Class OEViewUndel
    Dim ActiInit As Integer = 0
    Dim misErrors As VariantType
    ''' <summary>
    ''' Holds the last SQL text built by the Show button; it is rebuilt from scratch on every click.
    ''' </summary>
    Dim mQuery As String
    Dim mErrMessage As String

    ''' <summary>
    ''' Permission flags taken from fixed character positions of sAccess when the form loads; only
    ''' the print and export flags change what the user sees.
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    Dim dtTable As DataTable
    Dim AlowExport As Boolean = False
    Dim AlowEmail As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Enter in a TextBox, ComboBox or DateTimePicker is turned into Tab and consumed by returning
    ''' True, so Enter moves focus through the filter fields instead of triggering a default button.
    ''' The key is read from msg.WParam rather than keyData, so modifier keys play no part in the
    ''' match.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim KeyCode As Integer = msg.WParam.ToInt32()
        Select Case CType(KeyCode, Keys)
            Case Keys.Enter
                Dim ctlname As String = Me.ActiveControl.GetType().Name.Trim.ToUpper
                If ctlname = "TextBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                ElseIf ctlname = "ComboBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                ElseIf ctlname = "DateTimePicker".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If

            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select

    End Function


    Private Sub OEViewUndel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = sMenudesc
        Me.Tag = sFormpara

        ' Each flag is one character of sAccess, "1" meaning allowed. For "1101011", add, edit,
        ' print, export and email are allowed and delete is not; position 5 is never read. Mid
        ' returns an empty string past the end, so a shorter string leaves the later flags False.
        AlowAdd = (Mid(sAccess, 1, 1) = "1")
        AlowEdt = (Mid(sAccess, 2, 1) = "1")
        AlowDel = (Mid(sAccess, 3, 1) = "1")
        AlowPrnt = (Mid(sAccess, 4, 1) = "1")
        AlowExport = (Mid(sAccess, 6, 1) = "1")
        AlowEmail = (Mid(sAccess, 7, 1) = "1")

        cmdPrnt.Visible = AlowPrnt
        ExportToExcelToolStripMenuItem.Visible = AlowExport
        cmdPrnt.Enabled = True
        ' The pickers show sDTDefaultFMT and start from the shared mdatefm and mdateto, which the
        ' Show button writes back, so the last range used carries over to the next opening of the
        ' form.
        datefm.Format = DateTimePickerFormat.Custom
        datefm.CustomFormat = sDTDefaultFMT
        datefm.Value = Format(mdatefm, sDTDefaultFMT)

        dateto.Format = DateTimePickerFormat.Custom
        dateto.CustomFormat = sDTDefaultFMT
        dateto.Value = Format(mdateto, sDTDefaultFMT)

        BranchList.Enabled = True
        BranchList.Items.Clear()
        With dtbranches
            ' Items are added in the order of the dtbranches rows, so index ilp is the item just
            ' added; only the row whose code equals sBranCode starts checked.
            For ilp As Integer = 0 To .Rows.Count - 1
                BranchList.Items.Add(.Rows(ilp)!brancode & " - " & .Rows(ilp)!brandesc)
                If .Rows(ilp)!brancode = sBranCode Then
                    BranchList.SetItemCheckState(ilp, CheckState.Checked)
                End If
            Next ilp
        End With
        ' With one branch or none, the branch list and its two buttons are hidden, though the
        ' default branch stays checked in the hidden list, so the Show button's branch check still
        ' passes.
        BranchList.Visible = (snoofbranches > 1)
        BranAll.Visible = (snoofbranches > 1)
        BranDefault.Visible = (snoofbranches > 1)
        vochtypelist.Enabled = True
        vochtypelist.Items.Clear()

        vochtypelist.Items.Add("SOR - Sales Orders")
        vochtypelist.Items.Add("SQT - Sales Quotes")
        vochtypelist.Items.Add("DC - Delivery Challan")
        vochtypelist.Items.Add("CSL - Cash Sales")
        vochtypelist.Items.Add("SLS - Sales")
        vochtypelist.Items.Add("SRT - Sales Returns")

        vochtypelist.Visible = True
        vochtypeAll.Visible = True
        vochtypeNone.Visible = True

    End Sub

    ''' <summary>
    ''' Each help button and F2 key replaces the box's text with whatever HelpShow returns, then
    ''' puts focus back in the box.
    ''' </summary>
    Private Sub h_itemcdfm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_itemcdfm.Click
        itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", "")
        itemcdfm.Focus()
    End Sub

    Private Sub itemcdfm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles itemcdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", "")
            itemcdfm.Focus()
        End If
    End Sub

    Private Sub h_brandcdfm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles h_brandcdfm.Click
        brandcdfm.Text = HelpShow("itembrand", Me.Name, brandcdfm.Text, "brandcode", "")
        brandcdfm.Focus()
    End Sub
    Private Sub brandcdfm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles brandcdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            brandcdfm.Text = HelpShow("itembrand", Me.Name, brandcdfm.Text, "brandcode", "")
            brandcdfm.Focus()
        End If
    End Sub

    Private Sub h_acctcdfm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles h_acctcdfm.Click
        ' Print stays disabled after this lookup until the Show button finds rows and enables it
        ' again.
        cmdPrnt.Enabled = False
        acctcdfm.Text = HelpShow("acctcode", Me.Name, acctcdfm.Text, "acctcode", "")
        acctcdfm.Focus()
    End Sub
    Private Sub acctcdfm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles acctcdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            acctcdfm.Text = HelpShow("acctcode", Me.Name, acctcdfm.Text, "acctcode", "")
            acctcdfm.Focus()
        End If
    End Sub

    Private Sub h_spercdfm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_spercdfm.Click
        spercdfm.Text = HelpShow("spercode", Me.Name, spercdfm.Text, "acctcode", "")
        spercdfm.Focus()
    End Sub

    Private Sub spercdfm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spercdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            spercdfm.Text = HelpShow("spercode", Me.Name, spercdfm.Text, "acctcode", "")
            spercdfm.Focus()
        End If
    End Sub

    Private Sub cmdShowReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowReport.Click
        Dim TRANSTBL As DataTable
        Dim iNoofDays As Integer
        Dim objBranch As Object
        Dim objVochtype As Object
        Dim sVochtypes As String

        ' The picker values are stored back into the shared dates before the range check, so a
        ' rejected range is still what gets replaced below.
        mdatefm = Format(datefm.Value, sDTDefaultFMT)
        mdateto = Format(dateto.Value, sDTDefaultFMT)
        ' A sReportLimitDays of 0 turns the limit off. Otherwise the count runs from the start
        ' date to today inclusive: with a limit of 90 and a start 100 days ago, 101 > 90, so the
        ' start becomes 90 days before now, the end 30 days after that, the pickers are reset and
        ' no query runs.
        If Not sReportLimitDays = 0 Then
            iNoofDays = DateDiff(DateInterval.Day, mdatefm, Now)
            iNoofDays = iNoofDays + 1
            If iNoofDays > sReportLimitDays Then
                mdatefm = Now.AddDays(sReportLimitDays * -1)
                mdateto = mdatefm.AddDays(30)
                MsgBox("Please dont use date beyond { " & Format(mdatefm, sDtFormatMMM) & " } ")
                datefm.Value = mdatefm
                dateto.Value = mdateto
                Exit Sub
            End If
        End If

        ' Builds a comma list from the first upper-cased character of each checked branch item: "1
        ' - Main" and "2 - East" give "1,2". A code longer than one character keeps only its first
        ' character.
        sbranlist = ""
        For Each objBranch In BranchList.CheckedItems
            If Len(Trim(sbranlist)) Then
                sbranlist = sbranlist & ","
            End If
            sbranlist = sbranlist & VB.Left(UCase(objBranch.ToString), 1)
        Next objBranch

        ' At least one branch must be checked, otherwise the report stops here.
        If Not (Len(Trim(sbranlist)) > 0) Then
            MsgBox("Invalid Branch Selection!")
            Exit Sub
        End If

        ' Builds a quoted list from each checked voucher type's first three characters, trimmed:
        ' "SOR - Sales Orders" and "DC - Delivery Challan" give "'SOR','DC'".
        sVochtypes = ""
        For Each objVochtype In vochtypelist.CheckedItems
            If Len(Trim(sVochtypes)) Then
                sVochtypes = sVochtypes & ","
            End If
            sVochtypes = sVochtypes & "'" & Trim(VB.Left(UCase(objVochtype.ToString), 3)) & "'"
        Next objVochtype

        misErrors = False ' Error Handling 
        If misErrors > 0 Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Quantities and amounts are made positive with abs and then given the line's drcrsign, so
        ' every signed column follows the same debit or credit direction.
        mQuery = "select a.brancode,a.vochdate,a.vochtype,a.vochno,"
        mQuery = mQuery & "a.corrdesc as PrtyName,"
        mQuery = mQuery & "b.itemcode,d.itemdesc,f.branddesc,"
        mQuery = mQuery & "abs(b.qty)*b.drcrsign as qty,"
        mQuery = mQuery & "abs(isnull(b.qtydsp,0))*b.drcrsign as qtydsp,"
        mQuery = mQuery & "b.rate,"
        mQuery = mQuery & "abs(b.amount)*b.drcrsign as amount,"
        mQuery = mQuery & "b.discpct,"
        mQuery = mQuery & "abs(isnull(b.discamnt,0))*b.drcrsign as discamnt,"
        mQuery = mQuery & "b.staxpct,"
        mQuery = mQuery & "abs(isnull(b.staxamnt,0))*b.drcrsign as staxamnt,"
        mQuery = mQuery & "abs(isnull(b.netamnt,0))*b.drcrsign as netamnt "

        ' Table names get sYearTag appended, so the query reads the year set that the tag selects;
        ' icitembrands has no tag and is joined on the brand description.
        mQuery = mQuery & "from ((((glmast" & sYearTag & " a "
        mQuery = mQuery & "left join ictran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno) "
        mQuery = mQuery & "left join icitems" & sYearTag & " d on d.itemcode=b.itemcode) "
        mQuery = mQuery & "left join icitembrands f on f.branddesc=b.itembrand) "
        mQuery = mQuery & "left join glaccts" & sYearTag & " g on g.acctcode=a.corrcode) "

        ' Cancelled vouchers are excluded, treating a null iscancel as not cancelled; only CSL and
        ' SLS vouchers are read.
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.vochtype in('CSL','SLS')) "

        ' The project filter applies only when the project box shows text; a voucher with no
        ' project counts as project 0.
        If Len(Trim(projdesc.Text)) Then
            mQuery = mQuery & "and (isnull(a.projcode,0)=" & Val(projdesc.SelectedValue) & ") "
        End If
        ' This is the undelivered test: a line stays only while its quantity exceeds the
        ' dispatched quantity, with no dispatch counted as 0.
        mQuery = mQuery & "and (b.qty>isnull(b.qtydsp,0)) "

        ' Style 112 renders the voucher date as yyyymmdd text, so the comparison works on whole
        ' days and ignores the time part, provided sdtqueryiso formats the bounds the same way.
        mQuery = mQuery & "and convert(varchar(8),a.vochdate,112) between '" & Format(mdatefm, sdtqueryiso) & "' and '" & Format(mdateto, sdtqueryiso) & "' "

        If Len(Trim(acctcdfm.Text)) Then
            ' Both bounds are the same text, so this is an exact match on the account code;
            ' doubling single quotes keeps a quote typed by the user inside the SQL string
            ' literal.
            mQuery = mQuery & "and (a.corrcode between '" & acctcdfm.Text.Replace("'", "''") & "' and '" & acctcdfm.Text.Replace("'", "''") & "') "
        End If

        If Len(Trim(spercdfm.Text)) Then
            mQuery = mQuery & "and (g.spercode between '" & spercdfm.Text.Replace("'", "''") & "' and '" & spercdfm.Text.Replace("'", "''") & "') "
        End If

        If Len(Trim(itemcdfm.Text)) Then
            ' Item and brand codes go through Val, so "12A" filters on 12. A brand box whose Val
            ' is 0, including non-numeric text, adds no brand filter at all.
            mQuery = mQuery & "and (b.itemcode between " & Val(itemcdfm.Text) & " and " & Val(itemcdfm.Text) & ") "
        End If

        If Not (Val(brandcdfm.Text) = 0) Then
            mQuery = mQuery & "and (f.brandcode between " & Val(brandcdfm.Text) & " and " & Val(brandcdfm.Text) & ") "
        End If

        ' Rows come back in date, voucher type, voucher number, account and item order, which is
        ' also the order printed.
        mQuery = mQuery & "order by a.vochdate,a.vochtype,a.vochno,a.corrcode,b.itemcode "

        TRANSTBL = getdata(dsnCompType, dsnCompStr, mQuery)

        ' With no rows, the grid and totals keep what an earlier run showed.
        If Not (TRANSTBL.Rows.Count > 0) Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If
        ' Errors are ignored here, so if a sum cannot be computed or turned into text, the box
        ' keeps its previous value.
        On Error Resume Next
        tqty.Text = TRANSTBL.Compute("sum(qty)", "")
        tamount.Text = TRANSTBL.Compute("sum(netamnt)", "")
        On Error GoTo 0


        ' The grid binds to the table's DefaultView, so its columns carry the query's alias names,
        ' which the double-click handler and the HTML totals row look up by name.
        With DataGridView1
            .DataSource = TRANSTBL.DefaultView
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            .ColumnHeadersVisible = True
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
            .AllowUserToResizeColumns = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With
        Me.Cursor = Cursors.Default
        ' Print is enabled only when the bound grid has rows.
        If DataGridView1.RowCount > 0 Then
            cmdPrnt.Enabled = True
        Else
            cmdPrnt.Enabled = False
        End If

    End Sub

    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefrPrnt(1)
    End Sub
    Private Sub cmdPrnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrnt.Click
        RefrPrnt(2)
    End Sub
    ''' <summary>
    ''' Both print paths end here: with rows in the grid, the grid is rendered to HTML and shown
    ''' modally in a ShowHTMLRpt window's browser.
    ''' </summary>
    Private Sub RefrPrnt(ByVal destout As Integer)
        misErrors = False ' Error Handling 
        If misErrors > 0 Then
            Exit Sub
        End If


        If DataGridView1.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If

        Me.Cursor = Cursors.Default
        Dim sHTMLcontent As String = ConvertToHtmlFile()
        Me.Cursor = Cursors.Default

        Dim FrmReport As New ShowHTMLRpt
        With FrmReport
            .WebBrowser1.DocumentText = sHTMLcontent
            .ShowDialog()
        End With

    End Sub

    Private Sub OEViewUndel_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    ''' <summary>
    ''' Cells are looked up by the query's column names, so renaming those aliases breaks this. A
    ''' header double-click (row -1) opens nothing.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim xBranCode As Decimal = 0
        Dim xVochType As String
        Dim xVochNo As String

        If e.RowIndex < 0 Then Exit Sub
        ' Errors are ignored from here on, so a missing cell leaves that key at its default and
        ' ShowSourceDoc is still called.
        On Error Resume Next
        With DataGridView1
            ' Val turns the branch cell into a number; a null or non-numeric value gives 0.
            xBranCode = Val(.Rows(e.RowIndex).Cells("brancode").Value)
            xVochType = .Rows(e.RowIndex).Cells("vochtype").Value
            xVochNo = .Rows(e.RowIndex).Cells("vochno").Value
        End With
        ShowSourceDoc(xBranCode, xVochType, xVochNo)

    End Sub

    Private Sub ExitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub BranAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BranAll.Click
        BranchList.ClearSelected()
        For ilp As Integer = 0 To BranchList.Items.Count - 1
            BranchList.SetItemCheckState(ilp, CheckState.Checked)
        Next

    End Sub

    ''' <summary>
    ''' Checks only the items whose first character, read as a number, equals sBranCode, and
    ''' unchecks the rest: "2 - East" gives 2.
    ''' </summary>
    Private Sub BranDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BranDefault.Click
        BranchList.ClearSelected()
        For ilp As Integer = 0 To BranchList.Items.Count - 1
            BranchList.SelectedItem = ilp
            If Val(Microsoft.VisualBasic.Left(UCase(BranchList.Items(ilp).ToString), 1)) = sBranCode Then
                BranchList.SetItemCheckState(ilp, CheckState.Checked)
            Else
                BranchList.SetItemCheckState(ilp, CheckState.Unchecked)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Select ALL checks every voucher type, Select None unchecks them all.
    ''' </summary>
    Private Sub vochtypeAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles vochtypeAll.Click, vochtypeNone.Click
        vochtypelist.ClearSelected()
        For ilp As Integer = 0 To vochtypelist.Items.Count - 1
            vochtypelist.SetItemCheckState(ilp, If(sender Is vochtypeAll, CheckState.Checked, CheckState.Unchecked))
        Next
    End Sub

    ''' <summary>
    ''' Saves the printout's table to the .xls file the user names, which Excel opens as a sheet.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        ' Export needs rows in the grid, so the Show button must have found data first.
        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If

        Dim dlgSave As New SaveFileDialog With {.Filter = "Excel files (*.xls)|*.xls", .DefaultExt = "xls"}
        If dlgSave.ShowDialog() = DialogResult.OK Then
            ' The file holds the same HTML text as the printout, saved under the name the user
            ' picked.
            System.IO.File.WriteAllText(dlgSave.FileName, ConvertToHtmlFile())
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Walks the grid's visible columns three times, for the header row, the data rows and the
    ''' totals row, so the printout and the export match what the grid shows and in the same order.
    ''' </summary>
    Private Function ConvertToHtmlFile() As String
        Dim AllColumns As String
        Dim RightAlignedColumns As String

        Dim strBuilder As New StringBuilder()
        strBuilder.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        strBuilder.Append("<head>")
        strBuilder.Append("<title>")
        strBuilder.Append("</title>")
        strBuilder.Append("<style>")
        strBuilder.Append("p.ex1 {")
        strBuilder.Append("padding-bottom: 25px;")
        strBuilder.Append("}")
        strBuilder.Append("</style>")
        strBuilder.Append("</head>")
        strBuilder.Append("<body>")
        strBuilder.Append("<br />")

        ' The company name and every cell value are HTML-encoded before insertion, so characters
        ' such as < or & in the data print as text.
        strBuilder.Append("<center><h1>" & System.Net.WebUtility.HtmlEncode(scompnameprint) & "</center></h1>")
        strBuilder.Append("<center><h3>" & "Undelivered Items" & "</center></h3>")
        ' The period comes from the pickers as they are now, so it differs from the data if the
        ' dates were changed after the last Show.
        strBuilder.Append("<center><h3>For the Period : " & Format(datefm.Value, sDtFormatMMM) & " - " & Format(dateto.Value, sDtFormatMMM) & "</center></h3>")

        strBuilder.Append("<br />")

        AllColumns = "ROWID,BRANCODE,VOCHTYPE,VOCHNO,VOCHDATE,PRTYNAME,TRANNO,ITEMCODE,ITEMDESC,BRANDDESC,"
        AllColumns = AllColumns & "QTY,RATE,AMOUNT,DISCPCT,DISCAMNT,STAXPCT,STAXAMNT,NETAMNT"
        ' Alignment is decided by a substring test on this comma text, so any column name found
        ' anywhere inside it is right-aligned: "NETAMNT" is, "QTYDSP" is not.
        RightAlignedColumns = "ROWID,TRANNO,QTY,RATE,AMOUNT,DISCPCT,DISCAMNT,STAXPCT,STAXAMNT,NETAMNT"

        strBuilder.Append("<p class='ex1'>")
        strBuilder.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        strBuilder.Append("style='border: solid 1px blue; font-size: x-small;'>")
        strBuilder.Append("<tr align='center' valign='top'>")

        For ivar As Integer = 0 To DataGridView1.Columns.Count - 1
            If DataGridView1.Columns(ivar).Visible = True Then
                strBuilder.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                strBuilder.Append(System.Net.WebUtility.HtmlEncode(DataGridView1.Columns(ivar).HeaderText))
                strBuilder.Append("</td>")
            End If
        Next
        strBuilder.Append("</tr>")
        For ilpRow As Integer = 0 To DataGridView1.Rows.Count - 1
            strBuilder.Append("<tr align='left' valign='top'>")
            For ivar As Integer = 0 To DataGridView1.Columns.Count - 1
                If DataGridView1.Columns(ivar).Visible = True Then
                    If RightAlignedColumns.Contains(DataGridView1.Columns(ivar).Name.ToUpper) Then
                        strBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                        ' Null cells and cells that are blank after trimming both print a
                        ' non-breaking space, so every cell keeps its borders.
                        If IsDBNull(DataGridView1.Rows(ilpRow).Cells(ivar).Value) Then
                            strBuilder.Append("&nbsp")
                        Else
                            If Len(Trim(DataGridView1.Rows(ilpRow).Cells(ivar).Value)) <= 0 Then
                                strBuilder.Append("&nbsp")
                            Else
                                strBuilder.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(DataGridView1.Rows(ilpRow).Cells(ivar).Value)))
                            End If
                        End If
                    Else
                        strBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                        If IsDBNull(DataGridView1.Rows(ilpRow).Cells(ivar).Value) Then
                            strBuilder.Append("&nbsp")
                        Else
                            If Len(Trim(DataGridView1.Rows(ilpRow).Cells(ivar).Value)) <= 0 Then
                                strBuilder.Append("&nbsp")
                            Else
                                strBuilder.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(DataGridView1.Rows(ilpRow).Cells(ivar).Value)))
                            End If
                        End If

                    End If
                    strBuilder.Append("</td>")
                End If
            Next
            strBuilder.Append("</tr>")
        Next

        ' The totals row follows the grid's visible columns: "Total : " in the cell before qty, the
        ' quantity total under qty and the amount total under netamnt.
        strBuilder.Append("<tr align='center' valign='top'>")
        For ivar As Integer = 0 To DataGridView1.Columns.Count - 1
            If DataGridView1.Columns(ivar).Visible = True Then
                Select Case DataGridView1.Columns(ivar).Name.ToUpper
                    Case "QTY"
                        strBuilder.Append("<td align='center' valign='top' style='border: solid 1px black;'>")
                        strBuilder.Append(tqty.Text)
                    Case "NETAMNT"
                        strBuilder.Append("<td align='right' valign='top' style='border: solid 1px black;'>")
                        strBuilder.Append(tamount.Text)
                    Case Else
                        strBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                        ' The bound check stops the last column from looking past the end. With
                        ' columns branddesc then qty, "Total : " lands in the branddesc cell.
                        If ivar + 1 < DataGridView1.Columns.Count AndAlso DataGridView1.Columns(ivar + 1).Name.ToUpper = "QTY" Then
                            strBuilder.Append("Total : ")
                        End If
                End Select
                strBuilder.Append("</td>")
            End If
        Next
        strBuilder.Append("</tr>")

        strBuilder.Append("</table>")
        strBuilder.Append("</p>")

        strBuilder.Append("</body>")
        strBuilder.Append("</html>")

        Return strBuilder.ToString()

    End Function

End Class
