Imports ISH.BLL.Forms
Imports ISH.BLL.LROOE
Imports ISH.BLL.Persons

''' <summary>The main view's ways into the host's dialogs and its import (jobs 17 to 20): find person,
''' external users, import of surveys, reports, help.</summary>
<TestFixture>
Public Class HostDialogTests
    Inherits PlugInTest

    Private Function HeaderButton(name As String) As Button
        ' Searches the header's children recursively and takes the first match. A missing button
        ' throws on index 0.
        Return CType(Ctl(Of Control)("m_Header").Controls.Find(name, True)(0), Button)
    End Function

    Private Shared Function Rows(dt As DataTable) As String
        ' Fields are joined by "/" and rows by ";". A DBNull field turns into an empty string, so
        ' "O'Neil//O'Neil" means the field between is null or empty.
        Return String.Join(";", From r As DataRow In dt.Rows Select String.Join("/", r.ItemArray))
    End Function

    ''' <summary>A mouse button pressed on a row of the person list (department VW chosen first).</summary>
    Private Sub PressOnPersonRow(row As Integer, button As MouseButtons)
        Ctl(Of ComboBox)("cmbAbteilung").SelectedValue = 1
        Application.DoEvents()
        Dim grid As DataGridView = Ctl(Of DataGridView)("dgParkUser")
        ' MouseEventArgs for OnMouseDown take grid-client coordinates, so the centre of the cell
        ' in column 0 is used as it stands.
        Dim rect As Rectangle = grid.GetCellDisplayRectangle(0, row, False)
        Raise(grid, "OnMouseDown", New MouseEventArgs(button, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0))
    End Sub

    ''' <summary>When the person selector is shown: its title and the persons listed, then OK.</summary>
    Private Sub WhenSelectorShown(result As List(Of String))
        ' On the next PersonSearchForm, records "title: ident,ident,…" and confirms with OK, so
        ' the modal call in the plug-in returns.
        WhenShown(Of PersonSearchForm)(Sub(p)
                                           result.Add(p.Text & ": " & String.Join(",", From r As DataGridViewRow In p.dgPersons.Rows Select CStr(r.Cells("IDENT").Value)))
                                           p.cmdOK.PerformClick()
                                       End Sub)
    End Sub

    <Test>
    Public Sub FindPersonAndExternalUsers()
        Start()
        Ctl(Of ComboBox)("cmbAbteilung").SelectedValue = 1
        Application.DoEvents()
        Dim find As Button = Ctl(Of Button)("cmdFindPerson")
        find.PerformClick()
        Application.DoEvents()
        ' Single requires exactly one find dialog to be open. The find button stays disabled while
        ' it is open and is enabled again after Cancel.
        Dim f As FIPAFindPers = Application.OpenForms.OfType(Of FIPAFindPers).Single()
        Assert.That(find.Enabled, [Is].False)
        f.txtName.Text = "maier"
        f.cmdSearch.PerformClick()
        ' The lower-case search "maier" finds "Maier, Anna", so name matching ignores case here.
        Assert.That(f.dgPersons.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("IDENT").Value)), [Is].EqualTo({"Maier, Anna"}))
        f.cmdCancel.PerformClick()
        Application.DoEvents()
        Assert.That(find.Enabled, [Is].True)

        Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
        ' Registered before the press on row 1 in user mode. The handler fills surname and first
        ' name, and OK adds "Neu, Nina" to the person list.
        WhenShown(Of ExternalPersonForm)(Sub(p)
                                             p.txtFNAM.Text = "Neu"
                                             p.txtVNAM.Text = "Nina"
                                             p.cmdOK.PerformClick()
                                         End Sub)
        PressOnPersonRow(1, MouseButtons.Left)
        Assert.That(IndexOf(Ctl(Of DataGridView)("dgParkUser"), "IDENT", "Neu, Nina"), [Is].GreaterThan(1))
    End Sub

    <Test>
    Public Sub ExternalUsers_RightClickEditsTheDepartmentsExternals()
        Start()
        AnswerBoxes(DialogResult.OK)
        PressOnPersonRow(1, MouseButtons.Right)
        ' With no external users for the department, the right click only shows this box. The
        ' recorded text has nothing before the colon, unlike "GarlaRen: import durch".
        Assert.That(Boxes, [Is].EqualTo({": Keine externen Nutzer angelegt!"}))
        ' Adds an external user to department 1 (ABT_ID 1), so the second right click lists that
        ' person in the selector.
        Query("INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, PNR, DVERNR, FNAM, VNAM, IDENT, PFREI) VALUES (1, 2, 1, '100001', '9001', '00', 'Extern', 'Fritz', 'Extern, Fritz', false)")
        Dim shown As New List(Of String)
        WhenSelectorShown(shown)
        PressOnPersonRow(1, MouseButtons.Right)
        Assert.That(shown, [Is].EqualTo({"Externe Nutzer: Extern, Fritz"}))
    End Sub

    ''' <summary>
    ''' Only surveys with ID above 2 are compared, the ones the import adds in these tests. KOSTEN
    ''' is cast to text so amounts read "30.00" under any culture.
    ''' </summary>
    Private Const Fees As String = "SELECT e.ID, e.LIEGID, e.OBJEKT_ID, e.BW_ID, e.DST_ID, e.ANMERKUNG, e.VNAM, e.FNAM, e.PNR, e.DVERNR, v.QID, v.ANZAHL, v.KOSTEN::text, v.BESCHREIBUNG " &
        "FROM T_FM_PARKPLATZERHEBUNG e JOIN T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN v ON v.ERHEBUNGSID = e.ID WHERE e.ID > 2 ORDER BY e.ID, v.QID"

    <Test>
    Public Sub Import_RowsBecomeSurveysWithFeeLinesOfFilledSlots()
        Start()
        AnswerBoxes(DialogResult.OK)
        Ctl(Of Button)("cmdImport").PerformClick()
        Assert.That(Boxes, [Is].EqualTo({"GarlaRen: import durch"}))
        ' One survey, ID 3, with two fee lines, QID 1 and QID 3. The gap at QID 2 shows that only
        ' filled slots become lines.
        Assert.That(Rows(Query(Fees)), [Is].EqualTo("3/100001/001/1/0/Import/Eva/Berger/1003/01/1/4/30.00/Hof;3/100001/001/1/0/Import/Eva/Berger/1003/01/3/1/55.50/Garage"))
    End Sub

    <Test>
    Public Sub Import_FeeLinesStayWithTheirSurveyWhileAnotherUserAddsOne()
        ' The import's insert takes a second here; meanwhile another user adds a survey.
        Query("CREATE FUNCTION slow_insert() RETURNS trigger LANGUAGE plpgsql AS 'BEGIN PERFORM pg_sleep(1); RETURN NEW; END';" &
              "CREATE TRIGGER slow_insert BEFORE INSERT ON T_FM_PARKPLATZERHEBUNG FOR EACH ROW WHEN (NEW.ANMERKUNG = 'Import') EXECUTE FUNCTION slow_insert()")
        Dim other As New Threading.Thread(Sub()
                                              ' The other thread uses its own data source, so its
                                              ' insert runs on a connection of its own while the
                                              ' import waits.
                                              Dim ds As New ISH.XMLStructure.ISHDataSource(ISH.XMLStructure.ISHDataSource.ConnectionStringFromSetting())
                                              Dim until As Date = Now.AddSeconds(10)
                                              ' Polls until the survey sequence has handed out 3,
                                              ' the import's ID, for at most ten seconds. The
                                              ' other user's insert then takes ID 4.
                                              Do While CInt(ds.RunQuery("SELECT last_value FROM T_FM_PARKPLATZERHEBUNG_ID_SEQ").Rows(0)(0)) < 3 AndAlso Now < until
                                                  Threading.Thread.Sleep(10)
                                              Loop
                                              ds.RunQuery("INSERT INTO T_FM_PARKPLATZERHEBUNG (LIEGID, ANMERKUNG) VALUES ('100002', 'anderer Nutzer')")
                                          End Sub)
        Try
            Start()
            other.Start()
            AnswerBoxes(DialogResult.OK)
            Ctl(Of Button)("cmdImport").PerformClick()
            other.Join()
        Finally
            Query("DROP FUNCTION slow_insert() CASCADE")
        End Try
        ' The other survey got ID 4, yet the fee lines below still belong to survey 3 and none to
        ' 4.
        Assert.That(Query("SELECT ID FROM T_FM_PARKPLATZERHEBUNG WHERE ANMERKUNG = 'anderer Nutzer'").Rows(0)(0), [Is].EqualTo(4))
        Assert.That(Rows(Query(Fees)), [Is].EqualTo("3/100001/001/1/0/Import/Eva/Berger/1003/01/1/4/30.00/Hof;3/100001/001/1/0/Import/Eva/Berger/1003/01/3/1/55.50/Garage"))
    End Sub

    <Test>
    Public Sub Import_QuotesDescriptionOnlySlotsAndDecimalComma()
        ' One staging row: quotes in names, an empty PNR, slot 5 with only a description and slot
        ' 6 with only an amount of 12.5.
        Query("TRUNCATE Z_PARKPLATZ; INSERT INTO Z_PARKPLATZ (liegid, objekt_id, bw_id, Anmerkung, per_fname, per_pnr, kosten_beschr5, kosten6) " &
              "VALUES ('100002', '001', 2, 'O''Neil', 'O''Neil', '', 'nur Text', 12.5)")
        Start()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' de-AT formats decimals with a comma. The original culture is restored in Finally so
        ' other tests keep theirs.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-AT")
        Try
            AnswerBoxes(DialogResult.OK)
            Ctl(Of Button)("cmdImport").PerformClick()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' Slot 5 becomes QID 5 with amount 0.00 and text "nur Text". Slot 6 becomes QID 6 with
        ' 12.50 and no text. The quotes come through as a single "'".
        Assert.That(Rows(Query(Fees)), [Is].EqualTo("3/100002/001/2/0/O'Neil//O'Neil///5/0/0.00/nur Text;3/100002/001/2/0/O'Neil//O'Neil///6/0/12.50/"))
    End Sub

    <Test>
    Public Sub Reports_OpenArrangeMinimizeRestoreCloseWithThePlugIn()
        Start()
        ' Two elements of the same building are selected. Each header click opens its own report
        ' window.
        Host.SelectElements("100001-001-001-188-001", "100001-001-001-120-001")
        HeaderButton("cmdReport").PerformClick()
        HeaderButton("cmdReport").PerformClick()
        Application.DoEvents()
        Dim reps As List(Of FReports) = Application.OpenForms.OfType(Of FReports).ToList()
        Assert.That(reps.Count, [Is].EqualTo(2))
        Dim r As FReports = reps(0)
        ' Ids holds the common "100001-001-001" prefix. RkvIdList quotes each element and lists
        ' the 120 element before the 188 one.
        Assert.That({r.ReportKey, String.Join(",", r.Ids), r.RkvIdList, r.SQLParameters("@pversid"), r.UserName},
                    [Is].EqualTo({"PM", "100001-001-001", "'100001-001-001-120-001','100001-001-001-188-001'", "1", "demo"}))
        CType(r.Controls.Find("cmdArrange", True)(0), Button).PerformClick()
        ' Arrange puts the windows side by side at half the working area. For a width of 1920,
        ' that is "0/960" and "960/960".
        Dim width As Integer = CInt(Screen.FromHandle(r.Handle).WorkingArea.Width / 2)
        Assert.That(reps.Select(Function(x) x.Bounds.X & "/" & x.Width), [Is].EquivalentTo({"0/" & width, width & "/" & width}))
        ' Without a window manager (Xvfb) a minimized window stays Normal: only the way back is checked.
        CType(r.Controls.Find("cmdMinimize", True)(0), Button).PerformClick()
        CType(r.Controls.Find("cmdRestore", True)(0), Button).PerformClick()
        Assert.That(reps.Select(Function(x) x.WindowState), [Is].All.EqualTo(FormWindowState.Normal))
        r.Close()
        ' Closing one window leaves one entry in the plug-in's report-window map.
        Assert.That(Ctl(Of IDictionary)("m_ReportWindows").Count, [Is].EqualTo(1))
        ' Closing the host's container form also closes the remaining report window.
        Host.ContainerForm.Close()
        Application.DoEvents()
        Assert.That(Application.OpenForms.OfType(Of FReports), [Is].Empty, "closed with the plug-in")
    End Sub

    <Test>
    Public Sub Help_HeaderAndEachDialogsHelpButton()
        Start()
        AnswerBoxes(DialogResult.OK)
        HeaderButton("cmdHelp").PerformClick()
        ' BeginInvoke posts the help press, so it runs once the modal dialog is pumping its own
        ' messages rather than inside the Shown handling.
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f) f.BeginInvoke(New Action(AddressOf Field(Of Button)(f, "cmdHelp").PerformClick)))
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f) Field(Of Button)(f, "cmdClose").PerformClick())
        Ctl(Of Button)("cmdPTypeAdd").PerformClick()
        HeaderButton("cmdReserve").PerformClick()
        Application.DoEvents()
        Dim survey As GarlaRen.ucParkBogen = Application.OpenForms.Cast(Of Form).SelectMany(Function(x) x.Controls.OfType(Of GarlaRen.ucParkBogen)).Single()
        AnswerBoxes(DialogResult.OK)
        Field(Of Button)(survey, "cmdHelp").PerformClick()
        Dim lig As DataGridView = Field(Of DataGridView)(survey, "dgLIG")
        ' CurrentCell has to be a visible cell, so the first visible one in row 0 is chosen before
        ' the survey is edited.
        lig.CurrentCell = lig.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        WhenShown(Of GarlaRen.BogenEdit)(Sub(f) f.BeginInvoke(New Action(AddressOf Field(Of Button)(f, "cmdHelp").PerformClick)))
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.BogenEdit)(Sub(f) f.Close())
        Field(Of ToolStripMenuItem)(survey, "cmsBogenAdd").PerformClick()
        ' The topics are checked in the order the help boxes appeared: header, type dialog,
        ' survey, survey editor.
        Assert.That(Boxes.Select(Function(b) b.Substring(b.LastIndexOf("#"c))), [Is].EqualTo({"#ParkUeberschrift", "#ParkTypEdit", "#ParkParkerheb", "#ParkBogenEdit"}))
        Assert.That(Boxes, [Has].All.StartsWith("Hilfe: Hilfethema:"))
    End Sub

End Class

