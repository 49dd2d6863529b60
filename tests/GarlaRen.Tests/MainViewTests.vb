Imports HostStandIn

''' <summary>The main view as the host opens it (job 1).</summary>
<TestFixture>
Public Class MainViewTests
    Inherits PlugInTest

    <Test>
    Public Sub OpensOnTheDrawingWithVersionDepartmentAndSpaces()
        Start()
        Dim cmbVersion As ComboBox = Ctl(Of ComboBox)("cmbVersion")
        Assert.That(cmbVersion.Text, Does.StartWith("Bestand"))
        Dim cmbAbteilung As ComboBox = Ctl(Of ComboBox)("cmbAbteilung")
        cmbAbteilung.SelectedValue = 1
        Application.DoEvents()
        Dim grid As DataGridView = Ctl(Of DataGridView)("dgParkplatz")
        Assert.That(IndexOf(grid, "IDENT", "Berger, Eva"), [Is].GreaterThanOrEqualTo(0))
    End Sub

End Class
