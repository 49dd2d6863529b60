Imports ISH.BLL
Imports ISH.BLL.LROOE
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.XMLStructure.XMLDocument

''' <summary>The main view's dialogs (jobs 13 to 16): parking types, departments, version management,
''' update from personnel data.</summary>
<TestFixture>
Public Class DialogTests
    Inherits PlugInTest

    ''' <summary>Clicks a button of a shown dialog once the answering step has returned (what it opens is
    ''' answered by the next steps).</summary>
    Private Shared Sub ClickLater(owner As Control, button As String)
        ' The button is looked up while the step runs. BeginInvoke only queues the click on the
        ' owner's message loop, so the step returns first and the dialog's own loop then performs
        ' the click.
        Dim b As Button = Field(Of Button)(owner, button)
        owner.BeginInvoke(New Action(AddressOf b.PerformClick))
    End Sub

    ''' <summary>A click on a cell's content of a type grid row, posted as ClickLater.</summary>
    Private Shared Sub ClickCellLater(f As Control, grid As DataGridView, column As String, bez As String)
        ' The column index comes from the column name and the row index from the row whose BEZ
        ' equals bez, so the click lands on the right type whatever order the grid shows.
        Dim args As New DataGridViewCellEventArgs(grid.Columns(column).Index, IndexOf(grid, "BEZ", bez))
        f.BeginInvoke(New Action(Sub() Raise(grid, "OnCellContentClick", args)))
    End Sub

    Private Shared Function Count(sql As String) As Integer
        ' Reads the first column of the first row, so the statement must return a row, as count(*)
        ' always does; CInt also accepts the bigint that PostgreSQL returns for a count.
        Return CInt(Query(sql).Rows(0)(0))
    End Function

    Private Shared Function Rows(sql As String) As String
        ' Fields are joined with "/" and rows with ";", and a NULL field prints as empty text: a
        ' row (1, '5555', 'Alt', 'Alt, Otto', NULL) becomes "1/5555/Alt/Alt, Otto/".
        Return String.Join(";", From r As DataRow In Query(sql).Rows Select String.Join("/", r.ItemArray))
    End Function

    ''' <summary>The message boxes shown, in order, each with its part of the text.</summary>
    Private Sub AssertBoxes(ParamArray parts As String())
        ' The count is checked first, with all shown texts as the failure message, so a missing or
        ' extra box reports what actually appeared. Each box is then matched by position, so order
        ' counts, but only by substring.
        Assert.That(Boxes.Count, [Is].EqualTo(parts.Length), String.Join(" | ", Boxes))
        For i As Integer = 0 To parts.Length - 1
            Assert.That(Boxes(i), Does.Contain(parts(i)))
        Next
    End Sub

    <Test>
    Public Sub ParkingTypes_AddRenameDelete()
        Start()
        Dim listed As String = "", renamed As Integer = -1
        ' All steps and box answers are queued before the dialog is opened by the click at the
        ' end. That click returns only once a step has closed the dialog, and the asserts then
        ' read what the steps captured.
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               Dim g As DataGridView = Field(Of DataGridView)(f, "dgTyp")
                                               listed = String.Join(",", From r As DataGridViewRow In g.Rows Select CStr(r.Cells("colTyp").Value))
                                               ' A name made only of a space. The first box
                                               ' AssertBoxes expects mentions Parkplatztyp, and the
                                               ' final table count of 2 shows that no row was added
                                               ' for it.
                                               Field(Of ComboBox)(f, "cmbPTyp").Text = " "
                                               ClickLater(f, "cmdAdd")
                                           End Sub)
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               Field(Of ComboBox)(f, "cmbPTyp").Text = "Motorrad"
                                               ClickLater(f, "cmdAdd")
                                           End Sub)
        AnswerBoxes(DialogResult.OK)
        ' PKW is expected to stay, refused with the box about a type still assigned to a parking
        ' space, so only the Motorrad row added above is later renamed and deleted.
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f) ClickCellLater(f, Field(Of DataGridView)(f, "dgTyp"), "colDelete", "PKW"))
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               Dim g As DataGridView = Field(Of DataGridView)(f, "dgTyp")
                                               Dim i As Integer = IndexOf(g, "BEZ", "Motorrad")
                                               g.CurrentCell = g.Rows(i).Cells("colTyp")
                                               g.BeginEdit(True)
                                               g.EditingControl.Text = "Krad"
                                               ' Moving the current cell to another row commits the
                                               ' typed value. Row 1 is chosen when the edited row
                                               ' is 0, so the move always leaves the edited row.
                                               g.CurrentCell = g.Rows(If(i = 0, 1, 0)).Cells("colTyp")
                                               ClickLater(f, "cmdSave")
                                           End Sub)
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               ' Counted in the next showing, after the save box,
                                               ' so it proves the rename reached the table before
                                               ' the Krad row is deleted below.
                                               renamed = Count("SELECT count(*) FROM T_FM_PARKPLATZTYP WHERE BEZ = 'Krad'")
                                               ClickCellLater(f, Field(Of DataGridView)(f, "dgTyp"), "colDelete", "Krad")
                                           End Sub)
        AnswerBoxes(DialogResult.Yes)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f) ClickLater(f, "cmdClose"))

        Ctl(Of Button)("cmdPTypeAdd").PerformClick()

        Assert.That(listed, [Is].EqualTo("Garage,PKW"))
        AssertBoxes("Parkplatztyp", "erfolgreich angelegt", "noch einem Parkplatz zugeordnet", "erfolgreich gespeichert", "wirklich löschen")
        Assert.That(renamed, [Is].EqualTo(1))
        ' Garage and PKW at the start, plus Motorrad, then Motorrad renamed to Krad and deleted,
        ' leaves 2.
        Assert.That(Count("SELECT count(*) FROM T_FM_PARKPLATZTYP"), [Is].EqualTo(2))
        ' The main view's parking type column is reloaded after the dialog closes, so it holds the
        ' same two types as the table.
        Assert.That(CType(Ctl(Of DataGridViewComboBoxColumn)("colPP_Parktyp").DataSource, DataTable).Rows.Count, [Is].EqualTo(2))
    End Sub

    ''' <summary>Types a new name into a type's cell and leaves the row, as a user does.</summary>
    Private Shared Sub Rename(g As DataGridView, bez As String, newBez As String)
        Dim i As Integer = IndexOf(g, "BEZ", bez)
        g.CurrentCell = g.Rows(i).Cells("colTyp")
        g.BeginEdit(True)
        g.EditingControl.Text = newBez
        ' Leaving the row commits the edit; the target is row 1 only when the edited row is row 0.
        g.CurrentCell = g.Rows(If(i = 0, 1, 0)).Cells("colTyp")
    End Sub

    ''' <summary>Closes the parking type dialog after some seconds: a box or step that the test waits for and that
    ''' never comes fails the test instead of stopping it.</summary>
    Private Shared Function Watchdog() As Timer
        ' 10000 ms is 10 seconds. This is a Windows Forms timer, whose Tick runs on the UI thread
        ' while the modal dialog's loop pumps, so it can close the dialog and let the blocked
        ' click return.
        Dim t As New Timer() With {.Interval = 10000, .Enabled = True}
        ' ToList copies the open dialogs first, because closing a form changes
        ' Application.OpenForms while it is being enumerated.
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of GarlaRen.ParkAddTyp)().ToList().ForEach(Sub(x) x.Close())
        Return t
    End Function

    <Test>
    Public Sub ParkingTypes_PendingRenameKeptOnDeleteAndOnAFailedSave()
        ' Seeds a third type and a check constraint that rejects the name Krad, so the second save
        ' below fails in the database. The Finally block drops the constraint whether or not the
        ' test passes.
        Query("INSERT INTO T_FM_PARKPLATZTYP (BEZ, RKV_ID) VALUES ('Motorrad', '100001');" &
              "ALTER TABLE T_FM_PARKPLATZTYP ADD CONSTRAINT NoKrad CHECK (BEZ <> 'Krad')")
        Try
            Start()
            Dim kept As String = ""
            WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                                   ' Leaves a rename of Garage to Carport pending, then
                                                   ' deletes Motorrad. The answers are Yes to the
                                                   ' delete, Yes to saving the pending change and OK to
                                                   ' its success box, so Carport reaches the table.
                                                   Rename(Field(Of DataGridView)(f, "dgTyp"), "Garage", "Carport")
                                                   ClickCellLater(f, Field(Of DataGridView)(f, "dgTyp"), "colDelete", "Motorrad")
                                               End Sub)
            AnswerBoxes(DialogResult.Yes, DialogResult.Yes, DialogResult.OK)
            WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                                   ' Renames Carport to Krad and closes. Yes saves, the
                                                   ' constraint makes that save fail, and OK answers
                                                   ' the error box.
                                                   Rename(Field(Of DataGridView)(f, "dgTyp"), "Carport", "Krad")
                                                   ClickLater(f, "cmdClose")
                                               End Sub)
            AnswerBoxes(DialogResult.Yes, DialogResult.OK)
            WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                                   ' Read when the dialog shows next: the grid still
                                                   ' offers the refused Krad, while the table keeps
                                                   ' Carport, as the final Rows check expects.
                                                   kept = String.Join(",", From r As DataGridViewRow In Field(Of DataGridView)(f, "dgTyp").Rows Select CStr(r.Cells("colTyp").Value))
                                                   f.Close()
                                               End Sub)
            ' Using disposes the timer once the click returns, so it cannot close a dialog opened
            ' later.
            Using Watchdog()
                Ctl(Of Button)("cmdPTypeAdd").PerformClick()
            End Using
            AssertBoxes("wirklich löschen", "speichern?", "erfolgreich gespeichert", "speichern?", "Fehler beim Speichern")
            Assert.That(kept, [Is].EqualTo("Krad,PKW"))
            Assert.That(Rows("SELECT BEZ FROM T_FM_PARKPLATZTYP ORDER BY BEZ"), [Is].EqualTo("Carport;PKW"))
        Finally
            Query("ALTER TABLE T_FM_PARKPLATZTYP DROP CONSTRAINT NoKrad")
        End Try
    End Sub

    Private Shared Sub SetText(owner As Control, ParamArray nameValues As String())
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            Field(Of TextBox)(owner, nameValues(i)).Text = nameValues(i + 1)
        Next
    End Sub

    Private Shared Sub Press(owner As Object, ParamArray buttons As String())
        For Each b As String In buttons
            Field(Of Button)(owner, b).PerformClick()
        Next
    End Sub

    Private Shared Sub SelectRow(grid As DataGridView, column As String, value As String)
        grid.CurrentCell = grid.Rows(IndexOf(grid, column, value)).Cells(0)
        Application.DoEvents()
    End Sub

    <Test>
    Public Sub ParkingTypes_DuplicateAndEmptyRenameRefused()
        Start()
        Dim afterEmpty As String = ""
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               ' Lower-case pkw is tried against the stored PKW.
                                               ' The expected box "bereits vorhanden" means the
                                               ' names are compared without regard to case.
                                               Field(Of ComboBox)(f, "cmbPTyp").Text = "pkw"
                                               ClickLater(f, "cmdAdd")
                                           End Sub)
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               Dim g As DataGridView = Field(Of DataGridView)(f, "dgTyp")
                                               g.CurrentCell = g.Rows(IndexOf(g, "BEZ", "PKW")).Cells("colTyp")
                                               g.BeginEdit(True)
                                               ' Empties the PKW name. The move to the Garage row
                                               ' is posted so that it runs after this step, when
                                               ' the dialog handles the empty value.
                                               g.EditingControl.Text = ""
                                               f.BeginInvoke(New Action(Sub() g.CurrentCell = g.Rows(IndexOf(g, "BEZ", "Garage")).Cells("colTyp")))
                                               ' No box (the empty name taken): the dialog is closed so that the test fails instead of waiting.
                                               f.BeginInvoke(New Action(Sub() If Not Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().Name = "MessageBoxForm") Then f.Close()))
                                           End Sub)
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               Dim g As DataGridView = Field(Of DataGridView)(f, "dgTyp")
                                               ' CancelEdit drops the empty text. The expected
                                               ' "1/False" means the current cell is still in row
                                               ' 1, so leaving the row with an empty name was
                                               ' refused, and Save is disabled.
                                               g.CancelEdit()
                                               afterEmpty = g.CurrentCell.RowIndex & "/" & Field(Of Button)(f, "cmdSave").Enabled
                                               f.Close()
                                           End Sub)
        Ctl(Of Button)("cmdPTypeAdd").PerformClick()
        AssertBoxes("bereits vorhanden", "Typ darf nicht leer sein")
        Assert.That(afterEmpty, [Is].EqualTo("1/False"))
        ' Both original names are still stored, so neither the duplicate nor the empty name was
        ' written.
        Assert.That(Count("SELECT count(*) FROM T_FM_PARKPLATZTYP WHERE BEZ IN ('PKW', 'Garage')"), [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub Departments_SaveRefusedWhileFieldsEmpty_DeleteRefusedWhileUsedByAreas()
        ' Area rows that refer to departments; with them, TE's delete below is expected to be
        ' refused with "kann nicht gelöscht".
        Query("INSERT INTO T_FM_BELEGFLAECHE (BELEG_ID, BER_ID) VALUES (2, 1), (1, 2)")
        Start()
        Ctl(Of Button)("cmd_AbtAdd").PerformClick()
        Pump()
        Dim ed As GarlaRen.ucAbtEdit = Ctl(Of GarlaRen.ucAbtEdit)("m_ucAbtListEdit")
        ' Five OKs, one for each box that AssertBoxes expects.
        AnswerBoxes(DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK)
        Press(ed, "cmdNewAbt")
        SetText(ed, "txtNameKurz", "FI", "txtName", "Finanzen", "txtStockwerk", "100001-001-001")
        ' The first save has no Kopf yet and the next has x; both are refused with the Kopf box.
        ' The third, with Kopf 5 but an empty name, gets the box about unfilled fields, so FI is
        ' never stored.
        Press(ed, "cmdNRK", "cmdAddNRZK", "cmdSave")
        SetText(ed, "txtKopf", "x")
        Press(ed, "cmdSave")
        SetText(ed, "txtKopf", "5", "txtName", "")
        Press(ed, "cmdSave")
        Dim g As DataGridView = Field(Of DataGridView)(ed, "dgAbt")
        SelectRow(g, "NAME_KURZ", "TE")
        Press(ed, "cmdDeleteAbt")
        SelectRow(g, "NAME_KURZ", "VW")
        Press(ed, "cmdDeleteAbt")
        AssertBoxes("Feld Kopf muss", "Feld Kopf muss", "noch nicht alle Felder", "kann nicht gelöscht", "erfolgreich gelöscht")
        ' Only TE remains: FI was never saved, TE's delete was refused and VW's went through.
        Assert.That(Rows("SELECT NAME_KURZ FROM T_FM_ABTEILUNG ORDER BY NAME_KURZ"), [Is].EqualTo("TE"))
    End Sub

    <Test>
    Public Sub Departments_NewCopyFiltersDeleteCloseRefresh()
        Start()
        ' Gives department 1 a person; the test expects VW's delete below to be refused.
        Query("INSERT INTO T_FM_BELEGPERS (ABT_ID, PNR) VALUES (1, '1001')")
        Ctl(Of Button)("cmd_AbtAdd").PerformClick()
        Pump()
        Dim ed As GarlaRen.ucAbtEdit = Ctl(Of GarlaRen.ucAbtEdit)("m_ucAbtListEdit")
        Dim g As DataGridView = Field(Of DataGridView)(ed, "dgAbt")
        ' The two seeded departments, TE and VW.
        Assert.That(g.Rows.Count, [Is].EqualTo(2))
        AnswerBoxes(DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK)
        Press(ed, "cmdNewAbt")
        SetText(ed, "txtNameKurz", "FI", "txtName", "Finanzen", "txtKopf", "5", "txtStockwerk", "100001-001-001")
        Press(ed, "cmdNRK", "cmdAddNRZK", "cmdSave")
        SelectRow(g, "NAME_KURZ", "TE")
        Press(ed, "cmdCopyAbt")
        SetText(ed, "txtNameKurz", "TE2", "txtName", "Technik 2")
        Press(ed, "cmdSave")
        SelectRow(g, "NAME_KURZ", "VW")
        ' Adds B1 to VW's filter. The stored FILTER_DSTNRK then becomes 'A1','B1', a
        ' comma-separated list of quoted codes, as the expected row string shows.
        Field(Of ComboBox)(ed, "cmbNRK").SelectedValue = "B1"
        Press(ed, "cmdNRK", "cmdSave")
        SelectRow(g, "NAME_KURZ", "VW")
        Press(ed, "cmdDeleteAbt")
        SelectRow(g, "NAME_KURZ", "TE2")
        Press(ed, "cmdDeleteAbt")
        AssertBoxes("angelegt", "angelegt", "geändert", "kann nicht gelöscht", "erfolgreich gelöscht")
        ' TE2 is absent because its delete succeeded, while VW is present because its delete was
        ' refused.
        Assert.That(Rows("SELECT NAME_KURZ, NAME_LANG, KOPF, RKV_ID, FILTER_DSTNRK, FILTER_DSTNRZK FROM T_FM_ABTEILUNG ORDER BY NAME_KURZ"),
                    [Is].EqualTo("FI/Finanzen/5/100001-001-001/'A1'/'A1';TE/Technik/8/100001-002-001/'B1'/'B1';VW/Verwaltung/12/100001-001-001/'A1','B1'/'A1'"))

        Field(Of Button)(ed, "cmdClose").PerformClick()
        Assert.That(Ctl(Of GarlaRen.ucAbtEdit)("m_ucAbtListEdit"), [Is].Null)
        Assert.That(Ctl(Of SplitContainer)("splMain").Visible, [Is].True)
        Ctl(Of Button)("cmdRefreshAbtList").PerformClick()
        Dim cmb As ComboBox = Ctl(Of ComboBox)("cmbAbteilung")
        ' GreaterThan(0) also fails when the entry is missing, since ItemIndex then returns -1.
        Assert.That(ItemIndex(cmb, "Finanzen (FI)"), [Is].GreaterThan(0))
        Ctl(Of CheckBox)("chkAbt").Checked = True
        Assert.That(cmb.Items.Count, [Is].EqualTo(2))
        Assert.That(ItemIndex(cmb, "Verwaltung (VW)"), [Is].EqualTo(1))
    End Sub

    Private Shared Function ItemIndex(cmb As ComboBox, text As String) As Integer
        For i As Integer = 0 To cmb.Items.Count - 1
            ' GetItemText applies the combo's display formatting, so it matches text such as
            ' "Finanzen (FI)" as the user sees it.
            If cmb.GetItemText(cmb.Items(i)) = text Then Return i
        Next
        Return -1
    End Function

    <Test>
    Public Sub VersionManagement_NewVersionRefillsTheList()
        Start()
        WhenShown(Of FVersionAdmin)(Sub(f)
                                        ' New adds a row with the next version number, and OK
                                        ' saves it and closes the dialog.
                                        f.VersionAdmin.cmdNew.PerformClick()
                                        f.cmdOK.PerformClick()
                                    End Sub)
        Ctl(Of Button)("cmdVersion").PerformClick()
        Dim cmb As ComboBox = Ctl(Of ComboBox)("cmbVersion")
        ' With the two seeded versions numbered up to 2, the new row gets VERSION 3 and is listed
        ' third once the combo is refilled.
        Assert.That(cmb.Items.Count, [Is].EqualTo(3))
        Assert.That(ItemIndex(cmb, "Neue Version"), [Is].EqualTo(2))
        Assert.That(Count("SELECT count(*) FROM T_FM_VERSION WHERE NAME = 'Neue Version' AND VERSION = 3 AND BER_ID = 6 AND RKV_ID = '100001' AND NOT BESTAND"), [Is].EqualTo(1))
    End Sub

    ''' <summary>Runs the update from personnel data on the versions the list offers; returns the list
    ''' (version = Ja/Nein).</summary>
    Private Function UpdateFromPersonnelData() As String
        Dim listed As String = ""
        ' The list is read at the first showing, before cmdUpdate. The one OK answers the box with
        ' the update count, and the next showing closes the dialog so the click returns.
        WhenShown(Of GarlaRen.FUpdateIPA)(Sub(f)
                                               listed = VersionList(f)
                                               ClickLater(f, "cmdUpdate")
                                           End Sub)
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.FUpdateIPA)(Sub(f) Field(Of Button)(f, "cmdClose").PerformClick())
        Ctl(Of Button)("cmdUpdateIPA").PerformClick()
        Return listed
    End Function

    Private Shared Function VersionList(f As GarlaRen.FUpdateIPA) As String
        ' Sub-item 1 holds the version text and sub-item 2 its Ja or Nein; an empty list gives an
        ' empty string.
        Return String.Join(",", From li As ListViewItem In Field(Of ListView)(f, "lstVersion").Items Select li.SubItems(1).Text & "=" & li.SubItems(2).Text)
    End Function

    ''' <summary>Opens the update from personnel data, takes the user's steps on it and closes it; returns the list as
    ''' it is then, or the error that a step met.</summary>
    Private Function OpenUpdateFromPersonnelData(Optional steps As Action(Of GarlaRen.FUpdateIPA) = Nothing) As String
        Dim result As String = Nothing
        WhenShown(Of GarlaRen.FUpdateIPA)(Sub(f)
                                               ' A failing step returns its message as the result,
                                               ' so the assertion shows it instead of the exception
                                               ' escaping the handler. Close runs either way, so
                                               ' the click below returns; result stays Nothing if
                                               ' the dialog never appears.
                                               Try
                                                   If steps IsNot Nothing Then steps(f)
                                                   result = VersionList(f)
                                               Catch ex As Exception
                                                   result = ex.Message
                                               End Try
                                               f.Close()
                                           End Sub)
        Ctl(Of Button)("cmdUpdateIPA").PerformClick()
        Return result
    End Function

    ''' <summary>
    ''' Person 1001 gets FNAM 'Lang ' with a trailing space and DSTNRZK B1, version 1 gets a row for
    ''' 5555 and version 2 one for 1001. The expected rows show FNAM 'Lang', so the space is
    ''' trimmed, while the 5555 row stays unchanged with a NULL DSTNRZK.
    ''' </summary>
    Private Const PersonnelChanges As String = "UPDATE T_FMS_PERSON SET FNAM = 'Lang ', IDENT = 'Lang, Anna', DSTNRZK = 'B1' WHERE PNR = '1001';" &
        "INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, PNR, DVERNR, FNAM, VNAM, IDENT, PFREI) VALUES " &
        "(1, 4, 1, '100001', '5555', '01', 'Alt', 'Otto', 'Alt, Otto', false), (2, 1, 1, '100001', '1001', '01', 'Maier', 'Anna', 'Maier, Anna', false)"

    <Test>
    Public Sub UpdateFromPersonnelData_UpdatesMatchingRowsOfChosenVersions()
        Query(PersonnelChanges)
        Start()
        Assert.That(UpdateFromPersonnelData(), [Is].EqualTo("Bestand (Bestand)=Ja,Planung=Ja"))
        Assert.That(Boxes(0), Does.Contain("Es wurden 5 Einträge aktualisiert"))
        Assert.That(Rows("SELECT VERSION_ID, PNR, FNAM, IDENT, DSTNRZK FROM T_FM_PARKPLATZ WHERE PNR IN ('1001', '5555') ORDER BY VERSION_ID, PNR"),
                    [Is].EqualTo("1/1001/Lang/Lang, Anna/B1;1/5555/Alt/Alt, Otto/;2/1001/Lang/Lang, Anna/B1"))
    End Sub

    <Test>
    Public Sub UpdateFromPersonnelData_VersionsOfferedByWriteRights()
        Query(PersonnelChanges)
        ' With this policy, Planung is expected to be listed as Nein, and only Bestand rows are
        ' updated.
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Planung") = New LROOESecurityPolicy(True, False, 100)
        Start()
        Assert.That(UpdateFromPersonnelData(), [Is].EqualTo("Bestand (Bestand)=Ja,Planung=Nein"))
        ' One fewer than with both versions: version 2's row for 1001 is no longer updated and
        ' keeps FNAM Maier.
        Assert.That(Boxes(0), Does.Contain("Es wurden 4 Einträge aktualisiert"))
        Assert.That(Rows("SELECT FNAM FROM T_FM_PARKPLATZ WHERE VERSION_ID = 2"), [Is].EqualTo("Maier"))
    End Sub

    <Test>
    Public Sub UpdateFromPersonnelData_VersionsOfTheRowsPropertyAndOneDeletedMeanwhile()
        Start(New XMLDoc({New ISHGBase("100000-001-001-001-001", 1), New ISHGBase("100001-001-001-188-001", 188)}))
        Assert.That(OpenUpdateFromPersonnelData(), [Is].EqualTo("Bestand (Bestand)=Ja,Planung=Ja"))
        ' The version is deleted in the table while the view stays open. The next opening still
        ' lists an entry for it, with empty text and Nein.
        Query("DELETE FROM T_FM_VERSION WHERE ID = 2")
        Assert.That(OpenUpdateFromPersonnelData(), [Is].EqualTo("Bestand (Bestand)=Ja,=Nein"))
    End Sub

    <Test>
    Public Sub UpdateFromPersonnelData_NoVersionListedWithoutWriteRights()
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Bestand") = New LROOESecurityPolicy(True, False, 100)
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Planung") = New LROOESecurityPolicy(True, False, 100)
        Start()
        ' Starts as True, so the assert fails if the step never reads the button.
        Dim canUpdate As Boolean = True
        Assert.That(OpenUpdateFromPersonnelData(Sub(f) canUpdate = Field(Of Button)(f, "cmdUpdate").Enabled), [Is].Empty)
        Assert.That(canUpdate, [Is].False)
    End Sub

    <Test>
    Public Sub UpdateFromPersonnelData_ComboShowsTheChosenVersion_PickWithoutSelectionChangesNothing()
        Start()
        Dim shown As String = ""
        Dim listed As String = OpenUpdateFromPersonnelData(Sub(f)
                                                               Dim lv As ListView = Field(Of ListView)(f, "lstVersion")
                                                               Dim cmb As ComboBox = Field(Of ComboBox)(f, "cmbVersion")
                                                               ' Selecting list item 1 shows its version in the
                                                               ' combo. Then, with nothing selected, choosing combo
                                                               ' entry 0 must leave every list entry as it was.
                                                               lv.SelectedItems.Clear()
                                                               lv.Items(1).Selected = True
                                                               shown = cmb.Text
                                                               lv.SelectedItems.Clear()
                                                               cmb.SelectedIndex = 0
                                                           End Sub)
        Assert.That(shown, [Is].EqualTo("Planung"))
        Assert.That(listed, [Is].EqualTo("Bestand (Bestand)=Ja,Planung=Ja"))
    End Sub

    <Test>
    Public Sub VersionManagement_BestandOnlyWithVersionRight_ButtonOffWithoutWriteRights()
        ' With this override, New, Delete and Edit are expected to stay on and only Bestand to go
        ' off.
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Versionsverwaltung") = New LROOESecurityPolicy(True, False, 100)
        Start()
        Dim rights As String = ""
        WhenShown(Of FVersionAdmin)(Sub(f)
                                        Dim v As IFMVersionView = f.VersionAdmin
                                        rights = String.Join(",", v.AllowNew, v.AllowDelete, v.AllowEdit, v.AllowBestand)
                                        ' Cancel closes without Save, so the table is left
                                        ' unchanged.
                                        f.cmdCancel.PerformClick()
                                    End Sub)
        Ctl(Of Button)("cmdVersion").PerformClick()
        Assert.That(rights, [Is].EqualTo("True,True,True,False"))
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement_Planung") = New LROOESecurityPolicy(True, False, 100)
        ' XMLDocChanged makes the main view re-evaluate its buttons for the current document; with
        ' Planung's policy overridden, cmdVersion is then expected to be off.
        Main.XMLDocChanged(Host.Document)
        Assert.That(Ctl(Of Button)("cmdVersion").Enabled, [Is].False)
    End Sub

End Class
