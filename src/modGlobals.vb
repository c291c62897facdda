''' <summary>
''' The program's start, its globals and the helpers that the form calls: getdata for the server's
''' rows, HelpShow for the look-ups and ShowSourceDoc for the drill-down to a voucher.
''' </summary>
Public Module modGlobals
    Public sMenudesc As String
    Public sFormpara As String
    Public sAccess As String
    Public sDTDefaultFMT As String = "dd/MMM/yyyy"
    Public sDtFormatMMM As String = "dd-MMM-yyyy"
    Public sdtqueryiso As String = "yyyyMMdd"
    Public mdatefm As Date
    Public mdateto As Date
    Public dtbranches As DataTable
    Public snoofbranches As Integer
    Public sBranCode As Integer
    Public sReportLimitDays As Integer
    Public sbranlist As String
    Public sYearTag As String
    Public dsnCompType As String
    Public dsnCompStr As String
    Public scompnameprint As String

    Public Sub Main()
        LoadSettings()
        Application.Run(New OEViewUndel)
    End Sub

    ''' <summary>
    ''' Sets the globals from the appSettings of OEVIEWUNDEL.exe.config and loads the branches.
    ''' The report's range defaults to the first day of this month through today.
    ''' </summary>
    Public Sub LoadSettings()
        Dim settings As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
        dsnCompType = settings("dsnCompType")
        dsnCompStr = settings("dsnCompStr")
        sYearTag = settings("sYearTag")
        scompnameprint = settings("scompnameprint")
        sBranCode = Val(settings("sBranCode"))
        sAccess = settings("sAccess")
        sMenudesc = settings("sMenudesc")
        sFormpara = ""
        sReportLimitDays = Val(settings("sReportLimitDays"))
        mdatefm = DateSerial(Today.Year, Today.Month, 1)
        mdateto = Today
        dtbranches = getdata(dsnCompType, dsnCompStr, "select brancode,brandesc from branches order by brancode")
        snoofbranches = dtbranches.Rows.Count
    End Sub

    ''' <summary>
    ''' Runs query on the server that dsnType names (a registered ADO.NET provider) and returns its
    ''' rows. The values are passed as the parameters @p0, @p1, ... in their order.
    ''' </summary>
    Public Function getdata(ByVal dsnType As String, ByVal dsnStr As String, ByVal query As String, ByVal ParamArray values() As Object) As DataTable
        Dim factory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(dsnType)
        Dim result As New DataTable
        Using conn As System.Data.Common.DbConnection = factory.CreateConnection()
            conn.ConnectionString = dsnStr
            Dim adapter As System.Data.Common.DbDataAdapter = factory.CreateDataAdapter()
            adapter.SelectCommand = conn.CreateCommand()
            adapter.SelectCommand.CommandText = query
            For ilp As Integer = 0 To values.Length - 1
                Dim param As System.Data.Common.DbParameter = adapter.SelectCommand.CreateParameter()
                param.ParameterName = "@p" & ilp
                param.Value = If(values(ilp), DBNull.Value)
                adapter.SelectCommand.Parameters.Add(param)
            Next
            adapter.Fill(result)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' A pick list of items, brands, accounts or salespersons. Choosing a row (double-click or
    ''' Enter) returns its returnField; closing the list or Esc returns currentValue.
    ''' </summary>
    Public Function HelpShow(ByVal helpName As String, ByVal formName As String, ByVal currentValue As String, ByVal returnField As String, ByVal filter As String) As String
        Dim query As String
        Select Case helpName
            Case "itemcode"
                query = "select itemcode,itemdesc from icitems" & sYearTag
            Case "itembrand"
                query = "select brandcode,branddesc from icitembrands"
            Case "spercode"
                query = "select acctcode,acctdesc from glaccts" & sYearTag & " where acctcode in (select spercode from glaccts" & sYearTag & ")"
            Case Else
                query = "select acctcode,acctdesc from glaccts" & sYearTag
        End Select
        Dim dtHelp As DataTable = getdata(dsnCompType, dsnCompStr, query & " order by 1")

        Dim result As String = currentValue
        Dim frmHelp As New Form With {.Name = "HelpShow", .Text = helpName, .KeyPreview = True, .Size = New Size(420, 360), .StartPosition = FormStartPosition.CenterParent}
        Dim lstHelp As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = False}
        For Each col As DataColumn In dtHelp.Columns
            lstHelp.Columns.Add(col.ColumnName, 180)
        Next
        For Each row As DataRow In dtHelp.Rows
            lstHelp.Items.Add(New ListViewItem({Convert.ToString(row(0)), Convert.ToString(row(1))}) With {.Tag = row(returnField)})
        Next
        AddHandler lstHelp.ItemActivate, Sub()
                                             If lstHelp.SelectedItems.Count = 0 Then Exit Sub
                                             result = Convert.ToString(lstHelp.SelectedItems(0).Tag)
                                             frmHelp.Close()
                                         End Sub
        AddHandler frmHelp.KeyDown, Sub(s As Object, e As KeyEventArgs)
                                        If e.KeyCode = Keys.Escape Then frmHelp.Close()
                                    End Sub
        frmHelp.Controls.Add(lstHelp)
        frmHelp.ShowDialog()
        frmHelp.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Opens a voucher read-only: its date and party in the title, its lines in a grid. Opens
    ''' nothing where no such voucher exists.
    ''' </summary>
    Public Sub ShowSourceDoc(ByVal brancode As Decimal, ByVal vochtype As String, ByVal vochno As String)
        Dim dtHead As DataTable = getdata(dsnCompType, dsnCompStr, "select vochdate,corrcode,corrdesc from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", brancode, vochtype, vochno)
        If dtHead.Rows.Count = 0 Then Exit Sub
        Dim dtLines As DataTable = getdata(dsnCompType, dsnCompStr, "select b.itemcode,d.itemdesc,b.qty,b.qtydsp,b.rate,b.amount,b.discamnt,b.staxamnt,b.netamnt from ictran" & sYearTag & " b left join icitems" & sYearTag & " d on d.itemcode=b.itemcode where b.brancode=@p0 and b.vochtype=@p1 and b.vochno=@p2 order by b.itemcode", brancode, vochtype, vochno)

        Dim frmDoc As New Form With {.Name = "ShowSourceDoc", .Size = New Size(800, 400), .StartPosition = FormStartPosition.CenterParent}
        frmDoc.Text = vochtype & " " & vochno & " - " & Format(dtHead.Rows(0)!vochdate, sDtFormatMMM) & " - " & dtHead.Rows(0)!corrcode & " " & dtHead.Rows(0)!corrdesc
        frmDoc.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .DataSource = dtLines})
        frmDoc.ShowDialog()
        frmDoc.Dispose()
    End Sub
End Module
