''' <summary>Drags onto the space list: adding a user (job 7) and the attach-mode drags with their tooltips (job 8).</summary>
<TestFixture>
Public Class DragTests
    Inherits PlugInTest

    Private Spaces As DataGridView
    Private Persons As DataGridView
    ''' <summary>
    ''' Counts the drags made since Open. Each drag adds it to the drop point's X, so two drags onto
    ''' the same cell never reach the same pixel. Open resets it to 0.
    ''' </summary>
    Private Moves As Integer

    Private Sub Open()
        Start()
        Moves = 0
        ' Selects department 1 so that both grids are filled. DoEvents lets the selection handlers
        ' run before the grids are read.
        Ctl(Of ComboBox)("cmbAbteilung").SelectedValue = 1
        Application.DoEvents()
        Spaces = Ctl(Of DataGridView)("dgParkplatz")
        Persons = Ctl(Of DataGridView)("dgParkUser")
    End Sub

    ''' <summary>The person's row in the person list, as dgParkUser_MouseDown hands it to DoDragDrop: only from a row whose Tag is set.</summary>
    Private Function Person(ident As String) As DataRow
        Dim i As Integer = IndexOf(Persons, "IDENT", ident)
        ' The index must be 2 or more. A missing ident (-1) fails here, and so do rows 0 and 1;
        ' HostDialogTests presses row 1 to reach the external users.
        Assert.That(i, [Is].GreaterThan(1), ident & " in the person list")
        Assert.That(Persons.Rows(i).Tag, [Is].Not.Null, ident & " can be dragged")
        Return RowOf(Persons, i)
    End Function

    ''' <summary>The space's row in the space list, as dgParkplatz_MouseDown hands it to DoDragDrop.</summary>
    Private Function Space(pnum As Integer) As DataRow
        Return RowOf(Spaces, IndexOf(Spaces, "PNUM", pnum))
    End Function

    ''' <summary>Drags the row onto the space of that number (or row 0) as the plug-in's DoDragDrop would: DragEnter,
    ''' DragOver, then DragDrop (or DragLeave); returns the tooltip text DragOver showed; each drag a pixel further
    ''' right, as the tooltip is redrawn only where the mouse moved.</summary>
    Private Function Drag(data As DataRow, effect As DragDropEffects, Optional pnum As Integer = -1, Optional keyState As Integer = 0, Optional drop As Boolean = True) As String
        ' A negative pnum stands for "no space given" and aims at row 0.
        Dim row As Integer = If(pnum < 0, 0, IndexOf(Spaces, "PNUM", pnum))
        ' Scrolls the target row into view first. GetCellDisplayRectangle returns an empty
        ' rectangle for a row that is not displayed, which would put the drop point at the grid's
        ' corner.
        Spaces.FirstDisplayedScrollingRowIndex = row
        ' DragEventArgs carries screen coordinates, so the grid's location in its parent is turned
        ' into a screen point.
        Dim origin As Point = Spaces.Parent.PointToScreen(Spaces.Location)
        Dim rect As Rectangle = Spaces.GetCellDisplayRectangle(Spaces.Columns("colPP_IDENT").Index, row, False)
        ' The drop point is the centre of the row's colPP_IDENT cell plus Moves. For example,
        ' origin (100, 200), cell X 50 width 80, Y 20 height 22 and Moves 2 give (192, 231).
        ' keyState is passed through: the tests use 8 for Ctrl and 32 for Alt. The allowed effect
        ' is the one given, and the current effect starts as None for the handlers to set.
        Dim args As New DragEventArgs(New DataObject(data), keyState, origin.X + rect.X + rect.Width \ 2 + Moves, origin.Y + rect.Y + rect.Height \ 2, effect, DragDropEffects.None)
        Moves += 1
        ' The same args object goes to all three events, so an Effect that DragEnter or DragOver
        ' sets is what DragDrop sees.
        Raise(Spaces, "OnDragEnter", args)
        Raise(Spaces, "OnDragOver", args)
        ' Reads the text of the tooltip's window through a private field, between DragOver and the
        ' drop or leave. This way the returned text is the one the hover produced.
        Dim text As String = Field(Of Control)(Ctl(Of ToolTip)("m_MitTip"), "tooltip_window").Text
        ' DragLeave takes plain EventArgs, so the drag args are not passed to it.
        If drop Then Raise(Spaces, "OnDragDrop", args) Else Raise(Spaces, "OnDragLeave", EventArgs.Empty)
        Application.DoEvents()
        Return text
    End Function

    <Test>
    Public Sub UserModeDragAddsPersonWithoutDepartmentToPool()
        Open()
        ' Switches the view into user mode, where a Copy drag adds the person instead of assigning
        ' them.
        Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
        Assert.That(Drag(Person("Gruber, Franz"), DragDropEffects.Copy), [Is].EqualTo("Nutzer: Gruber, Franz wird hinzugefügt."))
        ' Users() lists "space:ident" pairs joined by "|". The added person appears under space 0.
        Assert.That(Users(), Does.Contain("0:Gruber, Franz"))
        Assert.That(IndexOf(Spaces, "IDENT", "Gruber, Franz"), [Is].GreaterThanOrEqualTo(0))
        Assert.That(IsDBNull(Person("Gruber, Franz")("ABT_ID")), [Is].False)
    End Sub

    <Test>
    Public Sub UserModeDragRefusedByTheDatabaseIsShown()
        Open()
        Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
        ' Renaming CRUID makes the database refuse the insert. The Finally block renames it back
        ' even if Drag throws, so later tests keep the schema.
        Query("ALTER TABLE T_FM_PARKPLATZ RENAME COLUMN CRUID TO CRUID_ALT")
        Try
            ' Queues an OK for the error box that the failed insert shows.
            AnswerBoxes(DialogResult.OK)
            Drag(Person("Gruber, Franz"), DragDropEffects.Copy)
        Finally
            Query("ALTER TABLE T_FM_PARKPLATZ RENAME COLUMN CRUID_ALT TO CRUID")
        End Try
        Assert.That(Boxes.Single(), Does.Contain("Fehler beim Hinzufügen des Nutzers"))
        Assert.That(Users(), Does.Not.Contain("Gruber, Franz"))
    End Sub

    <Test>
    Public Sub DragRefusedWhileThePropertyHasNoParkingTypes()
        Open()
        ' Reassigns every parking type, so none is left for the shown property, as the test name
        ' states.
        Query("UPDATE T_FM_PARKPLATZTYP SET RKV_ID = '999999'")
        Ctl(Of ToolStripButton)("tsbNutzerEdit").PerformClick()
        Dim before As String = Users()
        Assert.That(Drag(Person("Gruber, Franz"), DragDropEffects.Copy), Does.StartWith("Bitte erstellen Sie zuerst Parkplatztypen"))
        Assert.That(Users(), [Is].EqualTo(before))
    End Sub

    <Test>
    Public Sub PersonDroppedOnFreeSpaceThenOnOccupiedOne()
        Open()
        Dim before As String = Users()
        ' Berger already holds space 3, so a drop on 3 is refused by the tooltip and the list
        ' stays unchanged.
        Assert.That(Drag(Person("Berger, Eva"), DragDropEffects.Link, 3), Does.StartWith("Quellparkplatz und Zielparkplatz sind Ident!"))
        Assert.That(Users(), [Is].EqualTo(before))
        Assert.That(Drag(Person("Schmid, Lisa"), DragDropEffects.Link, 2), [Is].EqualTo("Nutzer Schmid, Lisa wird auf Parkplatz 2 zugewiesen."))
        Assert.That(Users(), [Is].EqualTo("1:Huber, Karl|1:Maier, Anna|2:Schmid, Lisa|3:Berger, Eva"))
        ' Space 2 is now occupied. Berger takes it, Schmid is moved to 0, and Berger's old space 3
        ' becomes "*** FREI ***".
        Assert.That(Drag(Person("Berger, Eva"), DragDropEffects.Link, 2), [Is].EqualTo("Nutzer Berger, Eva wird auf Parkplatz 2 zugewiesen." & vbNewLine &
            "Ehemaliger Nutzer (Schmid, Lisa) wird auf Parkplatz 0 verschoben."))
        Assert.That(Users(), [Is].EqualTo("0:Schmid, Lisa|1:Huber, Karl|1:Maier, Anna|2:Berger, Eva|3:*** FREI ***"))
        Assert.That(Space(2)("IDENT"), [Is].EqualTo("Berger, Eva"))
    End Sub

    <Test>
    Public Sub PersonWhoseRowAnotherUserRemovedIsNotReportedAsAssigned()
        Open()
        ' Removes Berger's row in the database while the view still shows it. Assigning her then
        ' fails and shows an error box.
        Query("DELETE FROM T_FM_PARKPLATZ WHERE PNR = '1003'")
        AnswerBoxes(DialogResult.OK)
        Drag(Person("Berger, Eva"), DragDropEffects.Link, 2)
        Assert.That(Boxes.Single(), Does.Contain("Fehler beim Zuweisen des Nutzers!"))
    End Sub

    <Test>
    Public Sub CtrlCreatesNewSpaceAndAltSharesOne()
        Open()
        ' Ctrl (8) creates space 4, the next number after 3, holding Schmid. Her former space 2 is
        ' listed as free.
        Assert.That(Drag(Person("Schmid, Lisa"), DragDropEffects.Link, 1, 8), [Is].EqualTo("Es wird ein neuer Parkplatz mit dem Nutzer Schmid, Lisa angelegt."))
        Assert.That(Users(), [Is].EqualTo("1:Huber, Karl|1:Maier, Anna|2:*** FREI ***|3:Berger, Eva|4:Schmid, Lisa"))
        Assert.That(Query("SELECT TYP FROM T_FM_PARKPLATZ_STAMM WHERE VERSION_ID = 1 AND PNUM = 4").Rows(0)(0), [Is].EqualTo(1))
        ' Alt (32) onto space 4 makes it a sharing space. Berger leaves 3, which becomes free, and
        ' she appears in DSH0 of space 4.
        Assert.That(Drag(Person("Berger, Eva"), DragDropEffects.Link, 4, 32), [Is].EqualTo("Es wird ein neuer Sharing Parkplatz angelegt."))
        Assert.That(Users(), [Is].EqualTo("1:Huber, Karl|1:Maier, Anna|2:*** FREI ***|3:*** FREI ***|4:Berger, Eva|4:Schmid, Lisa"))
        Assert.That(Space(4)("DSH0"), [Is].EqualTo("Berger, Eva"))
    End Sub

    <Test>
    Public Sub SpaceDroppedOnSpaceSwapsWhenConfirmed()
        Open()
        Dim before As String = Users()
        ' "No" to the confirmation leaves everything as it was. "Yes" on the next drag swaps 3 and
        ' 2.
        AnswerBoxes(DialogResult.No)
        Assert.That(Drag(Space(3), DragDropEffects.Move, 2), [Is].EqualTo("Parkplatz 3 (Berger, Eva) tauscht mit 2 (*** FREI ***)"))
        Assert.That(Boxes.Single(), Does.Contain("wirklich verschieben"))
        Assert.That(Users(), [Is].EqualTo(before))
        AnswerBoxes(DialogResult.Yes)
        Drag(Space(3), DragDropEffects.Move, 2)
        Assert.That(Users(), [Is].EqualTo("0:Schmid, Lisa|1:Huber, Karl|1:Maier, Anna|2:Berger, Eva|3:*** FREI ***"))
        ' Turns off the move confirmation for the rest of the test, so the later move asks
        ' nothing.
        Ctl(Of ToolStripMenuItem)("chkAskMove").PerformClick()
        Assert.That(Drag(Space(2), DragDropEffects.Move, 2), [Is].EqualTo("Parkplatz kann nicht auf sich selbst verschoben werden!"))
        ' Without asking; a sharing space's row dropped on a free space takes its number alone.
        Drag(Space(1), DragDropEffects.Move, 3)
        ' The box count is unchanged by the unasked move.
        Assert.That(Boxes.Count, [Is].EqualTo(2))
        ' Space 1 was shared by Huber and Maier. Maier takes free space 3 alone and Huber stays on
        ' 1.
        Assert.That(Users(), [Is].EqualTo("0:Schmid, Lisa|1:Huber, Karl|2:Berger, Eva|3:Maier, Anna"))
    End Sub

End Class
