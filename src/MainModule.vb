''' <summary>
''' The part of the program that the screens share: the session values, the data access, the
''' item look-up, the source-document window and the start.
''' </summary>
Public Module MainModule
    Public sComponentPath As String = ""
    Public sStartupPath As String = ""
    Public sMenudesc As String = ""
    Public sCompName As String = ""
    Public scompnameprint As String = ""
    Public sUserId As String = ""
    Public sAccess As String = ""
    Public sBranCode As Integer
    Public snoofbranches As Integer
    Public dtbranches As DataTable
    Public dsnCompType As String = ""
    Public dsnCompStr As String = ""
    Public sYearTag As String = ""
    ''' <summary>Date format of the SQL.</summary>
    Public sDtQuery As String = "yyyy-MM-dd"
    ''' <summary>Date format shown to the user.</summary>
    Public sDTDefaultFMT As String = "dd/MMM/yyyy"
    ''' <summary>Days back from today that Show accepts for the From date; 0 sets no limit.</summary>
    Public sReportLimitDays As Integer
    Public sbranlist As String = ""
    Public mdatefm As Date
    Public mdateto As Date

    Public Sub Main()
        LoadSession()
        Application.EnableVisualStyles()
        Application.Run(New WMSViewLdgr)
    End Sub

    ''' <summary>
    ''' Reads the settings of App.config and the branches, and sets the paths and the start dates.
    ''' </summary>
    Public Sub LoadSession()
        With ConfigurationManager.AppSettings
            dsnCompType = .Item("dsnCompType")
            dsnCompStr = .Item("dsnCompStr")
            sMenudesc = .Item("sMenudesc")
            sCompName = .Item("sCompName")
            scompnameprint = sCompName
            sUserId = .Item("sUserId")
            sAccess = .Item("sAccess")
            sBranCode = CInt(.Item("sBranCode"))
            sYearTag = .Item("sYearTag")
            sReportLimitDays = CInt(.Item("sReportLimitDays"))
        End With
        sStartupPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
        sComponentPath = sStartupPath
        Directory.CreateDirectory(sStartupPath & "\parameters")
        mdateto = Today
        mdatefm = New Date(Today.Year, Today.Month, 1)
        dtbranches = getdata(dsnCompType, dsnCompStr, "select brancode,brandesc from branches order by brancode")
        snoofbranches = dtbranches.Rows.Count
    End Sub

    ''' <summary>
    ''' Runs a query through the provider named by sCompType and returns its rows. Values for the
    ''' query's ? placeholders are passed in aValues, in order.
    ''' </summary>
    Public Function getdata(ByVal sCompType As String, ByVal sCompStr As String, ByVal sQuery As String, ByVal ParamArray aValues() As Object) As DataTable
        Dim oFactory As DbProviderFactory = DbProviderFactories.GetFactory(sCompType)
        Dim dt As New DataTable
        Using cn As DbConnection = oFactory.CreateConnection()
            cn.ConnectionString = sCompStr
            Dim cmd As DbCommand = cn.CreateCommand()
            cmd.CommandText = sQuery
            For Each oValue As Object In aValues
                Dim prm As DbParameter = cmd.CreateParameter()
                prm.Value = oValue
                cmd.Parameters.Add(prm)
            Next
            Dim da As DbDataAdapter = oFactory.CreateDataAdapter()
            da.SelectCommand = cmd
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Runs a query as getdata does.</summary>
    Public Function getdataseq(ByVal sCompType As String, ByVal sCompStr As String, ByVal sQuery As String, ByVal ParamArray aValues() As Object) As DataTable
        Return getdata(sCompType, sCompStr, sQuery, aValues)
    End Function

    ''' <summary>
    ''' Opens the item look-up window with the row of sDefault selected and returns the sRetCol
    ''' value of the row chosen with Enter or a double-click. Escape or closing the window returns
    ''' sDefault.
    ''' </summary>
    Public Function HelpShow(ByVal sHelpType As String, ByVal sFormName As String, ByVal sDefault As String, ByVal sRetCol As String, ByVal sBran As String, ByVal sFilter As String) As String
        Dim sResult As String = sDefault
        Dim frm As New Form With {.Text = "Items", .KeyPreview = True, .Size = New Size(520, 420), .StartPosition = FormStartPosition.CenterParent}
        Dim txtFind As New TextBox With {.Dock = DockStyle.Top}
        Dim grd As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        frm.Controls.Add(grd)
        frm.Controls.Add(txtFind)
        Dim Choose = Sub()
                         If grd.CurrentRow IsNot Nothing Then
                             sResult = grd.CurrentRow.Cells(sRetCol).Value.ToString
                             frm.Close()
                         End If
                     End Sub
        Dim Fill = Sub()
                       Dim sLike As String = "%" & txtFind.Text.ToUpper & "%"
                       grd.DataSource = getdata(dsnCompType, dsnCompStr, "select itemcode,itemdesc from icitems" & sYearTag & " where (iscancel is null or iscancel<=0) and (upper(itemcode) like ? or upper(itemdesc) like ?) order by itemcode", sLike, sLike)
                   End Sub
        AddHandler txtFind.TextChanged, Sub() Fill()
        AddHandler frm.Load, Sub()
                                 Fill()
                                 For Each row As DataGridViewRow In grd.Rows
                                     If row.Cells("itemcode").Value.ToString = sDefault Then grd.CurrentCell = row.Cells(0)
                                 Next
                             End Sub
        AddHandler frm.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                    If e.KeyCode = Keys.Enter Then
                                        e.Handled = True
                                        Choose()
                                    ElseIf e.KeyCode = Keys.Escape Then
                                        frm.Close()
                                    End If
                                End Sub
        AddHandler grd.CellDoubleClick, Sub(sender As Object, e As DataGridViewCellEventArgs)
                                            If e.RowIndex >= 0 Then Choose()
                                        End Sub
        frm.ShowDialog()
        frm.Dispose()
        Return sResult
    End Function

    ''' <summary>
    ''' Opens the stock lines of the voucher that a ledger row came from, with the voucher's date,
    ''' ref no and account. Nothing opens when no voucher matches.
    ''' </summary>
    Public Sub ShowSourceDoc(ByVal vBrancode As Decimal, ByVal vVochtype As String, ByVal vVochno As String)
        Dim sQuery As String = "select a.itemcode,b.itemdesc,c.locadesc,a.qty,a.holdqty,a.releaseqty,d.vochdate,d.refno,e.acctdesc "
        sQuery += "from ((((wmstran" & sYearTag & " a "
        sQuery += "left join icitems" & sYearTag & " b on b.itemcode=a.itemcode) "
        sQuery += "left join icloca" & sYearTag & " c on c.brancode=a.brancode and c.locacode=a.locacode) "
        sQuery += "left join glmast" & sYearTag & " d on d.brancode=a.brancode and d.vochtype=a.vochtype and d.vochno=a.vochno) "
        sQuery += "left join glaccts" & sYearTag & " e on e.brancode=d.brancode and e.acctcode=d.corrcode) "
        sQuery += "where (a.iscancel is null or a.iscancel<=0) and a.brancode=? and a.vochtype=? and a.vochno=? order by a.itemcode"
        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, sQuery, CInt(vBrancode), vVochtype, vVochno)
        If dt.Rows.Count < 1 Then Exit Sub
        Dim frm As New Form With {.Text = vVochtype & " " & vVochno, .Size = New Size(900, 400), .StartPosition = FormStartPosition.CenterParent}
        Dim grd As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .DataSource = dt}
        frm.Controls.Add(grd)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

End Module
