Imports HostStandIn
Imports ISH.BLL.LROOE

''' <summary>The main view as the host opens it: opening and its error screens, version and department,
''' the person list filters, the space filter and the two modes (jobs 1 to 6; asking before a move is
''' in DragTests).</summary>
<TestFixture>
Public Class MainViewTests
    Inherits PlugInTest

    ''' <summary>
    ''' Drawing element that the tests read published values for; they expect values under version 1
    ''' and none under version 2.
    ''' </summary>
    Private Const Elem1 As String = "100001-001-001-188-001"

    ''' <summary>The IDENT values of the rows a grid shows, in order.</summary>
    Private Shared Function Idents(grid As DataGridView) As List(Of String)
        ' Collects only rows with a bound data row, in display order. A row without one, such as
        ' the empty new row a grid may show, is skipped because RowOf would have nothing to cast.
        Dim l As New List(Of String)
        For Each r As DataGridViewRow In grid.Rows
            If r.DataBoundItem IsNot Nothing Then l.Add(RowOf(grid, r.Index)("IDENT").ToString())
        Next
        Return l
    End Function

    ''' <summary>
    ''' Passing -1 clears the choice, which the department test uses to unbind both grids.
    ''' </summary>
    Private Sub ChooseDepartment(id As Integer)
        Ctl(Of ComboBox)("cmbAbteilung").SelectedValue = id
        ' DoEvents lets messages queued by the selection change run before the caller asserts on
        ' the reloaded grids.
        Application.DoEvents()
    End Sub

    <Test>
    Public Sub OpensOnTheDrawingWithVersionDepartmentsAndPublishedSpaces()
        ' Default start: the demo drawing and the default data source name.
        Start()
        Assert.That(Ctl(Of Panel)("panMain").Visible, [Is].True)
        Assert.That(Ctl(Of ComboBox)("cmbVersion").Text, [Is].EqualTo("Bestand (Bestand)"))
        Dim cmbAbteilung As ComboBox = Ctl(Of ComboBox)("cmbAbteilung")
        ' Each item counts here, so any drawing object with another department would change this
        ' number.
        Assert.That(cmbAbteilung.Items.Count, [Is].EqualTo(2), "only departments of the drawing's objects")
        Assert.That(cmbAbteilung.Text, [Is].EqualTo("Bitte wählen... (1)"))
        ' This label stays up until a department is picked.
        Assert.That(Ctl(Of Label)("lblNoAbt").Visible, [Is].True)
        Assert.That(Ctl(Of Button)("cmdImport").Enabled, [Is].True)
        ' Values are published for the element as soon as the view opens on version 1, before any
        ' department is chosen.
        Dim values = Host.PublishedValues(Elem1)
        Assert.That(values, [Is].Not.Null)
        ' The published value holds one person per line, joined by CRLF. The comparison ignores
        ' their order.
        Assert.That(values("PARKManNutzerMB").Value.ToString().Split({vbCrLf}, StringSplitOptions.None), [Is].EquivalentTo({"Maier, Anna", "Huber, Karl"}))
        ChooseDepartment(1)
        Assert.That(Idents(Ctl(Of DataGridView)("dgParkplatz")), Does.Contain("Berger, Eva"))
    End Sub

    <Test>
    Public Sub OpensWithLimitedRights()
        ' Level 150 lies between the limits named in the asserts below (import up to 100,
        ' departments up to 200), so the import button is off and the department button is on.
        LROOESecurityProvider.GroupLevel = 150
        ' Planning has neither flag set, so the version box stays fixed on version 1. Version 1
        ' keeps its first flag only, which leaves its grids read-only.
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Planung") = New LROOESecurityPolicy(False, False, 150)
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Bestand") = New LROOESecurityPolicy(True, False, 150)
        Start()
        Dim cmbVersion As ComboBox = Ctl(Of ComboBox)("cmbVersion")
        Assert.That(cmbVersion.SelectedValue, [Is].EqualTo(1))
        Assert.That(cmbVersion.Enabled, [Is].False, "no planning read: version fixed on Bestand")
        Assert.That(Ctl(Of Button)("cmdImport").Enabled, [Is].False, "import only up to level 100")
        Assert.That(Ctl(Of Button)("cmd_AbtAdd").Enabled, [Is].True, "departments up to level 200")
        ChooseDepartment(1)
        ' Read-only because the version 1 policy has its second flag off.
        Assert.That(Ctl(Of DataGridView)("dgParkplatz").ReadOnly, [Is].True)
        Assert.That(Ctl(Of Button)("cmdPTypeAdd").Enabled, [Is].False)
        Dim users As List(Of String) = Idents(Ctl(Of DataGridView)("dgParkUser"))
        ' The count row still leads, but the extra-user entry row is missing without write rights.
        Assert.That(users(0), [Is].EqualTo("Anz. Nutzer: 4"))
        Assert.That(users, Has.No.Member("Zusätzlicher Nutzer..."))
    End Sub

    <Test>
    Public Sub ShowsErrorScreensForADrawingWithoutParkingObjectsAndAnUnknownDataSource()
        ' A drawing with no parking objects gives the key-data screen, not the main panel.
        Start(HostProgram.DrawingOf("100001-001-001-001-001"))
        Assert.That(Ctl(Of Label)("lblNoKeyData").Visible, [Is].True)
        ' Single fails unless exactly one header sits in the top panel.
        Dim header As Control = Ctl(Of Panel)("panTop").Controls.OfType(Of ISH.PlugInLib.ucHeader).Single()
        Assert.That(header.Controls.Find("cmdReport", True)(0).Enabled, [Is].False, "no reports without parking objects")
        Assert.That(Ctl(Of Panel)("panMain").Visible, [Is].False)
        ' Closes every form and the host, so the second Start runs in a fresh host within the same
        ' test.
        CloseHost()
        ' An unknown data source name shows its own screen. The key-data label stays hidden, so
        ' this check comes before the object check.
        Start(dataSourceName:="Anderes")
        Assert.That(Ctl(Of Label)("lblNoDataSource").Visible, [Is].True)
        Assert.That(Ctl(Of Label)("lblNoKeyData").Visible, [Is].False)
        Assert.That(Ctl(Of Panel)("panMain").Visible, [Is].False)
    End Sub

    <Test>
    Public Sub ChangingTheVersionReloadsSpacesAppliesRightsAndPublishes()
        ' Gives version 2 one person in department 1, so the version switch shows a different
        ' list.
        Query("INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, PNR, DVERNR, FNAM, VNAM, IDENT, DSTNRK, DSTNRZK, PFREI) " &
              "VALUES (2, 1, 1, '100001', '1004', '01', 'Gruber', 'Franz', 'Gruber, Franz', 'A1', 'A1', false)")
        ' Planning may be read but not written, so version 2 opens with a read-only grid.
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Planung") = New LROOESecurityPolicy(True, False, 100)
        Start()
        ChooseDepartment(1)
        Dim grid As DataGridView = Ctl(Of DataGridView)("dgParkplatz")
        Dim cmbVersion As ComboBox = Ctl(Of ComboBox)("cmbVersion")
        cmbVersion.SelectedValue = 2
        Application.DoEvents()
        ' The chosen department survives the version change.
        Assert.That(Ctl(Of ComboBox)("cmbAbteilung").SelectedValue, [Is].EqualTo(1))
        Assert.That(Idents(grid), [Is].EqualTo({"Gruber, Franz"}))
        Assert.That(grid.ReadOnly, [Is].True, "no planning write")
        ' Switching to a version with no drawing link clears what was published for the element.
        Assert.That(Host.PublishedValues(Elem1), [Is].Null, "version 2 has no link")
        cmbVersion.SelectedValue = 1
        Application.DoEvents()
        ' Switching back reloads version 1's rows and drops the version 2 person.
        Assert.That(Idents(grid), Does.Contain("Berger, Eva").And.Not.Contain("Gruber, Franz"))
        Assert.That(grid.ReadOnly, [Is].False)
        Assert.That(Host.PublishedValues(Elem1), [Is].Not.Null)
    End Sub

    <Test>
    Public Sub ChoosingADepartmentFillsPersonsSpacesAndFilters()
        ' The filter columns hold B1 with its quotes, written doubled inside the SQL literals. The
        ' new person is in department 3 under sub-department Foto.
        Query("INSERT INTO T_FM_ABTEILUNG (ID, NAME, NAME_KURZ, NAME_LANG, RKV_ID, FILTER_DSTNRK, FILTER_DSTNRZK) VALUES (3, 'PR', 'PR', 'Presse', '100001-001-001', '''B1''', '''B1''');" &
              "INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, UABTEILUNG, PNR, DVERNR, IDENT, DSTNRK, DSTNRZK, PFREI) VALUES (1, 5, 3, '100001', 'Foto', '1005', '01', 'Wagner, Maria', 'B1', 'B1', false)")
        Start()
        ChooseDepartment(1)
        Dim users As DataGridView = Ctl(Of DataGridView)("dgParkUser")
        Dim spaces As DataGridView = Ctl(Of DataGridView)("dgParkplatz")
        ' Count row first, then the entry row, then persons sorted by name.
        Assert.That(Idents(users), [Is].EqualTo({"Anz. Nutzer: 4", "Zusätzlicher Nutzer...", "Berger, Eva", "Huber, Karl", "Maier, Anna", "Schmid, Lisa"}))
        ' The two entry rows bold; each person's row its own colour: green with a space, peach on space 0.
        Assert.That(users.Rows(1).InheritedStyle.Font.Bold, [Is].True)
        Assert.That(users.Rows(IndexOf(users, "IDENT", "Maier, Anna")).InheritedStyle.BackColor, [Is].EqualTo(Color.LightGreen))
        Assert.That(users.Rows(IndexOf(users, "IDENT", "Schmid, Lisa")).InheritedStyle.BackColor, [Is].EqualTo(Color.PeachPuff))
        ' The person sub-department box holds three items for department 1.
        Assert.That(Ctl(Of ComboBox)("cmbUAbtParkUser").Items.Count, [Is].EqualTo(3))
        Assert.That(Ctl(Of ToolStripComboBox)("tscUAbtFilter").Items.Cast(Of String), [Is].EqualTo({"", "Buchhaltung", "Personal"}))
        Assert.That(Ctl(Of Label)("lblNoAbt").Visible, [Is].False)
        ChooseDepartment(3)
        ' The lists are rebuilt for department 3: the count drops to 1 and the filter offers only
        ' its sub-department.
        Assert.That(Idents(users), [Is].EqualTo({"Anz. Nutzer: 1", "Zusätzlicher Nutzer...", "Wagner, Maria"}))
        Assert.That(Idents(spaces), [Is].EqualTo({"Wagner, Maria"}))
        Assert.That(Ctl(Of ToolStripComboBox)("tscUAbtFilter").Items.Cast(Of String), [Is].EqualTo({"", "Foto"}))
        ChooseDepartment(-1)
        Assert.That(Ctl(Of Label)("lblNoAbt").Visible, [Is].True)
        ' With no department chosen both grids are unbound, not just emptied.
        Assert.That(users.DataSource, [Is].Null)
        Assert.That(spaces.DataSource, [Is].Null)
    End Sub

    <Test>
    Public Sub ChoosingADepartmentWhoseSpacesCannotBeReadShowsTheError()
        ' The column is renamed after Start, so opening still works and only loading a department
        ' fails.
        Start()
        Query("ALTER TABLE T_FM_PARKPLATZ_STAMM RENAME COLUMN BEZ TO BEZ_ALT")
        Try
            ' The error box is modal, so its answer must be queued before the choice. The timer
            ' closes the box while the choice waits on it.
            AnswerBoxes(DialogResult.OK)
            ChooseDepartment(1)
        Finally
            ' Finally puts the column back whatever the choice does, so later queries see the
            ' schema unchanged.
            Query("ALTER TABLE T_FM_PARKPLATZ_STAMM RENAME COLUMN BEZ_ALT TO BEZ")
        End Try
        Assert.That(Boxes.Single(), Does.Contain("Fehler beim Laden der Abteilung"))
    End Sub

    <Test>
    Public Sub PersonListFiltersBySubDepartmentAndAssignment()
        ' The apostrophe, doubled in the SQL, puts a quote into a filter value.
        Query("UPDATE T_FM_PARKPLATZ SET UABTEILUNG = 'Buch''s' WHERE PNR = '1002'")
        Start()
        ChooseDepartment(1)
        Dim users As DataGridView = Ctl(Of DataGridView)("dgParkUser")
        Dim cmbUAbt As ComboBox = Ctl(Of ComboBox)("cmbUAbtParkUser")
        ' FindStringExact matches the quoted name as written.
        cmbUAbt.SelectedIndex = cmbUAbt.FindStringExact("Buch's")
        Application.DoEvents()
        ' Only Huber carries that sub-department, so the count is 1.
        Assert.That(Idents(users), [Is].EqualTo({"Anz. Nutzer: 1", "Zusätzlicher Nutzer...", "Huber, Karl"}))
        ' Index 0 removes the sub-department filter again.
        cmbUAbt.SelectedIndex = 0
        ' Unchecking adds persons without a space, raising the count from 4 to 6.
        Ctl(Of CheckBox)("chkOnlyZugew").Checked = False
        Application.DoEvents()
        Assert.That(Idents(users), Does.Contain("Gruber, Franz").And.Contain("Extern, Fritz").And.Not.Contain("Wagner, Maria"))
        Assert.That(Idents(users)(0), [Is].EqualTo("Anz. Nutzer: 6"))
    End Sub

    <Test>
    Public Sub SpaceListFiltersBySubDepartment()
        ' Sets an apostrophe in Schmid's sub-department, so the space filter is also tried with a
        ' quote.
        Query("UPDATE T_FM_PARKPLATZ SET UABTEILUNG = 'Lager''s' WHERE PNR = '1007'")
        Start()
        ChooseDepartment(1)
        ' The filter is used in user mode, where each person has a row.
        Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
        Dim spaces As DataGridView = Ctl(Of DataGridView)("dgParkplatz")
        Dim filter As ToolStripComboBox = Ctl(Of ToolStripComboBox)("tscUAbtFilter")
        filter.SelectedItem = "Personal"
        ' Picking an item alone does not filter; the filter only applies after the enable button.
        Assert.That(Idents(spaces), Has.Member("Huber, Karl"), "filter not switched on")
        Dim enable As ToolStripButton = Ctl(Of ToolStripButton)("tsbEnableFilter")
        enable.PerformClick()
        ' Free rows stay visible under an active filter; the order is not checked.
        Assert.That(Idents(spaces), [Is].EquivalentTo({"*** FREI ***", "Berger, Eva", "Maier, Anna"}))
        filter.SelectedItem = "Lager's"
        Assert.That(Idents(spaces), [Is].EquivalentTo({"*** FREI ***", "Schmid, Lisa"}))
        ' A second click turns the filter off and brings all rows back.
        enable.PerformClick()
        Assert.That(Idents(spaces), Has.Member("Huber, Karl"))
    End Sub

    <Test>
    Public Sub SwitchesModesWithOptionalFields()
        ' Berger holds a permanent space with a Dienststelle outside the department's filter.
        Query("UPDATE T_FMS_PERSON SET PERSTYPE = 10 WHERE PNR = '1003'; UPDATE T_FM_PARKPLATZ SET DSTNRK = 'B9' WHERE PNR = '1003'")
        Start()
        ChooseDepartment(1)
        Dim grid As DataGridView = Ctl(Of DataGridView)("dgParkplatz")
        ' attach mode (the start): one row a space, the sharing user in DSH0, no pool
        Assert.That(Idents(grid), [Is].EqualTo({"Maier, Anna", "*** FREI ***", "Berger, Eva"}))
        ' The sharing user of space 1 appears in the extra DSH0 column of its row.
        Assert.That(grid.Columns.Contains("DSH0") AndAlso grid.Rows(0).Cells("DSH0").Value.ToString() = "Huber, Karl", [Is].True)
        Ctl(Of ToolStripMenuItem)("mnuShowOptionalFields").PerformClick()
        Assert.That(grid.Columns("colPP_RKVID").Visible, [Is].True)
        Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
        ' User mode has one row per person, adding the sharing user and the person on space 0.
        Assert.That(Idents(grid), [Is].EquivalentTo({"Maier, Anna", "Huber, Karl", "*** FREI ***", "Berger, Eva", "Schmid, Lisa"}))
        Assert.That(grid.Columns.Contains("DSH0"), [Is].False)
        ' Optional columns are hidden in user mode even though the menu turned them on.
        Assert.That(grid.Columns("colPP_RKVID").Visible OrElse grid.Columns("colPP_Pnum").Visible, [Is].False)
        ' The cell shows Berger's changed B9, then " / A1".
        Assert.That(grid.Rows(IndexOf(grid, "IDENT", "Berger, Eva")).Cells("colPP_DSTNRK").Value, [Is].EqualTo("B9 / A1"))
        ' User mode unticks the assigned-only box, so persons without a space such as Gruber are
        ' listed.
        Assert.That(Ctl(Of CheckBox)("chkOnlyZugew").Checked, [Is].False)
        Assert.That(Idents(Ctl(Of DataGridView)("dgParkUser")), Has.Member("Gruber, Franz"))
        Ctl(Of ToolStripButton)("tsbParkAttach").PerformClick()
        ' Back in attach mode, the DSH0 column returns and the optional fields are visible again.
        Assert.That(grid.Columns.Contains("DSH0") AndAlso grid.Columns("colPP_RKVID").Visible, [Is].True)
    End Sub

End Class
