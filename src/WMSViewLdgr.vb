' Shows a warehouse stock ledger for one item, filtered by date, branch, location and stock type.
' Show turns the checked branches and locations into filter lists, resolves the item code and
' calls ShowLedger. ShowLedger queries inflow and outflow transactions with hold and release
' quantities, computes a running balance and binds the result to the grid. The Back, Forward,
' First and Last buttons pick another item code and rerun ShowLedger with the filter lists and end
' date kept from the last Show. Print and Excel export both render the grid through
' ConvertToHtmlFile, and the chosen dates persist across sessions in two parameter files that Show
' writes and Load reads.
Imports System.IO
Imports System.Text
Public Class WMSViewLdgr
    Dim misErrors As VariantType
    ''' <summary>
    ''' Shared scratch SQL text: every handler overwrites it before its own getdata call, so it
    ''' never carries a query from one handler to another.
    ''' </summary>
    Dim mQuery As String
    Dim TmpQuery As String
    Dim mErrMessage As String
    ''' <summary>
    ''' These permission flags are set in Load from single characters of the access string; in this
    ''' form only AlowPrnt changes the UI, by controlling whether the Print button is visible.
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    ''' <summary>
    ''' Holds the last ledger result; ShowLedger writes the running balance into its rows before
    ''' binding it to the grid.
    ''' </summary>
    Dim dtTable As DataTable
    Dim mitemcode As String
    Dim AlowExport As Boolean
    Dim AlowEmail As Boolean
    ''' <summary>
    ''' Comma-joined location codes built by Show and read by ShowLedger; when it is empty,
    ''' ShowLedger adds no location filter.
    ''' </summary>
    Dim sLocaList As String = ""

    ''' <summary>
    ''' Makes Enter act like Tab in text boxes, combo boxes and date pickers by sending a Tab
    ''' keystroke and returning True so the Enter is not processed further. The test is on the exact
    ''' runtime type name, so subclasses of these controls and every other key fall through to the
    ''' base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef Msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case CInt(Msg.WParam)
            Case Keys.Return
                Select Case Me.ActiveControl.GetType.Name.ToUpper
                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(Msg, keyData)
                End Select
            Case Else
                Return MyBase.ProcessCmdKey(Msg, keyData)
        End Select
    End Function

    Private Sub WMSViewLdgr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sfilename As String = ""
        ' The version shown in the title comes from a DLL named after this assembly in
        ' sComponentPath; if no such file exists, the title ends with an empty release string.
        Dim aFilename As String = Me.GetType.Assembly.GetName.Name
        aFilename += ".dll"
        If System.IO.File.Exists(sComponentPath & "\" & aFilename) Then
            Dim FileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(sComponentPath & "\" & aFilename)
            sfilename = FileVersionInfo.FileVersion.ToString
        End If
        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") Rel. " & sfilename
        ' Each flag is one character of sAccess, where "1" means allowed; positions 1 to 4 are
        ' add, edit, delete and print, and 6 and 7 are export and email. Mid returns an empty
        ' string past the end of sAccess, so a short string leaves the remaining flags False.
        AlowAdd = CBool(Mid(sAccess, 1, 1) = "1")
        AlowEdt = CBool(Mid(sAccess, 2, 1) = "1")
        AlowDel = CBool(Mid(sAccess, 3, 1) = "1")
        AlowPrnt = CBool(Mid(sAccess, 4, 1) = "1")
        AlowExport = CBool(Mid(sAccess, 6, 1) = "1")
        AlowEmail = CBool(Mid(sAccess, 7, 1) = "1")
        cmdPrnt.Visible = AlowPrnt
        cmdPrnt.Enabled = True
        Dim i As Integer
        Dim dt As DataTable

        ' The saved dates are optional: a missing file, a read error or text that CDate cannot
        ' parse is ignored, and mdatefm and mdateto keep their earlier values.
        On Error Resume Next
        If System.IO.File.Exists(sStartupPath & "\parameters\datefm.txt") Then
            mdatefm = CDate(System.IO.File.ReadAllText(sStartupPath & "\parameters\datefm.txt"))
        End If
        If System.IO.File.Exists(sStartupPath & "\parameters\dateto.txt") Then
            mdateto = CDate(System.IO.File.ReadAllText(sStartupPath & "\parameters\dateto.txt"))
        End If
        On Error GoTo 0

        datefm.Value = mdatefm
        dateto.Value = mdateto

        BranchList.Enabled = True
        BranchList.Items.Clear()
        dt = dtbranches
        ' Items are added in row order, so index i in BranchList is row i of dtbranches; only the
        ' user's own branch starts checked.
        For i = 0 To dt.Rows.Count - 1
            BranchList.Items.Add(dt.Rows(i).Item("brancode") & " - " & dt.Rows(i).Item("brandesc"))
            If dt.Rows(i).Item("brancode") = sBranCode Then
                BranchList.SetItemCheckState(i, CheckState.Checked)
            End If
        Next
        ' With a single branch the branch picker and its buttons stay hidden, and the filter then
        ' rests on the pre-checked default branch.
        BranchList.Visible = snoofbranches > 1
        BranAll.Visible = snoofbranches > 1
        BranDefault.Visible = snoofbranches > 1

        ' Lists locations whose iscancel is null or not positive, sorted by description. None of
        ' them start checked, which Show reads as no location filter.
        Dim dtLoca As DataTable = getdataseq(dsnCompType, dsnCompStr, "select * from icloca where isnull(iscancel,0)<=0 order by locadesc")
        LocaList.Enabled = True
        LocaList.Items.Clear()
        For i = 0 To dtLoca.Rows.Count - 1
            LocaList.Items.Add(dtLoca.Rows(i).Item("locacode") & " - " & dtLoca.Rows(i).Item("locadesc"))
        Next
        LocaList.Visible = True
        LocaAll.Visible = True
        LocaNone.Visible = True

        Call BindStockTypes()

    End Sub

    ''' <summary>
    ''' Binds the stock type combo to icstocktypes ordered by code. DisplayMember and ValueMember
    ''' are set before DataSource so the bound list shows descriptions and returns codes. Forcing
    ''' the index to -1 and then to 0 leaves the first type selected whenever any exist, so the
    ''' stock type filter in ShowLedger is active by default.
    ''' </summary>
    Private Sub BindStockTypes()
        Dim dt As DataTable
        dt = getdata(dsnCompType, dsnCompStr, "select * from icstocktypes order by stocktypecode ")
        stocktypedesc.DisplayMember = "stocktypedesc"
        stocktypedesc.ValueMember = "stocktypecode"
        stocktypedesc.DataSource = dt.DefaultView
        stocktypedesc.SelectedIndex = -1
        If dt.Rows.Count > 0 Then stocktypedesc.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens the item help lookup and then fills in the description. When the chosen code has no
    ''' live row in icitems, the previous description is left unchanged.
    ''' </summary>
    Private Sub h_itemcdfm_Click(sender As System.Object, e As System.EventArgs) Handles h_itemcdfm.Click
        itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", sBranCode, "")
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        Dim dt As DataTable
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count < 1 Then
        Else
            itemcdfm_desc.Text = IIf(IsDBNull(dt.Rows(0).Item("itemdesc")) = True, "", dt.Rows(0).Item("itemdesc"))
        End If
        itemcdfm.Focus()
    End Sub

    ''' <summary>
    ''' F2 opens the same item lookup as the help button; the description is then refreshed by
    ''' itemcdfm_TextChanged.
    ''' </summary>
    Private Sub itemcdfm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles itemcdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", sBranCode, "")
            itemcdfm.Focus()
        End If
    End Sub

    Private Sub cmdShowReport_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowReport.Click
        mdatefm = datefm.Value
        mdateto = dateto.Value

        On Error Resume Next
        ' The dates are written in the sDtQuery format so that Load can read them back with CDate
        ' on the next run; write errors are ignored.
        File.WriteAllText(sStartupPath & "\parameters\datefm.txt", Format(mdatefm, sDtQuery))
        File.WriteAllText(sStartupPath & "\parameters\dateto.txt", Format(mdateto, sDtQuery))
        On Error GoTo 0

        ' A non-zero sReportLimitDays limits how far back the start date can go. For example, with
        ' a limit of 90 and a start date 100 days ago, the difference is 100 + 1 = 101 > 90, so
        ' the start date is moved to today minus 90, the end date to 30 days after that, and the
        ' report is not run. Only the start date is checked.
        If sReportLimitDays <> 0 Then
            Dim mDateDiff As Integer = 0
            mDateDiff = DateDiff(DateInterval.Day, mdatefm, Now)
            mDateDiff += 1
            If mDateDiff > sReportLimitDays Then
                mdatefm = Now.AddDays(sReportLimitDays * -1)
                mdateto = mdatefm.AddDays(30)
                MsgBox("Please dont use date beyond { " & Format((mdatefm), sDTDefaultFMT) & " } ")
                datefm.Value = mdatefm
                dateto.Value = mdateto
                Exit Sub
            End If
        End If

        ' Each checked entry contributes only its first character, uppercased and unquoted. For
        ' example, "1 - Main" and "2 - North" give "1,2", which ShowLedger and the navigation
        ' buttons place directly inside IN(...).
        sbranlist = ""
        Dim itmchk
        For Each itmchk In BranchList.CheckedItems
            If Len(Trim(sbranlist)) <> 0 Then
                sbranlist += ","
            End If
            sbranlist += Strings.Left(UCase(itmchk.ToString), 1)
        Next
        ' At least one branch must be checked; when no location is checked, all locations are
        ' allowed.
        If Len(Trim(sbranlist)) <= 0 Then
            MsgBox("Invalid Branch Selection!")
            Exit Sub
        End If

        sLocaList = ""
        Dim itmlocachk
        For Each itmlocachk In LocaList.CheckedItems
            If Len(Trim(sLocaList)) <> 0 Then
                sLocaList += ","
            End If
            sLocaList += Strings.Left(UCase(itmlocachk.ToString), 1)
        Next

        misErrors = VariantType.Empty

        ' A blank item code is replaced by the lowest code that has stock transactions in ictran
        ' for the checked branches. Because MIN returns one row even when nothing matches, a
        ' DBNull result leaves the code blank and ShowLedger then does nothing.
        If Len(Trim(itemcdfm.Text)) <= 0 Then
            mQuery = "Select min(itemcode) as itemcode "
            mQuery += "from ictran" & sYearTag & " "
            mQuery += "where (iscancel is null or iscancel<=0) and stcktran>=1 "
            If Len(Trim(itemcdfm.Text)) <> 0 Then
                mQuery += "and itemcode between '" & Replace(itemcdfm.Text, "'", "''") & "' and '" & Replace(itemcdfm.Text, "'", "''") & "' "
            End If
            If Len(Trim(sbranlist)) > 0 Then
                mQuery += "and brancode in(" & sbranlist & ") "
            End If
            Dim dt As DataTable
            dt = getdata(dsnCompType, dsnCompStr, mQuery)
            If dt.Rows.Count < 1 Then
            Else
                itemcdfm.Text = IIf(IsDBNull(dt.Rows(0).Item("itemcode")) = True, "", dt.Rows(0).Item("itemcode"))
            End If
        End If

        ' Setting itemcdfm.Text already raises itemcdfm_TextChanged, which runs this same lookup;
        ' this copy still fills the description when the text was not changed.
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        Dim dt1 As DataTable
        dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt1.Rows.Count < 1 Then
        Else
            itemcdfm_desc.Text = IIf(IsDBNull(dt1.Rows(0).Item("itemdesc")) = True, "", dt1.Rows(0).Item("itemdesc"))
        End If

        ShowLedger()

    End Sub

    ''' <summary>
    ''' Builds the ledger for the item in itemcdfm, using the filter lists and mdateto set by the
    ''' last Show. There is no lower date bound, so every transaction up to the end date is included
    ''' and the running balance starts from zero at the earliest one. The start date appears only in
    ''' the printed heading.
    ''' </summary>
    Private Sub ShowLedger()
        If Len(Trim(itemcdfm.Text)) <= 0 Then
            Exit Sub
        End If
        Cursor = Cursors.AppStarting
        ' The outer select gives every row the same column names and replaces NULL quantities with
        ' zero, so the running balance loop and the grid column setup can depend on them.
        mQuery = "select dt.vochdate,dt.brancode,dt.vochtype,dt.vochno,dt.locacode,dt.locadesc,dt.RefNo,dt.Remarks,"
        mQuery += "isnull(dt.drqty,0) as DrQty,isnull(dt.crqty,0) as CrQty,isnull(dt.balqty,0) as BalQty,"
        mQuery += "isnull(dt.HoldQty,0) as HoldQty,isnull(dt.ReleaseQty,0) as ReleaseQty,(isnull(dt.HoldQty,0)-isnull(dt.ReleaseQty,0)) as BalanceHoldQty "
        mQuery += "from ("
        mQuery += "select a.brancode,a.locacode,c.locadesc,"
        mQuery += "a.vochdate,a.vochtype,a.vochno,d.refno,e.acctdesc as remarks,"
        ' The first branch of the union is inflows (drcrsign >= 0), with the absolute quantity as
        ' drqty. The zero literals with fixed decimals give crqty, balqty and ReleaseQty decimal
        ' column types, so balqty can later hold fractional balances.
        mQuery += "abs(a.qty) as drqty,0000000000000.000 as crqty,0000000000000.000 as balqty,(isnull(a.holdqty,0)) as holdqty,0000000000.0000 as ReleaseQty "
        mQuery += "from ((((wmstran" & sYearTag & " a "
        mQuery += "left join icitems" & sYearTag & " b on b.itemcode=a.itemcode) "
        mQuery += "left join icloca" & sYearTag & " c on c.brancode=a.brancode and c.locacode=a.locacode) "
        mQuery += "left join glmast" & sYearTag & " d on d.brancode=a.brancode and d.vochtype=a.vochtype and d.vochno=a.vochno) "
        mQuery += "left join glaccts" & sYearTag & " e on e.brancode=d.brancode and e.acctcode=d.corrcode) "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.drcrsign>=0 "
        mQuery += "and a.itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        mQuery += "and a.vochdate<='" & Format((mdateto), sDtQuery) & "' "
        If Len(Trim(sbranlist)) > 0 Then
            mQuery += "and a.brancode in(" & sbranlist & ") "
        End If
        If Len(Trim(sLocaList)) > 0 Then
            mQuery += "and a.locacode in(" & sLocaList & ") "
        End If
        ' A stock type filter is added only when the combo shows text and has a non-null selected
        ' value, and the numeric code is inserted unquoted; the same test is repeated for the
        ' outflow half of the union.
        If Len(Trim(stocktypedesc.Text)) > 0 Then
            If IsDBNull(stocktypedesc.SelectedValue) = True Then
            Else
                mQuery += "and a.stocktypecode=" & Val(stocktypedesc.SelectedValue) & " "
            End If
        End If
        mQuery += "union all "
        mQuery += "select a.brancode,a.locacode,c.locadesc,"
        mQuery += "a.vochdate,a.vochtype,a.vochno,d.refno,e.acctdesc as remarks,"
        ' The second branch is outflows (drcrsign < 0), with the absolute quantity as crqty. Its
        ' ReleaseQty is the sum of releaseqty on WMSREL transactions for the same item and branch
        ' whose glmast refvochno equals this row's vochno. A NULL sum becomes zero in the outer
        ' select.
        mQuery += "0,(abs(a.qty)),0,(isnull(a.holdqty,0)) as holdqty,"
        mQuery += "(select sum(isnull(z.releaseqty,0)) ReleaseQty from (wmstran" & sYearTag & " z "
        mQuery += "left join glmast" & sYearTag & " y on y.brancode=z.brancode and y.vochtype=z.vochtype and y.vochno=z.vochno) "
        mQuery += "where (z.iscancel is null or z.iscancel<=0) and z.brancode=a.brancode "
        mQuery += "and z.vochtype='WMSREL' and z.itemcode=a.itemcode and y.refvochno=a.vochno) "
        mQuery += "from ((((wmstran" & sYearTag & " a "
        mQuery += "left join icitems" & sYearTag & " b on b.itemcode=a.itemcode) "
        mQuery += "left join icloca" & sYearTag & " c on c.brancode=a.brancode and c.locacode=a.locacode) "
        mQuery += "left join glmast" & sYearTag & " d on d.brancode=a.brancode and d.vochtype=a.vochtype and d.vochno=a.vochno) "
        mQuery += "left join glaccts" & sYearTag & " e on e.brancode=d.brancode and e.acctcode=d.corrcode) "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.drcrsign<0 "
        mQuery += "and a.itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        mQuery += "and a.vochdate<='" & Format((mdateto), sDtQuery) & "' "
        If Len(Trim(sbranlist)) > 0 Then
            mQuery += "and a.brancode in(" & sbranlist & ") "
        End If
        If Len(Trim(sLocaList)) > 0 Then
            mQuery += "and a.locacode in(" & sLocaList & ") "
        End If
        If Len(Trim(stocktypedesc.Text)) > 0 Then
            If IsDBNull(stocktypedesc.SelectedValue) = True Then
            Else
                mQuery += "and a.stocktypecode=" & Val(stocktypedesc.SelectedValue) & " "
            End If
        End If
        mQuery += ") dt "
        ' The running balance below depends on this ordering: rows are processed by date, then
        ' branch, type and number, with inflows and outflows interleaved.
        mQuery += "order by dt.vochdate,dt.brancode,dt.vochtype,dt.vochno,dt.refno,dt.remarks "
        dtTable = getdata(dsnCompType, dsnCompStr, mQuery)

        Dim upstock As Double
        Dim rowdt As DataRow

        topen.Text = 0
        ttrdr.Text = 0
        ttrcr.Text = 0
        upstock = 0
        ' The balance accumulates in row order. For example, rows in 10, out 3 and in 5 give
        ' balqty 10, 7 and 12, ttrdr 15 and ttrcr 3. The closing figure is then 0 + 15 - 3 = 12,
        ' since topen is always reset to zero here.
        For Each rowdt In dtTable.Rows
            upstock += IIf(IsDBNull(rowdt("drqty")) = True, 0, Val(rowdt("drqty")))
            upstock -= IIf(IsDBNull(rowdt("crqty")) = True, 0, Val(rowdt("crqty")))
            ttrdr.Text = Val(ttrdr.Text) + IIf(IsDBNull(rowdt("drqty")) = True, 0, Val(rowdt("drqty")))
            ttrcr.Text = Val(ttrcr.Text) + IIf(IsDBNull(rowdt("crqty")) = True, 0, Val(rowdt("crqty")))
            rowdt("balqty") = upstock
        Next
        ' AcceptChanges clears the modified state that the balqty writes left on the rows, so the
        ' table holds no pending edits.
        dtTable.AcceptChanges()
        DataGridView1.DataSource = dtTable.DefaultView
        With DataGridView1
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            .ColumnHeadersVisible = True
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True
        End With
        With DataGridView1
            ' Columns are looked up by the aliases in the query, so renaming a column in the SQL
            ' means updating this list and the footer layout in ConvertToHtmlFile.
            .Columns("vochdate").Width = 75
            .Columns("brancode").Width = 35
            .Columns("brancode").HeaderText = "Branch"
            .Columns("vochtype").Width = 80
            .Columns("vochtype").HeaderText = "Type"
            .Columns("vochno").Width = 100
            .Columns("locacode").Visible = False
            .Columns("locadesc").Width = 150
            .Columns("locadesc").HeaderText = "Location"
            .Columns("refno").Width = 100
            .Columns("remarks").Width = 150
            .Columns("drqty").Width = 65
            .Columns("drqty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("crqty").Width = 65
            .Columns("crqty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("balqty").Width = 65
            .Columns("balqty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("drqty").HeaderText = "In-Qty"
            .Columns("crqty").HeaderText = "Out-Qty"
            .Columns("balqty").HeaderText = "Bal-Qty"
            .Columns("holdqty").Width = 65
            .Columns("holdqty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("holdqty").HeaderText = "Hold-Qty"
            .Columns("releaseqty").Width = 65
            .Columns("releaseqty").HeaderText = "Release-Qty"
            .Columns("balanceholdqty").Width = 65
            .Columns("balanceholdqty").HeaderText = "Balance-Hold-Qty"
        End With
        tclose.Text = Val(topen.Text) + Val(ttrdr.Text) - Val(ttrcr.Text)
        Cursor = Cursors.Default
        ' Print is enabled only after a run that returned rows; the print and export handlers also
        ' check the row count on their own.
        If DataGridView1.RowCount > 0 Then
            cmdPrnt.Enabled = True
        Else
            cmdPrnt.Enabled = False
        End If

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Steps to the next lower item code that has stock transactions in wmstran for the branches
    ''' from the last Show. MIN and MAX always return one row, so with no lower code the result is
    ''' DBNull and the code is cleared. ShowLedger then returns without changing the grid.
    ''' </summary>
    Private Sub BBack_Click(sender As System.Object, e As System.EventArgs) Handles BBack.Click
        Dim dt, dt1 As DataTable
        mQuery = "Select max(itemcode) as itemcode "
        mQuery += "from wmstran" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) and stcktran>=1 "
        mQuery += "and itemcode<'" & Replace(itemcdfm.Text, "'", "''") & "' "
        If Len(Trim(sbranlist)) > 0 Then
            mQuery += "and brancode in(" & sbranlist & ") "
        End If
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count >= 1 Then
            itemcdfm.Text = IIf(IsDBNull(dt.Rows(0).Item("itemcode")) = True, "", dt.Rows(0).Item("itemcode"))
        End If
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt1.Rows.Count >= 1 Then
            itemcdfm_desc.Text = IIf(IsDBNull(dt1.Rows(0).Item("itemdesc")) = True, "", dt1.Rows(0).Item("itemdesc"))
        End If
        ShowLedger()
    End Sub

    ''' <summary>
    ''' Steps to the next higher item code in wmstran, with the same branch filter and the same
    ''' clearing of the code when there is no higher item.
    ''' </summary>
    Private Sub BForward_Click(sender As System.Object, e As System.EventArgs) Handles BForward.Click
        Dim dt, dt1 As DataTable
        mQuery = "Select min(itemcode) as itemcode "
        mQuery += "from wmstran" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) and stcktran>=1 "
        mQuery += "and itemcode>'" & Replace(itemcdfm.Text, "'", "''") & "' "
        If Len(Trim(sbranlist)) > 0 Then
            mQuery += "and brancode in(" & sbranlist & ") "
        End If
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count >= 1 Then
            itemcdfm.Text = IIf(IsDBNull(dt.Rows(0).Item("itemcode")) = True, "", dt.Rows(0).Item("itemcode"))
        End If
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt1.Rows.Count >= 1 Then
            itemcdfm_desc.Text = IIf(IsDBNull(dt1.Rows(0).Item("itemdesc")) = True, "", dt1.Rows(0).Item("itemdesc"))
        End If
        ShowLedger()
    End Sub

    ''' <summary>
    ''' Unlike the other navigation buttons, this one takes the lowest live code from icitems with
    ''' no branch filter, so the chosen item may have no ledger rows and the grid then comes out
    ''' empty.
    ''' </summary>
    Private Sub BFirst_Click(sender As System.Object, e As System.EventArgs) Handles BFirst.Click
        Dim dt, dt1 As DataTable
        mQuery = "Select min(itemcode) as itemcode from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count >= 1 Then
            itemcdfm.Text = IIf(IsDBNull(dt.Rows(0).Item("itemcode")) = True, "", dt.Rows(0).Item("itemcode"))
        End If
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt1.Rows.Count >= 1 Then
            itemcdfm_desc.Text = IIf(IsDBNull(dt1.Rows(0).Item("itemdesc")) = True, "", dt1.Rows(0).Item("itemdesc"))
        End If
        ShowLedger()
    End Sub

    ''' <summary>
    ''' Takes the highest item code with stock transactions in wmstran for the branches from the
    ''' last Show.
    ''' </summary>
    Private Sub BLast_Click(sender As System.Object, e As System.EventArgs) Handles BLast.Click
        Dim dt, dt1 As DataTable
        mQuery = "Select max(itemcode) as itemcode "
        mQuery += "from wmstran" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) and stcktran>=1 "
        If Len(Trim(sbranlist)) > 0 Then
            mQuery += "and brancode in(" & sbranlist & ") "
        End If
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count >= 1 Then
            itemcdfm.Text = IIf(IsDBNull(dt.Rows(0).Item("itemcode")) = True, "", dt.Rows(0).Item("itemcode"))
        End If
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt1.Rows.Count >= 1 Then
            itemcdfm_desc.Text = IIf(IsDBNull(dt1.Rows(0).Item("itemdesc")) = True, "", dt1.Rows(0).Item("itemdesc"))
        End If
        ShowLedger()
    End Sub

    ''' <summary>
    ''' Refreshes the description when the code box loses focus; an unknown code leaves the previous
    ''' description in place.
    ''' </summary>
    Private Sub itemcdfm_LostFocus(sender As Object, e As System.EventArgs) Handles itemcdfm.LostFocus
        Dim dt1 As DataTable
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt1.Rows.Count < 1 Then
        Else
            itemcdfm_desc.Text = IIf(IsDBNull(dt1.Rows(0).Item("itemdesc")) = True, "", dt1.Rows(0).Item("itemdesc"))
        End If
    End Sub

    ''' <summary>
    ''' Runs a database lookup on every text change, including each typed character and each
    ''' programmatic change made by the lookup and navigation code.
    ''' </summary>
    Private Sub itemcdfm_TextChanged(sender As Object, e As System.EventArgs) Handles itemcdfm.TextChanged
        Dim dt1 As DataTable
        mQuery = "Select itemcode,itemdesc from icitems" & sYearTag & " "
        mQuery += "where (iscancel is null or iscancel<=0) "
        mQuery += "and itemcode='" & Replace(itemcdfm.Text, "'", "''") & "' "
        dt1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt1.Rows.Count < 1 Then
        Else
            itemcdfm_desc.Text = IIf(IsDBNull(dt1.Rows(0).Item("itemdesc")) = True, "", dt1.Rows(0).Item("itemdesc"))
        End If
    End Sub

    ''' <summary>
    ''' Opens the source document of the double-clicked row through ShowSourceDoc. Read errors are
    ''' suppressed, so a header double-click (RowIndex -1) or a DBNull cell leaves the defaults:
    ''' branch 0 and empty type or number.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim vVochtype As String = ""
        Dim vVochno As String
        Dim vBrancode As Decimal

        vVochno = ""
        vBrancode = 0

        On Error Resume Next
        With DataGridView1
            vBrancode = Val(.Rows(e.RowIndex).Cells("brancode").Value)
            vVochtype = .Rows(e.RowIndex).Cells("vochtype").Value
            vVochno = .Rows(e.RowIndex).Cells("vochno").Value
        End With
        On Error GoTo 0

        ShowSourceDoc(vBrancode, vVochtype, vVochno)
    End Sub

    ''' <summary>
    ''' Shows the HTML rendering of the current grid in a modal ShowHTMLRpt window; an empty grid
    ''' ends with a message and nothing is shown.
    ''' </summary>
    Private Sub cmdPrnt_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrnt.Click
        misErrors = VariantType.Empty
        If misErrors > 0 Then
            GoTo bye
        End If
        Cursor = Cursors.Default
        If DataGridView1.Rows.Count <= 0 Then
            Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            GoTo bye
        End If

        Cursor = Cursors.Default

        Dim loHTML As String = ""
        loHTML = ConvertToHtmlFile()
        Cursor = Cursors.Default

        Dim loForm As ShowHTMLRpt = New ShowHTMLRpt
        With loForm
            .WebBrowser1.DocumentText = loHTML
            .ShowDialog()
        End With
bye:
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the cursor when the form is disposed, in case ShowLedger left it as AppStarting.
    ''' </summary>
    Private Sub WMSViewLdgr_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Cursor = Cursors.Default
    End Sub

    Private Sub itemcdfm_desc_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ExportToExcelToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        ' Like Print, the export needs a previous Show that returned rows. Spreadsheet programs open
        ' the HTML report saved under an .xls name.
        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If
        ' The dialog adds the .xls extension when the user leaves it out, and File.WriteAllText
        ' replaces any existing file at that path.
        Dim dlgSave As New SaveFileDialog With {.Filter = "Excel files (*.xls)|*.xls", .DefaultExt = "xls"}
        If dlgSave.ShowDialog() = DialogResult.OK Then
            File.WriteAllText(dlgSave.FileName, ConvertToHtmlFile())
        End If
    End Sub

    Private Sub ExitToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks every branch; ClearSelected only clears the highlight, not the check states.
    ''' </summary>
    Private Sub BranAll_Click(sender As System.Object, e As System.EventArgs) Handles BranAll.Click
        BranchList.ClearSelected()
        Dim i As Integer
        For i = 0 To BranchList.Items.Count - 1
            BranchList.SetItemCheckState(i, CheckState.Checked)
        Next
    End Sub

    ''' <summary>
    ''' Checks only the entries whose first character, read as a number, equals sBranCode. For
    ''' example, "2 - North" gives 2 and is checked when sBranCode is 2; every other entry is
    ''' unchecked.
    ''' </summary>
    Private Sub BranDefault_Click(sender As System.Object, e As System.EventArgs) Handles BranDefault.Click
        BranchList.ClearSelected()
        Dim i As Integer
        For i = 0 To BranchList.Items.Count - 1
            BranchList.SelectedItem = i
            If Val(Strings.Left(UCase(BranchList.Items(i).ToString), 1)) = sBranCode Then
                BranchList.SetItemCheckState(i, CheckState.Checked)
            Else
                BranchList.SetItemCheckState(i, CheckState.Unchecked)
            End If
        Next
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub cmdXLS_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Renders the grid as an HTML page: a heading block with company, period and item, a table of
    ''' visible columns only (so the hidden locacode is left out), and a totals row. Cell values are
    ''' written as they are, with no HTML encoding.
    ''' </summary>
    Private Function ConvertToHtmlFile() As String
        Dim loStr As New StringBuilder
        Dim i As Integer
        Dim j As Integer

        loStr.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        loStr.Append("<head>")
        loStr.Append("<title>")
        loStr.Append("</title>")
        loStr.Append("<style>")
        loStr.Append("p.ex1 {")
        loStr.Append("padding-bottom: 25px;")
        loStr.Append("}")
        loStr.Append("</style>")
        loStr.Append("</head>")
        loStr.Append("<body>")
        loStr.Append("<br />")
        loStr.Append("<center><h1>" & scompnameprint & "</center></h1>")
        loStr.Append("<center><h3>WMS Stock Ledger</center></h3>")
        ' The period comes from the pickers as they are now, which may differ from the mdateto
        ' used by the last ShowLedger run.
        loStr.Append("<center><h3>For the Period : " & Format(datefm.Value, sDTDefaultFMT) & " - " & Format(dateto.Value, sDTDefaultFMT) & "</center></h3>")
        loStr.Append("<br />")
        loStr.Append("<center><h3>Item : " & itemcdfm.Text & " - " & itemcdfm_desc.Text & "</center></h3>")
        loStr.Append("<br />")

        Dim NumericCols As String = ""
        ' Matching is a substring test of the upper-cased column name against this string. DRQTY,
        ' CRQTY, BALQTY and HOLDQTY are right-aligned, while RELEASEQTY and BALANCEHOLDQTY do not
        ' occur in it and are left-aligned.
        NumericCols = "ROWID,TRANNO,DRQTY,CRQTY,BALQTY,HOLDQTY"

        loStr.Append("<p class='ex1'>")
        loStr.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        loStr.Append("style='border: solid 1px blue; font-size: x-small;'>")

        loStr.Append("<tr align='center' valign='top'>")
        For i = 0 To DataGridView1.Columns.Count - 1
            If DataGridView1.Columns(i).Visible = True Then
                loStr.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                loStr.Append(DataGridView1.Columns(i).HeaderText)
                loStr.Append("</td>")
            End If
        Next
        loStr.Append(("</tr>"))

        For i = 0 To DataGridView1.Rows.Count - 1
            loStr.Append("<tr align='left' valign='top'>")
            For j = 0 To DataGridView1.Columns.Count - 1
                If DataGridView1.Columns(j).Visible = True Then
                    If NumericCols.Contains(DataGridView1.Columns(j).Name.ToUpper) Then
                        loStr.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                        ' DBNull and blank values become a non-breaking space so empty cells keep
                        ' their borders.
                        If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Then
                            loStr.Append("&nbsp")
                        Else
                            If Len(Trim(DataGridView1.Rows(i).Cells(j).Value)) <= 0 Then
                                loStr.Append("&nbsp")
                            Else
                                loStr.Append(DataGridView1.Rows(i).Cells(j).Value)
                            End If
                        End If
                        loStr.Append("</td>")
                    Else
                        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                        If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Then
                            loStr.Append("&nbsp")
                        Else
                            If Len(Trim(DataGridView1.Rows(i).Cells(j).Value)) <= 0 Then
                                loStr.Append("&nbsp")
                            Else
                                loStr.Append(DataGridView1.Rows(i).Cells(j).Value)
                            End If
                        End If
                        loStr.Append("</td>")
                    End If
                End If
            Next
            loStr.Append("</tr>")
        Next

        ' The totals row has a fixed thirteen cells that match the thirteen visible grid columns.
        ' Cell 1 holds the label, cells 2 to 6 sit under branch through refno, topen falls under
        ' remarks, ttrdr under In-Qty, ttrcr under Out-Qty and tclose under Bal-Qty, and the last
        ' three cells sit under the hold columns. Showing or hiding a grid column shifts this
        ' alignment.
        loStr.Append("<tr align='center' valign='top'>")

        loStr.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("Total : ")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append(topen.Text)
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append(ttrdr.Text)
        loStr.Append("</td>")
        loStr.Append("<td align='center' valign='top' style='border: solid 1px black;'>")
        loStr.Append(ttrcr.Text)
        loStr.Append("</td>")
        loStr.Append("<td align='right' valign='top' style='border: solid 1px black;'>")
        loStr.Append(tclose.Text)
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")
        loStr.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        loStr.Append("</td>")

        loStr.Append("</tr>")

        loStr.Append("</table>")
        loStr.Append("</p>")

        loStr.Append("</body>")
        loStr.Append("</html>")

        ConvertToHtmlFile = loStr.ToString

    End Function

    ''' <summary>
    ''' Checks every location; this has the same effect on filtering as checking none, except that
    ''' the location codes are then listed in the query.
    ''' </summary>
    Private Sub LocaAll_Click(sender As System.Object, e As System.EventArgs) Handles LocaAll.Click
        LocaList.ClearSelected()
        Dim i As Integer
        For i = 0 To LocaList.Items.Count - 1
            LocaList.SetItemCheckState(i, CheckState.Checked)
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every location, which Show reads as no location filter.
    ''' </summary>
    Private Sub LocaNone_Click(sender As System.Object, e As System.EventArgs) Handles LocaNone.Click
        LocaList.ClearSelected()
        Dim i As Integer
        For i = 0 To LocaList.Items.Count - 1
            LocaList.SetItemCheckState(i, CheckState.Unchecked)
        Next
    End Sub

End Class
