''' <summary>
''' Drives the ledger screen's own controls, made as Sub Main makes it, on the wms_test database
''' that these tests fill from data.sql. The settings come from this assembly's App.config.
''' </summary>
<Collection("screen")>
Public Class LedgerTests
    ''' <summary>
    ''' Runs once, before the first test of the class. LoadSession supplies the connection settings,
    ''' then the whole data.sql script goes to getdata as one command text with no parameters, so
    ''' the database is filled before any screen opens.
    ''' </summary>
    Shared Sub New()
        LoadSession()
        getdata(dsnCompType, dsnCompStr, File.ReadAllText(Path.Combine(sStartupPath, "data.sql")))
    End Sub

    ''' <summary>The session as Sub Main reads it, with no saved dates, and a new screen.</summary>
    Private Shared Function NewLedger() As WMSViewLdgr
        ' The session values are module-wide and tests change them (sAccess, sYearTag, dtbranches,
        ' snoofbranches), so reading the settings again undoes what an earlier test left behind.
        LoadSession()
        ' Without these deletes, dates saved by one test's Show would reach the next screen's
        ' Load. LoadSession has already made the parameters folder, so deleting a file that is not
        ' there raises nothing.
        File.Delete(sStartupPath & "\parameters\datefm.txt")
        File.Delete(sStartupPath & "\parameters\dateto.txt")
        Return New WMSViewLdgr
    End Function

    ''' <summary>
    ''' Hands the next window that opens over the screen to answer, from a timer, once it is the
    ''' active window that keys go to.
    ''' </summary>
    Private Shared Sub OnNextWindow(answer As Action(Of Form))
        ' This is a WinForms timer, so it ticks on the UI thread, inside the modal loop of
        ' whatever window opens next. The answer can therefore be set up before the call that
        ' opens the window.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Takes the last visible entry in Application.OpenForms that is not
                               ' the ledger screen: the look-up, message, report or save window.
                               Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso Not TypeOf f Is WMSViewLdgr)
                               ' Until that form is also the active form, the tick returns and
                               ' tries again 100 ms later. This lets keys sent in the answer reach
                               ' that form.
                               If top Is Nothing OrElse Form.ActiveForm IsNot top Then Exit Sub
                               ' The timer is disposed before answer runs, so the answer runs once
                               ' even when it opens or waits on another window.
                               t.Dispose()
                               answer(top)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Closes the next message box and returns its text once it has closed.</summary>
    Private Shared Function MessageOf(act As Action) As String
        ' sText stays Nothing when no window opens while act runs.
        Dim sText As String = Nothing
        OnNextWindow(Sub(f)
                         ' The message box form's non-public msgbox_text field is read by
                         ' reflection before the form is closed.
                         sText = CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                         f.Close()
                     End Sub)
        ' act must open the message box modally. The timer answers inside that modal loop, so
        ' sText is already set when act returns.
        act()
        Return sText
    End Function

    ''' <summary>Raises a key on a control: Mono's SendKeys sends neither F2 nor Escape.</summary>
    Private Shared Sub PressKey(ctl As Control, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(key)})
    End Sub

    Private Shared Function Column(frm As WMSViewLdgr, sName As String) As String()
        ' Each cell is converted to Decimal and written with "0.###", so a stored 10.000 compares
        ' as "10". The column must hold no DBNull.
        Return frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDec(r.Cells(sName).Value).ToString("0.###")).ToArray
    End Function

    <Fact>
    Public Sub Start_ReadsSettingsLoadsBranchesAndOpensTheScreen()
        Dim sTitle As String = Nothing
        Dim nBranches As Integer
        ' The timer is started before Main because Main blocks in Application.Run until the screen
        ' closes. Closing the screen from the tick ends Run and returns control to the test.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim frm = Application.OpenForms.OfType(Of WMSViewLdgr).FirstOrDefault
                               If frm Is Nothing Then Exit Sub
                               t.Dispose()
                               sTitle = frm.Text
                               nBranches = frm.BranchList.Items.Count
                               frm.Close()
                           End Sub
        t.Start()
        Main()
        Assert.StartsWith("WMS Stock Ledger @ Demo Trading Co. (admin) Rel.", sTitle)
        ' The two rows of the branches table become two list items.
        Assert.Equal(2, nBranches)
        ' LoadSession creates the parameters folder.
        Assert.True(Directory.Exists(sStartupPath & "\parameters"))
    End Sub

    <Fact>
    Public Sub Load_RestoresDatesAndFillsTheLists()
        Dim frm = NewLedger()
        ' The dates are written in sDtQuery format before Show, because the screen reads them back
        ' in Load.
        File.WriteAllText(sStartupPath & "\parameters\datefm.txt", Format(Today.AddDays(-40), sDtQuery))
        File.WriteAllText(sStartupPath & "\parameters\dateto.txt", Format(Today.AddDays(-2), sDtQuery))
        frm.Show()
        Assert.Equal(Today.AddDays(-40), frm.datefm.Value.Date)
        Assert.Equal(Today.AddDays(-2), frm.dateto.Value.Date)
        Assert.True(frm.cmdPrnt.Visible)
        Assert.Equal({"1 - Main", "2 - North"}, frm.BranchList.Items.Cast(Of String))
        ' Only the first branch is checked after Load.
        Assert.Equal({0}, frm.BranchList.CheckedIndices.Cast(Of Integer))
        Assert.True(frm.BranchList.Visible)
        Assert.Equal({"1 - Bay A", "2 - Bay B", "3 - North Bay"}, frm.LocaList.Items.Cast(Of String))
        Assert.Equal("Good", frm.stocktypedesc.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Load_HidesPrintWithoutTheRightAndTheBranchListWithOneBranch()
        Dim frm = NewLedger()
        ' These are set after NewLedger but before Show, so Load sees a different access string
        ' and a single branch.
        sAccess = "1110111"
        ' snoofbranches is a count copied in LoadSession and does not follow the table, so it is
        ' set by hand to match.
        dtbranches.Rows.RemoveAt(1)
        snoofbranches = 1
        frm.Show()
        Assert.False(frm.cmdPrnt.Visible)
        Assert.False(frm.BranchList.Visible Or frm.BranAll.Visible Or frm.BranDefault.Visible)
        Assert.Equal({0}, frm.BranchList.CheckedIndices.Cast(Of Integer))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Show_ListsRunningBalanceHoldReleaseAndTotals()
        Dim frm = NewLedger()
        frm.Show()
        frm.itemcdfm.Text = "A100"
        frm.cmdShowReport.PerformClick()
        ' The cancelled receipt, the other stock type, the other branch and the one after the To
        ' date are left out.
        Assert.Equal({"R1", "I1", "R2"}, frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("vochno").Value)))
        Assert.Equal({"10", "6", "11"}, Column(frm, "balqty"))
        Assert.Equal({"0", "8", "0"}, Column(frm, "holdqty"))
        Assert.Equal({"0", "3", "0"}, Column(frm, "releaseqty"))
        ' The issue row holds 8 and releases 3, leaving 5 on hold.
        Assert.Equal({"0", "5", "0"}, Column(frm, "balanceholdqty"))
        Assert.Equal({"15", "4", "11"}, {frm.ttrdr.Text, frm.ttrcr.Text, frm.tclose.Text})
        ' A past year's tables carry that year's releases.
        sYearTag = "2025"
        ' sYearTag is appended to every table name, so this Show reads the other year's tables.
        ' The issue row's release becomes 2.
        frm.cmdShowReport.PerformClick()
        Assert.Equal({"0", "2", "0"}, Column(frm, "releaseqty"))
        ' Show saves the To date, which is still today.
        Assert.Equal(Today, CDate(File.ReadAllText(sStartupPath & "\parameters\dateto.txt")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Show_FiltersByBranchLocationAndStockType()
        Dim frm = NewLedger()
        frm.Show()
        frm.itemcdfm.Text = "A100"
        frm.BranAll.PerformClick()
        ' With both branches checked, the other branch's row adds a fourth line with balance 81.
        frm.cmdShowReport.PerformClick()
        Assert.Equal({"10", "6", "11", "81"}, Column(frm, "balqty"))
        ' Checking only the second location narrows the result to one row with balance 5.
        frm.LocaList.SetItemChecked(1, True)
        frm.cmdShowReport.PerformClick()
        Assert.Equal({"5"}, Column(frm, "balqty"))
        ' The location checks are cleared again, so only the second stock type narrows the result,
        ' to one row with balance 60.
        frm.LocaNone.PerformClick()
        frm.stocktypedesc.SelectedIndex = 1
        frm.cmdShowReport.PerformClick()
        Assert.Equal({"60"}, Column(frm, "balqty"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Show_TakesTheLowestCodeInIctranWhenNoCodeIsGiven()
        Dim frm = NewLedger()
        frm.Show()
        ' With the code box empty, Show fills in A100 with its description and lists its 3 rows.
        ' A000, which has no rows, is not the code picked.
        frm.cmdShowReport.PerformClick()
        Assert.Equal("A100", frm.itemcdfm.Text)
        Assert.Equal("Bolts", frm.itemcdfm_desc.Text)
        Assert.Equal(3, frm.DataGridView1.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Show_RefusesNoBranchAndDatesBeyondTheDayLimit()
        Dim frm = NewLedger()
        frm.Show()
        frm.itemcdfm.Text = "A100"
        ' Unchecking the only checked branch leaves no branch to query.
        frm.BranchList.SetItemChecked(0, False)
        Assert.Equal("Invalid Branch Selection!", MessageOf(Sub() frm.cmdShowReport.PerformClick()))
        frm.BranDefault.PerformClick()
        ' This relies on a nonzero sReportLimitDays in this assembly's App.config. A From date
        ' exactly that many days back is refused.
        frm.datefm.Value = Today.AddDays(-sReportLimitDays)
        Assert.Equal("Please dont use date beyond { " & Format(Now.AddDays(-sReportLimitDays), sDTDefaultFMT) & " } ", MessageOf(Sub() frm.cmdShowReport.PerformClick()))
        ' After the refusal, the To date sits 30 days after the From date, and the grid stays
        ' empty.
        Assert.Equal(Today.AddDays(30 - sReportLimitDays), frm.dateto.Value.Date)
        Assert.Equal(0, frm.DataGridView1.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ItemCode_ShowsTheDescriptionOfTheCodeTyped()
        Dim frm = NewLedger()
        frm.Show()
        frm.itemcdfm.Text = "B200"
        Assert.Equal("Wire", frm.itemcdfm_desc.Text)
        ' A prefix of a code is enough to show the description.
        frm.itemcdfm.Text = "B2"
        Assert.Equal("Wire", frm.itemcdfm_desc.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub LookUp_ReturnsTheChosenItemAndEscapeKeepsTheCode()
        Dim frm = NewLedger()
        frm.Show()
        frm.itemcdfm.Text = "A100"
        Dim sSelected As String = Nothing
        Dim nRows, nFound As Integer
        OnNextWindow(Sub(f)
                         Dim grd = f.Controls.OfType(Of DataGridView).First
                         ' The look-up opens with the current code, A100, selected, and lists 4
                         ' items before any filter.
                         sSelected = CStr(grd.CurrentRow.Cells("itemcode").Value)
                         nRows = grd.Rows.Count
                         ' TextChanged runs the query again with "wir". Both sides are
                         ' upper-cased, so it matches the description "Wire" and leaves one row.
                         f.Controls.OfType(Of TextBox).First.Text = "wir"
                         nFound = grd.Rows.Count
                         ' The look-up form's KeyPreview passes Enter to its KeyDown handler,
                         ' which returns the item code of the current row, B200.
                         SendKeys.Send("{ENTER}")
                     End Sub)
        ' PerformClick returns only after the answer has closed the modal look-up.
        frm.h_itemcdfm.PerformClick()
        Assert.Equal({"A100", "4", "1"}, {sSelected, nRows.ToString, nFound.ToString})
        Assert.Equal("B200", frm.itemcdfm.Text)
        Assert.Equal("Wire", frm.itemcdfm_desc.Text)
        Dim bOpened As Boolean = False
        OnNextWindow(Sub(f)
                         bOpened = True
                         ' Escape closes the look-up without a choice, so HelpShow returns the
                         ' default, and the code stays B200.
                         PressKey(f, Keys.Escape)
                     End Sub)
        ' F2 in the item code box also opens the look-up.
        PressKey(frm.itemcdfm, Keys.F2)
        Assert.True(bOpened)
        Assert.Equal("B200", frm.itemcdfm.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Browse_StepsThroughItemsWithMovementsInTheShownBranches()
        Dim frm = NewLedger()
        frm.Show()
        frm.itemcdfm.Text = "A100"
        frm.cmdShowReport.PerformClick()
        ' Forward, Back, Last and First step the item code and run Show again, as the balance of
        ' B200 shows.
        frm.BForward.PerformClick()
        Assert.Equal("B200", frm.itemcdfm.Text)
        Assert.Equal({"20"}, Column(frm, "balqty"))
        frm.BBack.PerformClick()
        Assert.Equal("A100", frm.itemcdfm.Text)
        frm.BLast.PerformClick()
        Assert.Equal("B200", frm.itemcdfm.Text)
        frm.BFirst.PerformClick()
        ' The first code is A000, whose ledger is empty.
        Assert.Equal("A000", frm.itemcdfm.Text)
        Assert.Equal("Unused", frm.itemcdfm_desc.Text)
        Assert.Equal(0, frm.DataGridView1.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BranchAndLocationButtons_CheckAllDefaultOrNone()
        Dim frm = NewLedger()
        frm.Show()
        frm.BranAll.PerformClick()
        Assert.Equal({0, 1}, frm.BranchList.CheckedIndices.Cast(Of Integer))
        frm.BranDefault.PerformClick()
        Assert.Equal({0}, frm.BranchList.CheckedIndices.Cast(Of Integer))
        frm.LocaAll.PerformClick()
        Assert.Equal({0, 1, 2}, frm.LocaList.CheckedIndices.Cast(Of Integer))
        frm.LocaNone.PerformClick()
        Assert.Empty(frm.LocaList.CheckedIndices.Cast(Of Integer))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DoubleClick_OpensTheSourceVoucherOfTheRow()
        Dim frm = NewLedger()
        frm.Show()
        frm.itemcdfm.Text = "A100"
        frm.cmdShowReport.PerformClick()
        Dim voucher As DataRow = Nothing
        Dim sTitle As String = Nothing
        OnNextWindow(Sub(f)
                         sTitle = f.Text
                         voucher = CType(f.Controls.OfType(Of DataGridView).First.DataSource, DataTable).Rows(0)
                         f.Close()
                     End Sub)
        ' The protected OnCellDoubleClick is invoked by reflection on row 1, the I1 issue row, the
        ' second in R1, I1, R2 order.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.DataGridView1, {New DataGridViewCellEventArgs(0, 1)})
        ' The title is the voucher type and number, joined as ShowSourceDoc sets it.
        Assert.Equal("ISS I1", sTitle)
        ' A qty of -4 is the outflow that the ledger counted as 4 out.
        Assert.Equal({"A100", "Bolts", "Bay A", "-4", "SO-1", "Builders"}, {voucher("itemcode"), voucher("itemdesc"), voucher("locadesc"), CDec(voucher("qty")).ToString("0.###"), voucher("refno"), voucher("acctdesc")})
        ' What the header row passes matches no voucher.
        ShowSourceDoc(0, "", "")
        ' With no matching rows, ShowSourceDoc returns before making a form, so only the ledger
        ' screen is visible.
        Assert.Single(Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Print_OpensTheReportWindowOrSaysThereIsNoData()
        Dim frm = NewLedger()
        frm.Show()
        ' Before any Show the grid is empty, so Print only shows the message.
        Assert.Equal("Data not exist for selected criteria", MessageOf(Sub() frm.cmdPrnt.PerformClick()))
        frm.itemcdfm.Text = "A100"
        frm.cmdShowReport.PerformClick()
        Dim report As Form = Nothing
        OnNextWindow(Sub(f)
                         report = f
                         f.Close()
                     End Sub)
        frm.cmdPrnt.PerformClick()
        Assert.IsType(Of ShowHTMLRpt)(report)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Export_SavesTheReportUnderTheNameGiven()
        Dim frm = NewLedger()
        frm.Show()
        Assert.Equal("Data not exist for selected criteria", MessageOf(Sub() frm.ExportToExcelToolStripMenuItem.PerformClick()))
        frm.itemcdfm.Text = "A100"
        frm.cmdShowReport.PerformClick()
        Dim sFile As String = Path.Combine(Path.GetTempPath, "ledger-test.xls")
        ' The old file is deleted so that a file from an earlier run cannot pass the checks.
        File.Delete(sFile)
        OnNextWindow(Sub(f)
                         ' The exact-type test skips ComboBox subclasses. The editable DropDown
                         ' box takes the file name before Save is pressed.
                         f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                         f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                     End Sub)
        frm.ExportToExcelToolStripMenuItem.PerformClick()
        Dim sReport As String = File.ReadAllText(sFile)
        Assert.Contains("<h3>Item : A100 - Bolts</center></h3>", sReport)
        Assert.Contains(">SO-1</td>", sReport)
        ' The lazy match stops each cell at its own closing td tag.
        Dim Cells = Function(sRow As String) Text.RegularExpressions.Regex.Matches(sRow, "<td[^>]*>(.*?)</td>").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value).ToList
        ' Split piece 0 is the text before the first row, so piece 1 is the header row and the
        ' last piece is the totals row.
        Dim sRows = sReport.Split({"<tr "}, StringSplitOptions.None)
        Dim heads = Cells(sRows(1)), totals = Cells(sRows.Last)
        Assert.Equal("Total : ", totals(0))
        Assert.Equal(heads.Count, totals.Count)
        ' Totals are found by the position of their headers, so they are checked whatever the
        ' column order. They must equal the screen's 15, 4 and 11.
        Assert.Equal({"15", "4", "11"}, {"In-Qty", "Out-Qty", "Bal-Qty"}.Select(Function(h) totals(heads.IndexOf(h))))
        frm.Close()
    End Sub

    <Fact>
    Public Sub CloseButtonAndBothExitMenus_CloseTheScreen()
        Dim closers As Func(Of WMSViewLdgr, ToolStripItem)() = {Function(f) f.cmdExt, Function(f) f.ExitToolStripMenuItem2, Function(f) f.ExitToolStripMenuItem}
        For Each closer In closers
            Dim frm = NewLedger()
            frm.Show()
            ' Close on a shown, non-modal form disposes it, so IsDisposed proves that each item
            ' closed the screen.
            closer(frm).PerformClick()
            Assert.True(frm.IsDisposed)
        Next
    End Sub

    <Fact>
    Public Sub Enter_MovesToTheNextControl()
        Dim frm = NewLedger()
        Dim sActive As String = Nothing
        ' ShowDialog runs the screen modally, so these ticks run inside its loop. The first tick
        ' focuses the code box and sends Enter; the next, 300 ms later, reads which control took
        ' focus.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               If sActive Is Nothing Then
                                   frm.itemcdfm.Focus()
                                   sActive = ""
                                   SendKeys.Send("{ENTER}")
                               Else
                                   t.Dispose()
                                   sActive = frm.ActiveControl.Name
                                   frm.Close()
                               End If
                           End Sub
        t.Start()
        frm.ShowDialog()
        Assert.Equal("datefm", sActive)
    End Sub
End Class
