Imports ISH.BLL.LROOE
Imports ISH.BLL.Persons
Imports GarlaRen

''' <summary>The parking survey window (jobs 21 to 23), opened from the header's "Parkplatzerhebung" button.</summary>
<TestFixture>
Public Class SurveyTests
    Inherits PlugInTest

    ''' <summary>
    ''' The survey control found by OpenSurveys; every helper that reads controls by name (B,
    ''' SelectProperty, ClickSurveys, SurveyMenu) reads from it, so each test calls OpenSurveys
    ''' before using them.
    ''' </summary>
    Private Bogen As ucParkBogen

    ''' <summary>Starts the plug-in and opens the survey window as the header's reserve button does.</summary>
    Private Sub OpenSurveys()
        Start()
        ' Start runs first so the header exists; clicking its reserve button creates the survey
        ' window, and Pump lets it show before the open forms are searched.
        Ctl(Of ISH.PlugInLib.ucHeader)("m_Header").CMDReserve.PerformClick()
        Pump()
        ' Single throws if no open form, or more than one, holds a ucParkBogen, so a missing or
        ' doubled window fails here and not in a later step.
        Bogen = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) f.Controls.OfType(Of ucParkBogen)()).Single()
    End Sub

    ''' <summary>
    ''' Reads a non-public member of the survey control by name through Field, so the tests reach
    ''' its grids, boxes and menu items.
    ''' </summary>
    Private Function B(Of T)(name As String) As T
        Return Field(Of T)(Bogen, name)
    End Function

    Private Function Ids(grid As DataGridView, column As String) As String
        ' Joins one column of every bound row in display order, so filtering changes the result; a
        ' DBNull value gives an empty string, which is why three unset check boxes read ",,".
        Return String.Join(",", grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, DataRowView).Row(column).ToString()))
    End Function

    ''' <summary>Selects a property row; the survey list follows.</summary>
    Private Sub SelectProperty(liegId As String)
        Dim lig As DataGridView = B(Of DataGridView)("dgLIG")
        ' Setting both CurrentCell and Selected, then DoEvents, lets the grid's selection handlers
        ' run before the caller reads the survey grid dgOBJ.
        Dim i As Integer = IndexOf(lig, "LIEGID", liegId)
        lig.CurrentCell = lig.Rows(i).Cells("colLigID")
        lig.Rows(i).Selected = True
        Application.DoEvents()
    End Sub

    ''' <summary>A mouse click on the survey grid: on a cell of the row (row &lt; 0: below the rows).</summary>
    Private Sub ClickSurveys(button As MouseButtons, row As Integer, Optional column As String = "colObjID")
        Dim grid As DataGridView = B(Of DataGridView)("dgOBJ")
        Dim p As Point
        If row >= 0 Then
            ' Centre of the cell in grid coordinates; for row < 0 the point is 3 pixels above the
            ' grid's bottom edge instead, e.g. y = 197 for a 200-pixel grid, which lies below the
            ' last row while the rows do not fill the grid.
            Dim r As Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, row, False)
            p = New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
        Else
            p = New Point(grid.Width \ 2, grid.Height - 3)
        End If
        ' Raise calls the protected OnMouseClick directly, so the grid's MouseClick handlers get
        ' this button and point without a real mouse; DoEvents then processes what they started,
        ' such as showing a context menu.
        Raise(grid, "OnMouseClick", New MouseEventArgs(button, 1, p.X, p.Y, 0))
        Application.DoEvents()
    End Sub

    ''' <summary>Right click on the survey grid, then the context menu item.</summary>
    Private Sub SurveyMenu(row As Integer, item As String)
        ClickSurveys(MouseButtons.Right, row)
        B(Of ToolStripMenuItem)(item).PerformClick()
        ' The item is clicked while the menu from the right click is up; closing it afterwards
        ' keeps it from staying open into the next step.
        B(Of ContextMenuStrip)("cmsDGObj").Close()
        Pump()
    End Sub

    ''' <summary>When the dialog is shown, the action runs in its own message loop (so it can open boxes and dialogs).</summary>
    Private Sub WhenShownLater(Of TForm As Form)(action As Action(Of TForm))
        ' BeginInvoke posts the action to the dialog's queue, so it runs after the shown handling
        ' returns, inside the dialog's modal loop; from there it can click buttons that open
        ' further message boxes or dialogs.
        WhenShown(Of TForm)(Sub(f) f.BeginInvoke(New MethodInvoker(
            Sub()
                Try
                    action(f)
                Catch ex As Exception
                    ' Only the first exception is kept, so a follow-on failure does not hide it;
                    ' closing the dialog ends its modal loop, so the test goes on to its asserts
                    ' instead of hanging.
                    If DialogError Is Nothing Then DialogError = ex
                    f.Close()
                End Try
            End Sub)))
    End Sub

    ''' <summary>The first exception thrown in a dialog's action (an assertion or the dialog's own code).</summary>
    Private DialogError As Exception

    <SetUp>
    Public Sub ClearDialogError()
        ' NUnit reuses one fixture instance for all its tests, so the error is reset before each
        ' one.
        DialogError = Nothing
    End Sub

    <TearDown>
    Public Sub NoDialogError()
        ' An exception inside a dialog's loop cannot fail the test where it happens, so it is
        ' reported here; ToString keeps the stack trace in the message.
        If DialogError IsNot Nothing Then Assert.Fail(DialogError.ToString())
    End Sub

    Private Shared Function Dlg(Of T)(f As Form, name As String) As T
        ' Same lookup as B, but on a given dialog instead of the survey control, so it does not
        ' need the instance.
        Return Field(Of T)(f, name)
    End Function

    Private Shared Sub Click(f As Form, name As String)
        Dlg(Of Button)(f, name).PerformClick()
    End Sub

    <Test>
    Public Sub PropertyListFilterWithNegationAndSelectAll()
        OpenSurveys()
        Dim lig As DataGridView = B(Of DataGridView)("dgLIG")
        ' Three properties in the unfiltered list; row 1, property 100001, has 2 assigned surveys,
        ' the two that the merge test later ticks.
        Assert.That(Ids(lig, "LIEGID"), [Is].EqualTo("000000,100001,100002"))
        Assert.That(RowOf(lig, 1)("zugewBoegen"), [Is].EqualTo(2))

        ' Ticking chkFilter applies the filter at once, without cmdRefreshFilter, and drops
        ' 000000.
        B(Of CheckBox)("chkFilter").Checked = True
        Assert.That(Ids(lig, "LIEGID"), [Is].EqualTo("100001,100002"))
        ' The wildcard pattern matches 100001 but not 100002; chkFilLiegID then negates the
        ' pattern, so only 100002 is left.
        B(Of ComboBox)("cmbLiegID").Text = "1000*1"
        B(Of Button)("cmdRefreshFilter").PerformClick()
        Assert.That(Ids(lig, "LIEGID"), [Is].EqualTo("100001"))
        Assert.That(B(Of Label)("lblFilterCount").Text, Does.StartWith("1 "))
        B(Of CheckBox)("chkFilLiegID").Checked = True
        B(Of Button)("cmdRefreshFilter").PerformClick()
        Assert.That(Ids(lig, "LIEGID"), [Is].EqualTo("100002"))

        B(Of CheckBox)("chkFilter").Checked = False
        Assert.That(Ids(lig, "LIEGID"), [Is].EqualTo("000000,100001,100002"))
        ' The column's menu, opened by a right click on a property's box (which stays as it is).
        Dim menu As ContextMenuStrip = B(Of ContextMenuStrip)("cmnuDGLieg")
        ' A right click on a check-box cell opens cmnuDGLieg without toggling the box, so
        ' RepLiegObj is still unset in every row.
        ClickCell(lig.Rows(1).Cells("colRepLiegObj"), MouseButtons.Right)
        Assert.That(menu.Visible, [Is].True)
        Assert.That(Ids(lig, "RepLiegObj"), [Is].EqualTo(",,"))
        ' Select all sets the box in every row, not only the clicked one.
        B(Of ToolStripMenuItem)("mnuSelectAll").PerformClick()
        menu.Close()
        Assert.That(Ids(lig, "RepLiegObj"), [Is].EqualTo("True,True,True"))
        ClickCell(lig.Rows(2).Cells("colRepLiegObj"), MouseButtons.Right)
        Assert.That(menu.Visible, [Is].True)
        ' Deselect all sets every row to False; the rows do not go back to unset.
        B(Of ToolStripMenuItem)("mnuDeselectAll").PerformClick()
        Assert.That(Ids(lig, "RepLiegObj"), [Is].EqualTo("False,False,False"))
    End Sub

    <Test>
    Public Sub PropertyListDropsPropertiesWithoutReadRight()
        LROOESecurityProvider.GroupLevel = 200
        ' Set before OpenSurveys so they are in effect when the list is loaded; only property
        ' 100002 gets the override, and it is missing from both the unfiltered and the filtered
        ' list.
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement|100002") = New LROOESecurityPolicy(False, False, 200)
        OpenSurveys()
        Assert.That(Ids(B(Of DataGridView)("dgLIG"), "LIEGID"), [Is].EqualTo("000000,100001"))
        B(Of CheckBox)("chkFilter").Checked = True
        Assert.That(Ids(B(Of DataGridView)("dgLIG"), "LIEGID"), [Is].EqualTo("100001"))
    End Sub

    <Test>
    Public Sub NewSurveyWithFeeLineAndRemark()
        OpenSurveys()
        SelectProperty("100001")
        ' The script is registered before the menu click that opens BogenEdit, since the test
        ' thread stays inside the modal dialog until it closes.
        WhenShownLater(Of BogenEdit)(
            Sub(f)
                ' One OK for the box from the first save, which refuses "abc" as object id.
                AnswerBoxes(DialogResult.OK)
                Dlg(Of TextBox)(f, "tbObjID").Text = "abc"
                Click(f, "cmdSave")
                Dlg(Of TextBox)(f, "tbObjID").Text = "002"
                ' A valid fee line: quality 2, count 3, cost 12.5, description Dach; cmdAdd adds
                ' it to the dialog's lines before the save.
                Dlg(Of ComboBox)(f, "cbQualitaeten").SelectedValue = 2
                Dlg(Of TextBox)(f, "tbAnzahl").Text = "3"
                Dlg(Of TextBox)(f, "tbKosten").Text = "12.5"
                Dlg(Of TextBox)(f, "tbBeschreibung").Text = "Dach"
                Click(f, "cmdAdd")
                Dlg(Of TextBox)(f, "tbAnmerkung").Text = "Neu"
                ' Two more OKs for the boxes after the next saves, three boxes in all; the query
                ' below finds exactly one new survey with one line, so the repeated save inserts
                ' neither again.
                AnswerBoxes(DialogResult.OK, DialogResult.OK)
                Click(f, "cmdSave")
                Click(f, "cmdSave")
                Click(f, "cmdClose")
            End Sub)
        ' Row -1 clicks below the rows, so adding needs no survey under the mouse; Pump(500) keeps
        ' messages flowing while the dialog script runs.
        SurveyMenu(-1, "cmsBogenAdd")
        Pump(500)

        Assert.That(Boxes(0), Does.EndWith("Objekt-ID muß eine Zahl sein!"))
        Assert.That(Boxes.Count, [Is].EqualTo(3))
        ' e.ID > 2 skips the two surveys in the test data, so only this test's survey, ID 3,
        ' matches.
        Dim s As DataTable = Query("SELECT e.ID, e.LIEGID, e.OBJEKT_ID, e.ANMERKUNG, v.QID, v.ANZAHL, v.KOSTEN, v.BESCHREIBUNG FROM T_FM_PARKPLATZERHEBUNG e " &
                                   "JOIN T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN v ON v.ERHEBUNGSID = e.ID WHERE e.ID > 2")
        Assert.That(s.Rows.Count, [Is].EqualTo(1))
        ' KOSTEN reads back as a Decimal, hence 12.5D.
        Assert.That(s.Rows(0).ItemArray, [Is].EqualTo(New Object() {3, "100001", "002", "Neu", 2, 3, 12.5D, "Dach"}))
        Assert.That(Ids(B(Of DataGridView)("dgOBJ"), "ID"), Does.Contain("3"))
    End Sub

    <Test>
    Public Sub NewSurveyFailedSaveIsShownAndTheRetrySavesEachLineOnce()
        OpenSurveys()
        SelectProperty("100001")
        WhenShownLater(Of BogenEdit)(
            Sub(f)
                Dlg(Of TextBox)(f, "tbObjID").Text = "002"
                ' Two lines: 5 fits, 99999999999 is too big for the database, so the first save
                ' fails with an error box.
                For Each kosten As String In {"5", "99999999999"}
                    Dlg(Of TextBox)(f, "tbAnzahl").Text = "1"
                    Dlg(Of TextBox)(f, "tbKosten").Text = kosten
                    Click(f, "cmdAdd")
                Next
                AnswerBoxes(DialogResult.OK, DialogResult.OK)
                Click(f, "cmdSave")
                ' The cost too big for the database is corrected in the grid, then saved again.
                Dim dg As DataGridView = Dlg(Of DataGridView)(f, "dgQualitaeten")
                dg.CurrentCell = dg.Rows(1).Cells("colKosten")
                dg.BeginEdit(True)
                dg.EditingControl.Text = "9"
                ' Moving the current cell to row 0 commits the edit that sets the second line's
                ' cost to 9.
                dg.CurrentCell = dg.Rows(0).Cells("colKosten")
                Click(f, "cmdSave")
                Click(f, "cmdClose")
            End Sub)
        SurveyMenu(-1, "cmsBogenAdd")
        Pump(500)

        Assert.That(Boxes(0), Does.Contain("Fehler beim Speichern"))
        Assert.That(Boxes(1), Does.Contain("erfolgreich"))
        Dim lines As DataTable = Query("SELECT e.ID, v.KOSTEN FROM T_FM_PARKPLATZERHEBUNG e " &
                                       "LEFT JOIN T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN v ON v.ERHEBUNGSID = e.ID WHERE e.ID > 2 ORDER BY v.ID")
        ' The LEFT JOIN would also list survey 3 without lines, and ORDER BY v.ID gives insertion
        ' order; exactly "3/5.00" and "3/9.00" means the retry stored the line already written in
        ' the failed save no second time.
        Assert.That(lines.Rows.Cast(Of DataRow).Select(Function(l) String.Join("/", l.ItemArray)), [Is].EqualTo({"3/5.00", "3/9.00"}))
    End Sub

    <Test>
    Public Sub NewSurveyKeepsItsFeeLineWhenAnotherUserAddsASurveyMeanwhile()
        ' Another user's survey is inserted right after this one: each insert waits for a lock
        ' that the other user holds until its own insert is done.
        Dim other As New ISH.XMLStructure.ISHDataSource(ISH.XMLStructure.ISHDataSource.ConnectionStringFromSetting())
        other.OpenConnection()
        ' The other session takes advisory lock 20091 first; the trigger makes every insert into
        ' the survey table wait for that lock inside its transaction.
        other.RunQuery("SELECT pg_try_advisory_lock(20091)")
        Query("CREATE FUNCTION wait20091() RETURNS trigger LANGUAGE plpgsql AS 'BEGIN PERFORM pg_advisory_xact_lock(20091); RETURN NULL; END'; " &
              "CREATE TRIGGER wait20091 AFTER INSERT ON T_FM_PARKPLATZERHEBUNG FOR EACH ROW EXECUTE FUNCTION wait20091()")
        Dim otherUser As New Threading.Thread(
            Sub()
                For i As Integer = 1 To 500
                    ' Polls every 20 ms, at most 500 times, for a waiting request on the lock,
                    ' meaning this test's insert is blocked in the trigger; the other session then
                    ' inserts a survey for 100002, and its own trigger gets the lock at once
                    ' because the session already holds it.
                    If CInt(other.RunQuery("SELECT count(*) FROM pg_locks WHERE locktype = 'advisory' AND objid = 20091 AND NOT granted").Rows(0)(0)) > 0 Then
                        other.RunQuery("INSERT INTO T_FM_PARKPLATZERHEBUNG (LIEGID) VALUES ('100002')")
                        Exit For
                    End If
                    Threading.Thread.Sleep(20)
                Next
                ' Releasing the lock lets the blocked insert finish, so the other user's survey is
                ' written between this survey's insert and its fee line; it runs even if no waiter
                ' was seen.
                other.RunQuery("SELECT pg_advisory_unlock(20091)")
            End Sub) With {.IsBackground = True}
        otherUser.Start()
        Try
            OpenSurveys()
            SelectProperty("100001")
            WhenShownLater(Of BogenEdit)(
                Sub(f)
                    Dlg(Of TextBox)(f, "tbObjID").Text = "002"
                    Dlg(Of TextBox)(f, "tbAnzahl").Text = "3"
                    Dlg(Of TextBox)(f, "tbKosten").Text = "4"
                    Click(f, "cmdAdd")
                    AnswerBoxes(DialogResult.OK)
                    Click(f, "cmdSave")
                    Click(f, "cmdClose")
                End Sub)
            SurveyMenu(-1, "cmsBogenAdd")
            Pump(500)
        Finally
            ' Join waits for the lock to be released before the connection is closed and the
            ' trigger and function dropped, leaving the table as the other tests expect.
            otherUser.Join()
            other.CloseConnection()
            Query("DROP TRIGGER wait20091 ON T_FM_PARKPLATZERHEBUNG; DROP FUNCTION wait20091()")
        End Try

        Dim s As DataTable = Query("SELECT e.LIEGID, e.OBJEKT_ID FROM T_FM_PARKPLATZERHEBUNG e JOIN T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN v ON v.ERHEBUNGSID = e.ID WHERE e.ID > 2")
        ' The one joined row belongs to 100001, so the fee line went to this dialog's survey and
        ' not to the other user's.
        Assert.That(s.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString() & "-" & r(1).ToString()), [Is].EqualTo({"100001-002"}))
    End Sub

    <Test>
    Public Sub EditSurveyFeeLinesAndPerson()
        ' A second line for survey 1, so the dialog shows two rows and row 1 can be deleted.
        Query("INSERT INTO T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN (ERHEBUNGSID, QID, ANZAHL, KOSTEN, BESCHREIBUNG) VALUES (1, 5, 1, 5, 'Weg')")
        OpenSurveys()
        SelectProperty("100001")
        Dim row As Integer = IndexOf(B(Of DataGridView)("dgOBJ"), "ID", 1)
        Dim picked As String = ""
        WhenShownLater(Of BogenEdit)(
            Sub(f)
                Dim dg As DataGridView = Dlg(Of DataGridView)(f, "dgQualitaeten")
                ' Yes answers the delete question; the save's box is the second of the two boxes
                ' counted below.
                AnswerBoxes(DialogResult.Yes)
                Dim r As Rectangle = dg.GetCellDisplayRectangle(dg.Columns("colDel").Index, 1, False)
                Raise(dg, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0))
                Dlg(Of ComboBox)(f, "cbQualitaeten").SelectedValue = 4
                Dlg(Of TextBox)(f, "tbAnzahl").Text = "2"
                Dlg(Of TextBox)(f, "tbKosten").Text = "80"
                Click(f, "cmdAdd")
                ' Changes the count of row 0, the line kept, to 12; moving to row 1 commits the
                ' edit.
                dg.CurrentCell = dg.Rows(0).Cells("colAnzahl")
                dg.BeginEdit(True)
                dg.EditingControl.Text = "12"
                dg.CurrentCell = dg.Rows(1).Cells("colAnzahl")
                ' Registered before cmdIpa opens the person search, so this nested script runs in
                ' that dialog's own loop.
                WhenShownLater(Of PersonSearchForm)(
                    Sub(p)
                        p.txtName.Text = "Berger"
                        p.cmdSearch.PerformClick()
                        p.cmdOK.PerformClick()
                    End Sub)
                Click(f, "cmdIpa")
                ' After a pick, tbPnr holds the found person's number and tbVname is read-only;
                ' cmdloesen makes it editable again and leaves PNR empty in the saved row while
                ' the names stay.
                picked = Dlg(Of TextBox)(f, "tbPnr").Text & " " & Dlg(Of TextBox)(f, "tbVname").ReadOnly
                Click(f, "cmdloesen")
                picked &= " " & Dlg(Of TextBox)(f, "tbVname").ReadOnly
                AnswerBoxes(DialogResult.OK)
                Click(f, "cmdSave")
                Click(f, "cmdClose")
            End Sub)
        ClickSurveys(MouseButtons.Left, row, "colEdit")
        Pump(500)

        Assert.That(Boxes.Count, [Is].EqualTo(2))
        Assert.That(picked, [Is].EqualTo("1003 True False"))
        Dim lines As DataTable = Query("SELECT QID, ANZAHL, KOSTEN FROM T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN WHERE ERHEBUNGSID = 1 ORDER BY ID")
        ' Line quality 1 now has count 12 and keeps its cost 25.50, the deleted line is gone, and
        ' the added one is 4/2/80.00.
        Assert.That(lines.Rows.Cast(Of DataRow).Select(Function(l) String.Join("/", l.ItemArray)), [Is].EqualTo({"1/12/25.50", "4/2/80.00"}))
        Dim s As DataRow = Query("SELECT VNAM, FNAM, PNR, DST_ID FROM T_FM_PARKPLATZERHEBUNG WHERE ID = 1").Rows(0)
        Assert.That(s.ItemArray, [Is].EqualTo(New Object() {"Eva", "Berger", "", 1}))
    End Sub

    <Test>
    Public Sub MergeRefusedWithOneThenMergedAndEnded()
        OpenSurveys()
        SelectProperty("100001")
        Dim obj As DataGridView = B(Of DataGridView)("dgOBJ")
        obj.Rows(0).Cells("colCkBoegen").Value = True
        AnswerBoxes(DialogResult.OK)
        ' Merging one ticked survey is refused with a box and leaves the table at 2 surveys.
        SurveyMenu(0, "cmsBoegenMerge")
        Assert.That(Boxes.Single(), Does.Contain("mehrere Bögen"))
        Assert.That(Query("SELECT count(*) FROM T_FM_PARKPLATZERHEBUNG").Rows(0)(0), [Is].EqualTo(2))

        obj.Rows(1).Cells("colCkBoegen").Value = True
        AnswerBoxes(DialogResult.OK)
        SurveyMenu(0, "cmsBoegenMerge")
        Assert.That(Boxes(1), Does.Contain("erfolgreich"))
        ' After merging both, the active list shows only the new survey 3 with 2 fee lines copied
        ' in, and both originals have an END_DATE.
        Assert.That(Ids(obj, "ID"), [Is].EqualTo("3"))
        Assert.That(Query("SELECT count(*) FROM T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN WHERE ERHEBUNGSID = 3").Rows(0)(0), [Is].EqualTo(2))
        Assert.That(Query("SELECT count(*) FROM T_FM_PARKPLATZERHEBUNG WHERE END_DATE IS NOT NULL").Rows(0)(0), [Is].EqualTo(2))

        ' Ending survey 3 empties the active list; unticking chkAktiv shows all three surveys as
        ' Inaktiv.
        SurveyMenu(0, "cmsBogenEnddate")
        Assert.That(obj.Rows.Count, [Is].EqualTo(0))
        B(Of CheckBox)("chkAktiv").Checked = False
        Assert.That(Ids(obj, "status"), [Is].EqualTo("Inaktiv,Inaktiv,Inaktiv"))
    End Sub

    <Test>
    Public Sub MergeFailingPartwayIsShownAndTheListReloaded()
        ' Copying the fee lines fails after the new survey is inserted.
        Query("ALTER TABLE T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN RENAME COLUMN CHDAT TO CHDAT_OLD")
        Try
            OpenSurveys()
            SelectProperty("100001")
            Dim obj As DataGridView = B(Of DataGridView)("dgOBJ")
            obj.Rows(0).Cells("colCkBoegen").Value = True
            obj.Rows(1).Cells("colCkBoegen").Value = True
            AnswerBoxes(DialogResult.OK)
            SurveyMenu(0, "cmsBoegenMerge")
            Assert.That(Boxes.Single(), Does.Contain("Fehler beim Zusammenführen"))
            ' The reloaded list still shows survey 3, written before the failing step.
            Assert.That(Ids(obj, "ID"), Does.Contain("3"))
        Finally
            Query("ALTER TABLE T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN RENAME COLUMN CHDAT_OLD TO CHDAT")
        End Try
    End Sub

    <Test>
    Public Sub ReportsForTickedPropertiesOrSurveys()
        OpenSurveys()
        AnswerBoxes(DialogResult.OK)
        B(Of Button)("cmdReports").PerformClick()
        Pump()
        ' Without a ticked property or survey no report form opens, only this box.
        Assert.That(Boxes.Single(), Does.Contain("Bitte wählen sie zuerst"))

        Dim lig As DataGridView = B(Of DataGridView)("dgLIG")
        Dim box As DataGridViewCell = lig.Rows(IndexOf(lig, "LIEGID", "100001")).Cells("colRepLiegObj")
        ClickCell(box)
        B(Of Button)("cmdReports").PerformClick()
        Pump()
        Dim rep As FReports = Application.OpenForms.OfType(Of FReports)().Single()
        ' The parameter text is pasted after IN, so it is a complete SQL list; it holds both
        ' surveys of 100001.
        Assert.That(Query("SELECT count(*) FROM T_FM_PARKPLATZERHEBUNG WHERE ID IN " & rep.SQLParameters("@ids")).Rows(0)(0), [Is].EqualTo(2))
        rep.Close()

        ' Clicking the box again unticks the property, so only the ticked survey decides the ids.
        ClickCell(box)
        SelectProperty("100001")
        B(Of DataGridView)("dgOBJ").Rows(1).Cells("colCkBoegen").Value = True
        B(Of Button)("cmdReports").PerformClick()
        Pump()
        rep = Application.OpenForms.OfType(Of FReports)().Single()
        ' With one ticked survey the list is just its ID in quotes.
        Assert.That(rep.SQLParameters("@ids"), [Is].EqualTo("'" & RowOf(B(Of DataGridView)("dgOBJ"), 1)("ID").ToString() & "'"))
    End Sub

End Class
