Imports ISH.ISH2DEngine.ISHGraphObjects

''' <summary>Cell edits with save and cancel (job 9), the space menu (job 10), the drawing link (job 11) and the
''' user-mode menus (job 12) of the space list.</summary>
<TestFixture>
Public Class SpaceMenuTests
    Inherits PlugInTest

    ''' <summary>
    ''' Set by Open, and read by Cell, Edit and the tests.
    ''' </summary>
    Private Spaces As DataGridView

    ''' <summary>
    ''' User mode is entered only after the department is loaded, so the toggle acts on a filled
    ''' grid.
    ''' </summary>
    Private Sub Open(Optional userMode As Boolean = False)
        Start()
        Ctl(Of ComboBox)("cmbAbteilung").SelectedValue = 1
        Application.DoEvents()
        Spaces = Ctl(Of DataGridView)("dgParkplatz")
        If userMode Then Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
    End Sub

    ''' <summary>The grid cell of the column in the first row whose key column has the value.</summary>
    Private Function Cell(key As String, value As Object, column As String) As DataGridViewCell
        Dim i As Integer = IndexOf(Spaces, key, value)
        ' Fails with the missing key and value rather than an index error on -1.
        Assert.That(i, [Is].GreaterThanOrEqualTo(0), key & " = " & value.ToString)
        Return Spaces.Rows(i).Cells(column)
    End Function

    ''' <summary>Types the text into the cell as a user would.</summary>
    Private Sub Edit(c As DataGridViewCell, text As String)
        Spaces.CurrentCell = c
        ' BeginEdit(True) opens the editor with its text selected. Setting the text and ending the
        ' edit commits it to the bound row like typing, which enables the save button.
        Spaces.BeginEdit(True)
        Spaces.EditingControl.Text = text
        Spaces.EndEdit()
    End Sub

    ''' <summary>A right click on the cell; returns the menu item of that name.</summary>
    Private Function RightClick(c As DataGridViewCell, item As String) As Object
        ' The right click opens the context menu for that cell first. The item is read afterwards,
        ' so its text, enabled and available state match the clicked row.
        ClickCell(c, MouseButtons.Right)
        Return Ctl(Of Object)(item)
    End Function

    <Test>
    Public Sub EditedCellsSavedOrCancelled()
        Open()
        Dim save As Button = Ctl(Of Button)("cmdSaveParkGridChanges")
        ' The space name belongs to the space table, while the plate column is written per person
        ' row, as the two queries after saving show.
        Edit(Cell("PNUM", 2, "colPP_ParkBez"), "P2 neu")
        Edit(Cell("PNUM", 3, "colKZ"), "LL")
        Assert.That(save.Enabled, [Is].True)
        save.PerformClick()
        Assert.That(save.Enabled, [Is].False)
        Assert.That(Query("SELECT BEZ FROM T_FM_PARKPLATZ_STAMM WHERE VERSION_ID = 1 AND PNUM = 2").Rows(0)(0), [Is].EqualTo("P2 neu"))
        Assert.That(Query("SELECT KENNZ01 FROM T_FM_PARKPLATZ WHERE PNR = '1003'").Rows(0)(0), [Is].EqualTo("LL"))
        ' Space 1 has two person rows. Saving the edited rows must leave each one's own
        ' sub-department as it was.
        Assert.That(Query("SELECT UABTEILUNG FROM T_FM_PARKPLATZ WHERE PNUM = 1 ORDER BY IDENT").Rows.Cast(Of DataRow).Select(Function(r) r(0)),
                    [Is].EqualTo({"Buchhaltung", "Personal"}), "the shared space's sub-departments as they were")
        Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
        Edit(Cell("IDENT", "Berger, Eva", "colPP_Bemerk"), "Dienstwagen")
        Edit(Cell("IDENT", "Berger, Eva", "colPP_UAbt"), "Einkauf")
        ' Cancel restores the values loaded from the database, and the save button turns off
        ' again.
        Ctl(Of Button)("cmdCancelParkGridChanges").PerformClick()
        Assert.That(Cell("IDENT", "Berger, Eva", "colPP_UAbt").Value, [Is].EqualTo("Personal"))
        Assert.That(Cell("IDENT", "Berger, Eva", "colPP_Bemerk").Value, [Is].EqualTo(DBNull.Value))
        Assert.That(save.Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub SaveRefusedByTheDatabaseIsShown()
        Open()
        Dim save As Button = Ctl(Of Button)("cmdSaveParkGridChanges")
        Edit(Cell("PNUM", 3, "colKZ"), "LL-123-ABCDEFGHIJKLMNOP") ' longer than the 20 characters the database takes
        ' The error box is modal, so its answer is queued before the click.
        AnswerBoxes(DialogResult.OK)
        save.PerformClick()
        Assert.That(Boxes.Single(), Does.Contain("Fehler beim Speichern"))
        ' The save button stays on after a failed save, so the edits are not dropped.
        Assert.That(save.Enabled, [Is].True)
    End Sub

    <Test>
    Public Sub LeavingWithUnsavedChangesAsksToSave()
        Open(True)
        Dim abt As ComboBox = Ctl(Of ComboBox)("cmbAbteilung")
        Edit(Cell("IDENT", "Berger, Eva", "colPP_Bemerk"), "Dienstwagen")
        ' No discards the change: the department still switches and nothing is written.
        AnswerBoxes(DialogResult.No)
        abt.SelectedValue = 2
        Application.DoEvents()
        Assert.That(Boxes.Single(), Does.Contain("noch nicht gespeichert"))
        Assert.That(Query("SELECT count(*) FROM T_FM_PARKPLATZ WHERE BEMERKUNG IS NOT NULL").Rows(0)(0), [Is].EqualTo(0))
        ' Reloading department 1 shows Berger's remark empty again, so the same edit can be
        ' repeated.
        abt.SelectedValue = 1
        Application.DoEvents()
        Edit(Cell("IDENT", "Berger, Eva", "colPP_Bemerk"), "Dienstwagen")
        ' Yes saves before switching. The box count reaches two because each switch asked once.
        AnswerBoxes(DialogResult.Yes)
        abt.SelectedValue = 2
        Application.DoEvents()
        Assert.That(Boxes.Count, [Is].EqualTo(2))
        Assert.That(Query("SELECT BEMERKUNG FROM T_FM_PARKPLATZ WHERE PNR = '1003'").Rows(0)(0), [Is].EqualTo("Dienstwagen"))
    End Sub

    <Test>
    Public Sub TypeChangeIsWrittenAtOnce()
        Open()
        ' A type added in the parking types dialog, then picked by name in the type cell's drop-down of space 1.
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f)
                                               ' The type name is typed into the dialog's box.
                                               Field(Of ComboBox)(f, "cmbPTyp").Text = "Tiefgarage"
                                               Dim add As Button = Field(Of Button)(f, "cmdAdd")
                                               ' BeginInvoke makes the click run after this action
                                               ' returns. The timer removes a pending entry only
                                               ' after its action returns, so a modal box opened
                                               ' inside the action would keep this entry first, and
                                               ' the queued OK answer would never be reached.
                                               f.BeginInvoke(New Action(AddressOf add.PerformClick))
                                           End Sub)
        ' Pending answers are matched in order: OK for the box after adding, then closing the
        ' dialog.
        AnswerBoxes(DialogResult.OK)
        WhenShown(Of GarlaRen.ParkAddTyp)(Sub(f) Field(Of Button)(f, "cmdClose").PerformClick())
        ' The dialog is modal; this call returns once the queued close has run.
        Ctl(Of Button)("cmdPTypeAdd").PerformClick()
        Dim typ As DataGridViewCell = Cell("PNUM", 1, "colPP_Parktyp")
        ' The cell shows the type's name, not the ID stored in the space table.
        Assert.That(typ.FormattedValue, [Is].EqualTo("PKW"))
        Spaces.CurrentCell = typ
        ' BeginEdit(False) opens the drop-down editor without selecting text, so its ComboBox can
        ' be used directly.
        Spaces.BeginEdit(False)
        Dim box As ComboBox = CType(Spaces.EditingControl, ComboBox)
        Assert.That(box.Text, [Is].EqualTo("PKW"))
        box.SelectedIndex = box.FindStringExact("Tiefgarage") ' picked in the drop-down
        ' Moving the current cell ends the edit. The type is written to the database right away,
        ' and the save button stays off.
        Spaces.CurrentCell = Cell("PNUM", 1, "colPP_ParkBez") ' the cell left
        Assert.That(Query("SELECT t.BEZ FROM T_FM_PARKPLATZ_STAMM s JOIN T_FM_PARKPLATZTYP t ON t.ID = s.TYP WHERE VERSION_ID = 1 AND PNUM = 1").Rows(0)(0), [Is].EqualTo("Tiefgarage"))
        Assert.That(typ.FormattedValue, [Is].EqualTo("Tiefgarage"))
        Assert.That(Ctl(Of Button)("cmdSaveParkGridChanges").Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub SpaceMenuDeletesSharingUserOrAssignment()
        Open()
        Dim sharing As ToolStripMenuItem = CType(RightClick(Cell("PNUM", 1, "colPP_IDENT"), "mnuSharingUser"), ToolStripMenuItem)
        ' Only Huber shares space 1, so the submenu has one entry.
        Assert.That(sharing.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text), [Is].EqualTo({"Huber, Karl"}))
        AnswerBoxes(DialogResult.Yes)
        sharing.DropDownItems(0).PerformClick()
        ' Huber moves to space 0 while Maier keeps space 1.
        Assert.That(Users(), [Is].EqualTo("0:Huber, Karl|0:Schmid, Lisa|1:Maier, Anna|2:*** FREI ***|3:Berger, Eva"))
        Dim del As ToolStripItem = RightClick(Cell("PNUM", 2, "colPP_IDENT"), "cmsParkMainUserDel")
        Assert.That(del.Enabled, [Is].False)
        ' The free row's item is disabled, and its text names the free space rather than a person.
        Assert.That(del.Text, Does.StartWith("Freier Parkplatz"))
        del = RightClick(Cell("PNUM", 3, "colPP_IDENT"), "cmsParkMainUserDel")
        Assert.That(del.Text, [Is].EqualTo("Berger, Eva"))
        AnswerBoxes(DialogResult.Yes)
        ' Removing Berger leaves space 3 with a free row, and Berger moves to space 0.
        del.PerformClick()
        Assert.That(Users(), [Is].EqualTo("0:Berger, Eva|0:Huber, Karl|0:Schmid, Lisa|1:Maier, Anna|2:*** FREI ***|3:*** FREI ***"))
        ' Each removal asked once.
        Assert.That(Boxes.Count, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub SpaceMenuClearsAllThenDeletesTheSpace()
        Open()
        AnswerBoxes(DialogResult.Yes)
        RightClick(Cell("PNUM", 1, "colPP_IDENT"), "mnuClearAll").PerformClick()
        ' Clearing space 1 moves both of its persons to 0 and leaves the space as a free row.
        Assert.That(Users(), [Is].EqualTo("0:Huber, Karl|0:Maier, Anna|0:Schmid, Lisa|1:*** FREI ***|2:*** FREI ***|3:Berger, Eva"))
        ' Once the space is already free, the clear item is hidden.
        Assert.That(RightClick(Cell("PNUM", 1, "colPP_IDENT"), "mnuClearAll").Available, [Is].False)
        AnswerBoxes(DialogResult.Yes)
        ' Deleting the space removes its free row, its drawing link and its grid row.
        RightClick(Cell("PNUM", 1, "colPP_IDENT"), "cmsDeleteParkplatz").PerformClick()
        Assert.That(Users(), Does.Not.Contain("1:"))
        Assert.That(Query("SELECT count(*) FROM T_FM_PARKPLATZ_ZUWEISUNG").Rows(0)(0), [Is].EqualTo(0))
        Assert.That(IndexOf(Spaces, "PNUM", 1), [Is].EqualTo(-1))
    End Sub

    <Test>
    Public Sub SpaceMenuWithoutWriteRightOnlyShows()
        ' Without write rights only showing the space stays enabled. The rest is disabled or
        ' hidden, as the loop below checks.
        ISH.BLL.LROOE.LROOESecurityProvider.AllowWrite = False
        Open()
        RightClick(Cell("PNUM", 1, "colPP_IDENT"), "cmsParkplatz")
        Assert.That(Ctl(Of ToolStripItem)("cmsParkplatzShow").Enabled, [Is].True)
        Assert.That(Ctl(Of ToolStripItem)("cmsParkMainUserDel").Enabled, [Is].False)
        Assert.That(Ctl(Of ToolStripItem)("cmsRkvDel").Enabled, [Is].False)
        ' These items are checked through Available, meaning hidden rather than greyed out.
        For Each hidden As String In {"mnuSharingUser", "mnuClearAll", "mnuChangeAbt", "cmsDeleteParkplatz", "cmsRkvAdd"}
            Assert.That(Ctl(Of ToolStripItem)(hidden).Available, [Is].False, hidden)
        Next
    End Sub

    <Test>
    Public Sub ChangeDepartmentOfTickedSpacesOrTheClickedOne()
        ' No ID is given, so the table numbers the row; the check on ABT_ID 3 below expects that
        ' number.
        Query("INSERT INTO T_FM_ABTEILUNG (NAME, NAME_KURZ, NAME_LANG, RKV_ID) VALUES ('EK', 'EK', 'Einkauf', '100001-001-001')")
        Open()
        ' Spaces 2 and 3 are ticked. The right click on space 3 moves all ticked spaces.
        Cell("PNUM", 2, "colSelected").Value = True
        Cell("PNUM", 3, "colSelected").Value = True
        Dim listed As Integer = -1
        WhenShown(Of GarlaRen.FChangeAbt)(Sub(f)
                                          Dim lst As ListBox = Field(Of ListBox)(f, "lstAbt")
                                          listed = lst.Items.Count
                                          lst.SelectedIndex = 0
                                          Field(Of Button)(f, "cmdOK").PerformClick()
                                      End Sub)
        RightClick(Cell("PNUM", 3, "colPP_IDENT"), "mnuChangeAbt").PerformClick()
        Assert.That(listed, [Is].EqualTo(1))
        ' string_agg with DISTINCT lists each moved space number once, whatever its person rows.
        Assert.That(Query("SELECT string_agg(DISTINCT PNUM::text, ',') FROM T_FM_PARKPLATZ WHERE ABT_ID = 3").Rows(0)(0), [Is].EqualTo("2,3"))
        WhenShown(Of GarlaRen.FChangeAbt)(Sub(f)
                                          Field(Of ListBox)(f, "lstAbt").SelectedIndex = 0
                                          Field(Of Button)(f, "cmdOK").PerformClick()
                                      End Sub)
        ' The moved spaces have left the grid, so nothing is ticked now and only the clicked space
        ' 1 moves.
        RightClick(Cell("PNUM", 1, "colPP_IDENT"), "mnuChangeAbt").PerformClick()
        ' Only Schmid on space 0 is left in department 1.
        Assert.That(Users(), [Is].EqualTo("0:Schmid, Lisa"))
    End Sub

    <Test>
    Public Sub SearchInColumnSelectsFirstMatch()
        Open()
        Dim search As ToolStripTextBox = CType(RightClick(Cell("PNUM", 1, "colPP_IDENT"), "cmsParkplatzSuchen"), ToolStripTextBox)
        ' The star is a wildcard, and the text is uppercase while the match is made on Berger.
        search.Text = "BERG*"
        ' OnKeyPress is protected, so Enter is raised through Raise.
        Raise(search, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.That(Cell("PNUM", 3, "colPP_IDENT").Selected, [Is].True)
        Assert.That(search.Text, [Is].Empty)
        ' After a search the box is empty and the menu is closed.
        Assert.That(Ctl(Of ContextMenuStrip)("cmsParkplatz").Visible, [Is].False)
    End Sub

    ''' <summary>The links of version 1: "pnum:element" ordered.</summary>
    Private Shared Function Links() As String
        ' The links are listed in space order, as "pnum:element" pairs joined by "|".
        Dim dt As DataTable = Query("SELECT PNUM, RKV_ID FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE VERSION_ID = 1 ORDER BY PNUM")
        Return String.Join("|", dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & ":" & r(1).ToString))
    End Function

    <Test>
    Public Sub DrawingElementAttachedShownAndDetached()
        Open()
        Const E1 As String = "100001-001-001-188-001", E2 As String = "100001-001-001-188-002"
        ' Show selects the linked element in the host's drawing.
        RightClick(Cell("PNUM", 1, "colPP_IDENT"), "cmsParkplatzShow").PerformClick()
        Assert.That(Host.Document.Selection.Cast(Of ISHGBase).Select(Function(g) g.RKVId), [Is].EqualTo({E1}))
        Host.SelectElements(E2)
        Dim add As ToolStripItem = RightClick(Cell("PNUM", 2, "colPP_IDENT"), "cmsRkvAdd")
        ' The add item names the element selected in the drawing.
        Assert.That(add.Text, Does.EndWith("(" & E2 & ")"))
        ' Space 2 has no link yet, so Show is disabled for it.
        Assert.That(Ctl(Of ToolStripItem)("cmsParkplatzShow").Enabled, [Is].False)
        add.PerformClick()
        Assert.That(Links(), [Is].EqualTo("1:" & E1 & "|2:" & E2))
        Host.SelectElements(E1)
        ' E1 is already linked to space 1. The first box is confirmed and the second declined, so
        ' both boxes are shown and the links stay unchanged.
        AnswerBoxes(DialogResult.Yes, DialogResult.No)
        RightClick(Cell("PNUM", 2, "colPP_IDENT"), "cmsRkvAdd").PerformClick()
        Assert.That(Boxes.Count, [Is].EqualTo(2))
        Assert.That(Links(), [Is].EqualTo("1:" & E1 & "|2:" & E2))
        ' With both answered Yes, E1 moves to space 2, replacing E2, and space 1 loses its link.
        AnswerBoxes(DialogResult.Yes, DialogResult.Yes)
        RightClick(Cell("PNUM", 2, "colPP_IDENT"), "cmsRkvAdd").PerformClick()
        Assert.That(Links(), [Is].EqualTo("2:" & E1))
        RightClick(Cell("PNUM", 2, "colPP_IDENT"), "cmsRkvDel").PerformClick()
        Assert.That(Links(), [Is].Empty)
        ' After removal the row's element field is an empty string, not DBNull.
        Assert.That(Cell("PNUM", 2, "colPP_IDENT").OwningRow.DataBoundItem("RKV_ID"), [Is].EqualTo(""))
    End Sub

    <Test>
    Public Sub UserModeRemovesUserByItsSpace()
        Open(True)
        For Each ident As String In {"Schmid, Lisa", "Huber, Karl", "Maier, Anna"}
            Dim c As DataGridViewCell = Cell("IDENT", ident, "colPP_IDENT")
            ' The current cell is set first so the menu acts on that person's row.
            Spaces.CurrentCell = c
            AnswerBoxes(DialogResult.Yes)
            RightClick(c, "mnuRemoveUser").PerformClick()
        Next
        Assert.That(Boxes(0), Does.Contain("wirklich entfernen"))
        ' The texts of the first two answered boxes are checked.
        Assert.That(Boxes(1), Does.Contain("bereits einem Parkplatz zugewiesen"))
        ' All three persons leave department 1: space 1 turns free, and Schmid, who had space 0,
        ' is gone.
        Assert.That(Users(), [Is].EqualTo("1:*** FREI ***|2:*** FREI ***|3:Berger, Eva"))
    End Sub

    <Test>
    Public Sub UserModeSetsTextOfSelectedCellsFromValuesInUse()
        ' Maier's preset remark gives the remark menu a value that is already in use.
        Query("UPDATE T_FM_PARKPLATZ SET BEMERKUNG = 'Dienstwagen' WHERE PNR = '1001'")
        Open(True)
        ' Two cells selected; the right click is on the current one.
        Spaces.CurrentCell = Cell("IDENT", "Berger, Eva", "colPP_UAbt")
        Cell("IDENT", "Schmid, Lisa", "colPP_UAbt").Selected = True
        Dim uabt As ToolStripMenuItem = CType(RightClick(Cell("IDENT", "Berger, Eva", "colPP_UAbt"), "mnuTextUAbt"), ToolStripMenuItem)
        ' Items are "(leer)", a blank, then the values in use in sorted order, so index 2 is
        ' Buchhaltung.
        Assert.That(uabt.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text), [Is].EqualTo({"(leer)", "", "Buchhaltung", "Personal"}))
        uabt.DropDownItems(2).PerformClick()
        Dim bem As ToolStripMenuItem = Ctl(Of ToolStripMenuItem)("mnuTextBemerkung")
        ' The remark menu was built by the same right click, so Dienstwagen goes to the same two
        ' selected cells.
        bem.DropDownItems(2).PerformClick()
        Spaces.ClearSelection()
        Cell("IDENT", "Maier, Anna", "colPP_Bemerk").Selected = True
        RightClick(Cell("IDENT", "Maier, Anna", "colPP_Bemerk"), "mnuTextBemerkung")
        ' Item 0, "(leer)", clears Maier's preset remark.
        bem.DropDownItems(0).PerformClick()
        Ctl(Of Button)("cmdSaveParkGridChanges").PerformClick()
        ' In PNR order the rows are Maier, Huber, Berger and Schmid.
        Dim dt As DataTable = Query("SELECT IDENT, UABTEILUNG, BEMERKUNG FROM T_FM_PARKPLATZ WHERE PNR IN ('1001', '1002', '1003', '1007') ORDER BY PNR")
        Assert.That(dt.Rows.Cast(Of DataRow).Select(Function(r) r(1).ToString & "/" & r(2).ToString),
                    [Is].EqualTo({"Personal/", "Buchhaltung/", "Buchhaltung/Dienstwagen", "Buchhaltung/Dienstwagen"}), "one selected cell is saved too")
    End Sub

End Class
