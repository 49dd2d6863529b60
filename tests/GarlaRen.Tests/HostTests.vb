Imports HostStandIn
Imports ISH.BLL.LROOE
Imports ISH.Search

''' <summary>What the host calls: the search provider (job 24), the data provider (job 25) and the selection in
''' the drawing reaching the plug-in.</summary>
<TestFixture>
Public Class HostTests
    Inherits PlugInTest

    ''' <summary>
    ''' Both elements are of kind 188 on the same floor. Initially only Elem1 is linked to a space;
    ''' Elem2 publishes nothing.
    ''' </summary>
    Private Const Elem1 As String = "100001-001-001-188-001"
    Private Const Elem2 As String = "100001-001-001-188-002"

    ''' <summary>The plug-in keeps its search provider for the whole process; a fresh host gets it registered again.</summary>
    Private Sub StartFresh()
        ' The instance is shared for the whole process. Clearing it makes Start register the
        ' provider with this host again.
        GarlaRen.ParkManSearchProvider.Instance = Nothing
        Start()
    End Sub

    Private Function Search(name As String, value As String) As ISearchResultList
        ' The search gets one named field, unlike the free-text RunSearch overload.
        Return Host.RunSearch(New Dictionary(Of String, String) From {{name, value}})
    End Function

    Private Shared Function Published(values As Dictionary(Of String, ISH.PropertyValue), key As String) As String
        ' A key that was not published throws here instead of returning empty.
        Return values(key).Value.ToString()
    End Function

    ''' <summary>Department 1 in attach mode, a right click on the space's row: the space menu is set up for it
    ''' (then closed again; its items keep their state).</summary>
    Private Sub SpaceMenu(pnum As Integer)
        Ctl(Of ComboBox)("cmbAbteilung").SelectedValue = 1
        Application.DoEvents()
        Dim grid As DataGridView = Ctl(Of DataGridView)("dgParkplatz")
        Dim rect As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("colPP_IDENT").Index, IndexOf(grid, "PNUM", pnum), False)
        ' The right click lands 5 pixels inside the cell. Closing the menu afterwards leaves
        ' Available and Text as the click set them.
        Raise(grid, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, rect.X + 5, rect.Y + 5, 0))
        Ctl(Of ContextMenuStrip)("cmsParkplatz").Close()
    End Sub

    <Test>
    Public Sub SearchProviderRegisteredOnceFindsSpacesByRkvIdNameAndPlate()
        StartFresh()
        ' A second Start without clearing Instance must not add a provider.
        Host.Start()
        Assert.That(Host.Manager.SearchProviders.Count, [Is].EqualTo(1), "a reopened plug-in registers no second one")
        Assert.That(Host.Manager.ElementsDataProviders.Count, [Is].EqualTo(1))
        ' A name or a bare property id as free text gives no list at all. A full element id, or a
        ' wildcard like "100001-*", does give one.
        Assert.That(Host.RunSearch("Maier"), [Is].Null)
        Assert.That(Host.RunSearch("100001"), [Is].Null)
        Dim byId As ISearchResultList = Host.RunSearch(Elem1)
        Assert.That(byId.Entries.Select(Function(e) e.GetValue("FNAM")), [Is].EquivalentTo({"Maier", "Huber"}))
        Assert.That(byId.Entries(0).Routes(0).RKVId, [Is].EqualTo(Elem1))
        Assert.That(Host.RunSearch("100001-*").Entries.Count, [Is].EqualTo(2))
        Dim byName As ISearchResultList = Search("FNAM", "maier")
        Assert.That(byName.Entries.Count, [Is].EqualTo(1))
        Assert.That(byName.Entries(0).GetValue("KLAPPE") & "|" & byName.Entries(0).GetValue("KENNZ") & "|" & byName.Entries(0).GetValue("BESCHRIFTUNG"),
                    [Is].EqualTo("1201|L 123 AB|P1"))
        ' A plate match with * on both sides finds only Huber's space.
        Dim byPlate As ISearchResultList = Search("KENNZ", "*456*")
        Assert.That(byPlate.Entries.Select(Function(e) e.GetValue("FNAM")), [Is].EqualTo({"Huber"}))
        Assert.That(Search("FNAM", "Berger").Entries, [Is].Empty, "a space without drawing link is not found")
    End Sub

    <Test>
    Public Sub SearchWithoutReadRightReturnsNoRows()
        StartFresh()
        ' A policy override for the property alone empties the result, without a box.
        LROOESecurityProvider.PolicyOverrides("Parkplatzmanagement|100001") = New LROOESecurityPolicy(False, True, 100)
        Assert.That(Host.RunSearch(Elem1).Entries, [Is].Empty, "no read right on the property")
        LROOESecurityProvider.AllowRead = False
        AnswerBoxes(DialogResult.OK)
        Assert.That(Host.RunSearch(Elem1).Entries, [Is].Empty)
        Assert.That(Boxes.Single(), Does.Contain("nicht die nötigen Rechte"))
        LROOESecurityProvider.Reset()
        AnswerBoxes(DialogResult.OK)
        ' The quote in the name would break an inlined literal. The count staying at 1 shows no
        ' error box came from it.
        Assert.That(Search("FNAM", "O'Maier").Entries, [Is].Empty, "values go as parameters")
        Assert.That(Boxes.Count, [Is].EqualTo(1), "no error")
    End Sub

    <Test>
    Public Sub PublishesEachLinkedSpaceToItsElementAndClearsItAgain()
        Start()
        Dim v As Dictionary(Of String, ISH.PropertyValue) = Host.PublishedValues(Elem1)
        Assert.That(Published(v, "PARKManPNum") & "|" & Published(v, "PARKManAbt") & "|" & Published(v, "PARKManTyp") & "|" &
                    Published(v, "Kennzeichen_01") & "|" & Published(v, "PARKManVersName"), [Is].EqualTo("1|VW|PKW|L|Bestand"))
        Assert.That(Host.PublishedValues(Elem2), [Is].Null)
        ' a space with users of two departments: each of its elements gets the departments and the marker
        Query("UPDATE T_FM_PARKPLATZ SET ABT_ID = 2 WHERE PNR = '1002'")
        Query("INSERT INTO T_FM_PARKPLATZ_ZUWEISUNG (VERSION_ID, PNUM, RKV_ID) VALUES (1, 3, '" & Elem2 & "')")
        Query("INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, IDENT, PNR) VALUES (1, 3, 2, 'Wagner, Maria', '1005')")
        Host.PublishAll()
        For Each element As String In {Elem1, Elem2}
            v = Host.PublishedValues(element)
            ' Each element gets the "**MB**" marker as its department, and the department list
            ' holds both TE and VW.
            Assert.That(Published(v, "PARKManAbt") & "|" & Published(v, "PARKManAbts"), Does.StartWith("**MB**|").And.Contain("TE").And.Contain("VW"), element)
        Next
        ' Removes Wagner's link and row again before the links are rewritten.
        Query("DELETE FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE PNUM = 3")
        Query("DELETE FROM T_FM_PARKPLATZ WHERE PNR = '1005'")
        ' the links change in the database; the host's PublishAll reads them from the drawing's elements
        Query("UPDATE T_FM_PARKPLATZ_ZUWEISUNG SET PNUM = 3, RKV_ID = '" & Elem2 & "'")
        Host.PublishAll()
        Assert.That(Host.PublishedValues(Elem1), [Is].Null)
        Assert.That(Published(Host.PublishedValues(Elem2), "PARKManNutzerMB"), [Is].EqualTo("Berger, Eva"))
        ' the user removed from the space: the element shows the free space
        AnswerBoxes(DialogResult.Yes)
        SpaceMenu(3)
        Ctl(Of ToolStripMenuItem)("cmsParkMainUserDel").PerformClick()
        Assert.That(Published(Host.PublishedValues(Elem2), "PARKManNutzerMB"), [Is].EqualTo("*** FREIER PP ***"))
        ' the link deleted: the element's entry is cleared
        SpaceMenu(3)
        Ctl(Of ToolStripMenuItem)("cmsRkvDel").PerformClick()
        Assert.That(Query("SELECT * FROM T_FM_PARKPLATZ_ZUWEISUNG").Rows, [Is].Empty)
        Assert.That(Host.PublishedValues(Elem2), [Is].Null)
    End Sub

    <Test>
    Public Sub PublishAllPublishesTheSpacesOfEveryGroupOfTheDrawing()
        Start()
        ' elements of a second floor and of a property whose id begins with a quote, each linked to a space
        Const Floor2 As String = "100001-001-002-188-001", Quoted As String = "'10001-001-001-188-001"
        ' Adds a second version for the quoted property. Its spaces use VERSION_ID 3 below.
        Query("INSERT INTO T_FM_VERSION (NAME, BESTAND, VERSION, RKV_ID, BER_ID) VALUES ('Bestand', true, 1, '''10001', 6)")
        Query("INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, IDENT, PNR) VALUES (3, 1, 1, 'Quote, Rosa', '2001')")
        Query("INSERT INTO T_FM_PARKPLATZ_ZUWEISUNG (VERSION_ID, PNUM, RKV_ID) VALUES (3, 1, '''10001-001-001-188-001'), (1, 3, '" & Floor2 & "')")
        For Each id As String In {Floor2, Quoted}
            ' Kind 188 objects are added to the drawing, so PublishAll finds these elements in it.
            Host.Document.GraphDoc.GraphObjects.Add(New ISH.ISH2DEngine.ISHGraphObjects.ISHGBase(id, 188))
        Next
        Host.PublishAll()
        Assert.That(Host.PublishedValues(Elem1), [Is].Not.Null, "the first group stays published")
        Assert.That(Published(Host.PublishedValues(Floor2), "PARKManNutzerMB"), [Is].EqualTo("Berger, Eva"))
        Assert.That(Published(Host.PublishedValues(Quoted), "PARKManNutzerMB"), [Is].EqualTo("Quote, Rosa"))
        ' all links gone: the next PublishAll clears the elements of every group
        Query("DELETE FROM T_FM_PARKPLATZ_ZUWEISUNG")
        Host.PublishAll()
        Assert.That({Elem1, Floor2, Quoted}.Select(Function(e) Host.PublishedValues(e)), Has.All.Null)
    End Sub

    <Test>
    Public Sub XMLDocChangedRefreshesTheView()
        Start()
        Ctl(Of ComboBox)("cmbAbteilung").SelectedValue = 1
        Application.DoEvents()
        Query("INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, PNR, DVERNR, IDENT, DSTNRK, DSTNRZK, PFREI) VALUES (1, 4, 1, '100001', '1004', '01', 'Gruber, Franz', 'A1', 'A1', false)")
        Dim demo = Host.Document
        ' A drawing of rooms has no spaces. Switching to it shows lblNoKeyData and publishes
        ' nothing.
        Dim rooms = HostProgram.DrawingOf("100001-001-001-001-001")
        Host.Project.ActiveDocument = rooms
        Host.PlugIn.XMLDocChanged(rooms)
        Assert.That(Ctl(Of Label)("lblNoKeyData").Visible, [Is].True)
        Assert.That(Host.PublishedValues(Elem1), [Is].Null, "nothing published for a drawing without spaces")
        Host.Project.ActiveDocument = demo
        ' Back on the demo drawing, the department stays 1 and the row inserted while away is now
        ' listed.
        Host.PlugIn.XMLDocChanged(demo)
        Assert.That(Ctl(Of Panel)("panMain").Visible, [Is].True)
        Assert.That(Ctl(Of ComboBox)("cmbAbteilung").SelectedValue, [Is].EqualTo(1))
        Assert.That(IndexOf(Ctl(Of DataGridView)("dgParkplatz"), "IDENT", "Gruber, Franz"), [Is].GreaterThanOrEqualTo(0))
        Assert.That(Host.PublishedValues(Elem1), [Is].Not.Null)
        ' an element with a short RKV id in the drawing: the spaces of the others are still published
        Query("UPDATE T_FM_PARKPLATZ SET IDENT = 'Maier, Anne' WHERE IDENT = 'Maier, Anna'")
        ' An element whose id is only "100001-001" is added. Elem1 still gets the renamed user.
        demo.GraphDoc.GraphObjects.Add(New ISH.ISH2DEngine.ISHGraphObjects.ISHGBase("100001-001", 188))
        Host.PlugIn.XMLDocChanged(demo)
        Assert.That(Published(Host.PublishedValues(Elem1), "PARKManNutzerMB"), Does.Contain("Maier, Anne"))
    End Sub

    <Test>
    Public Sub SelectionInTheDrawingReachesThePlugIn()
        Start()
        Host.SelectElements(Elem2)
        SpaceMenu(3)
        Dim add As ToolStripMenuItem = Ctl(Of ToolStripMenuItem)("cmsRkvAdd")
        ' With one kind 188 element selected, the link item offers it by id.
        Assert.That(add.Available AndAlso add.Text.EndsWith("(" & Elem2 & ")"), [Is].True)
        Host.SelectElements(Elem1, Elem2)
        SpaceMenu(3)
        Assert.That(add.Available, [Is].False, "two elements selected")
        Host.SelectElements("100001-001-001-001-001")
        SpaceMenu(3)
        Assert.That(add.Available, [Is].False, "a room is no parking object")
        ' The room in the selection is skipped and the single parking element, the 120 one, is
        ' offered.
        Host.SelectElements("100001-001-001-001-001", "100001-001-001-120-001")
        SpaceMenu(3)
        Assert.That(add.Available AndAlso add.Text.EndsWith("(100001-001-001-120-001)"), [Is].True)
    End Sub

End Class
