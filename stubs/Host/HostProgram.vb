' Stand-in for the host program: how the host joins a plug-in, a project, a drawing and a data
' source. Tests start the plug-in through this class exactly as the program does.
Imports System.IO
Imports System.Reflection
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.PlugInLib
Imports ISH.Search
Imports ISH.XMLStructure
Imports ISH.XMLStructure.XMLDocument

Namespace HostStandIn

    Public Class HostProgram

        Public Const DefaultDataSourceName As String = "LROOE_SQLServer"

        Public ReadOnly Property PlugInPath As String
        Public ReadOnly Property DataSourceName As String
        Public ReadOnly Property ConnectionString As String
        Public ReadOnly Property Document As XMLDoc
        Public ReadOnly Property Manager As New PlugInManager()
        Public ReadOnly Property MainForm As New HostMainForm()
        Public ReadOnly Property Project As XMLProject
        Public ReadOnly Property PlugIn As AbstractPlugInUC
        Public ReadOnly Property ContainerForm As Form
        Public ReadOnly Property ContainerFormMenu As MenuStrip
        Public ReadOnly Property LastSearchResult As ISearchResultList

        Private m_Syncing As Boolean

        ''' <param name="plugInPath">GarlaRen.dll; default: beside the host program.</param>
        ''' <param name="drawing">the open drawing; default: demo-drawing.txt beside the host program.</param>
        ''' <param name="dataSourceName">the name the data source is registered under in the project.</param>
        ''' <param name="connectionString">default: ISHDataSource.ConnectionStringFromSetting (env ISH_DB).</param>
        Public Sub New(Optional plugInPath As String = Nothing, Optional drawing As XMLDoc = Nothing,
                       Optional dataSourceName As String = DefaultDataSourceName, Optional connectionString As String = Nothing)
            Me.PlugInPath = If(plugInPath, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GarlaRen.dll"))
            Document = If(drawing, DemoDrawing())
            Me.DataSourceName = dataSourceName
            Me.ConnectionString = If(connectionString, ISHDataSource.ConnectionStringFromSetting())
            AddHandler MainForm.lvElements.SelectedIndexChanged, AddressOf ElementList_SelectedIndexChanged
            AddHandler MainForm.cmdSearch.Click, AddressOf cmdSearch_Click
            AddHandler MainForm.dgSearchResult.CellDoubleClick, AddressOf SearchResult_DoubleClick
        End Sub

        Public Shared ReadOnly Property DemoDrawingPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "demo-drawing.txt")

        Public Shared Function DemoDrawing() As XMLDoc
            Return XMLDoc.Load(DemoDrawingPath)
        End Function

        ''' <summary>A drawing of these elements; each element's trade is read from its RKV id
        ''' (LLLLLL-OOO-GGG-TTT-NNN: characters 16-18).</summary>
        Public Shared Function DrawingOf(ParamArray rkvIds As String()) As XMLDoc
            Dim doc As New XMLDoc()
            For Each id As String In rkvIds
                doc.GraphDoc.GraphObjects.Add(New ISHGBase(id, CInt(id.Substring(15, 3))))
            Next
            Return doc
        End Function

        ''' <summary>The class of the assembly marked with PlugInInfoAttribute.</summary>
        Public Shared Function FindPlugInType(asm As Assembly) As Type
            For Each t As Type In asm.GetTypes()
                If t.IsClass AndAlso Not t.IsAbstract AndAlso t.GetCustomAttributes(GetType(PlugInInfoAttribute), False).Length > 0 Then Return t
            Next
            Return Nothing
        End Function

        ''' <summary>Opens the project (data source, drawing), shows the main window, creates the plug-in, shows it
        ''' in its container form as an MDI child, then calls XMLDocChanged and the data providers' PublishAll.</summary>
        Public Function Start() As AbstractPlugInUC
            _Project = New XMLProject()
            Project.DataSources.Add(DataSourceName, New ISHDataSource(ConnectionString))
            Project.ActiveDocument = Document
            XMLProject.Open(Project)
            FillElementList()
            AddHandler Document.SelectionChanged, AddressOf Document_SelectionChanged
            AddHandler Manager.InformationPublished, AddressOf Manager_InformationPublished
            MainForm.Show()

            ' Assemblies the plug-in names by name only (e.g. its resource reader) come from its own folder.
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveFromPlugInFolder
            Dim plugInType As Type = FindPlugInType(Assembly.LoadFrom(PlugInPath))
            If plugInType Is Nothing Then Throw New InvalidOperationException("Keine Klasse mit PlugInInfoAttribute in " & PlugInPath)
            Dim info As PlugInInfoAttribute = CType(plugInType.GetCustomAttributes(GetType(PlugInInfoAttribute), False)(0), PlugInInfoAttribute)

            _ContainerForm = New Form() With {.Text = info.Name, .MdiParent = MainForm, .StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0)}
            _ContainerFormMenu = New MenuStrip()
            ContainerFormMenu.Items.Add(info.Category)
            _PlugIn = CType(Activator.CreateInstance(plugInType), AbstractPlugInUC)
            PlugIn.PlugInManager = Manager
            PlugIn.ContainerForm = ContainerForm
            PlugIn.ContainerFormMenu = ContainerFormMenu
            PlugIn.Dock = DockStyle.Fill
            ContainerForm.Controls.Add(PlugIn)
            ContainerForm.Controls.Add(ContainerFormMenu)
            ContainerForm.MainMenuStrip = ContainerFormMenu
            Dim client As Size = MainForm.ClientSize
            ContainerForm.Size = New Size(client.Width - 350, client.Height - 10)
            ContainerForm.Show()
            Application.DoEvents()

            PlugIn.XMLDocChanged(Document)
            PublishAll()
            FillSearchParameters()
            Return PlugIn
        End Function

        ''' <summary>PublishAll of every registered data provider for the open drawing.</summary>
        Public Sub PublishAll()
            For Each provider As IElementsDataProvider In New List(Of IElementsDataProvider)(Manager.ElementsDataProviders.Values)
                If provider.SupportsPulishAll Then provider.PublishAll(Document)
            Next
        End Sub

        ''' <summary>Selects these drawing elements, as a user would in the drawing; the plug-in gets SelectedGraphElementsChanged.</summary>
        Public Sub SelectElements(ParamArray rkvIds As String())
            Document.SelectElements(rkvIds)
        End Sub

        ''' <summary>What is published for an element at the data collector address ("GarlaRen.LROOEDataCollector"); Nothing when nothing is.</summary>
        Public Function PublishedValues(rkvId As String, Optional address As String = "GarlaRen.LROOEDataCollector") As Dictionary(Of String, ISH.PropertyValue)
            Return Manager.GetPublished(address, rkvId)
        End Function

        ''' <summary>The first registered search provider (Nothing when none is).</summary>
        Public ReadOnly Property SearchProvider As SearchProviderBase
            Get
                For Each p As SearchProviderBase In Manager.SearchProviders.Values
                    Return p
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>A free search text: the provider's SearchStringMatchesSearchPattern names the parameter it
        ''' is for; Nothing when no provider recognises it.</summary>
        Public Function RunSearch(searchText As String) As ISearchResultList
            If SearchProvider Is Nothing Then Return Nothing
            Dim match As KeyValuePair(Of String, String()) = SearchProvider.SearchStringMatchesSearchPattern(searchText)
            If match.Key Is Nothing Then
                MainForm.lblStatus.Text = "Kein Suchmuster erkannt: " & searchText
                Return Nothing
            End If
            Return RunSearch(New Dictionary(Of String, String) From {{match.Key, searchText}})
        End Function

        ''' <summary>Search with values per parameter name (the others stay empty); the rows are shown in dgSearchResult.</summary>
        Public Function RunSearch(values As IDictionary(Of String, String)) As ISearchResultList
            If SearchProvider Is Nothing Then Return Nothing
            For Each p As ISearchParameter In SearchProvider.Parameters
                Dim v As String = Nothing
                p.Value = If(values.TryGetValue(p.Name, v), v, "")
            Next
            _LastSearchResult = SearchProvider.Search(SearchProvider.Parameters)
            ShowSearchResult(LastSearchResult)
            Return LastSearchResult
        End Function

        ''' <summary>Closes the plug-in's window and the main window.</summary>
        Public Sub Close()
            If Document IsNot Nothing Then RemoveHandler Document.SelectionChanged, AddressOf Document_SelectionChanged
            RemoveHandler Manager.InformationPublished, AddressOf Manager_InformationPublished
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveFromPlugInFolder
            If ContainerForm IsNot Nothing AndAlso Not ContainerForm.IsDisposed Then ContainerForm.Close()
            If Not MainForm.IsDisposed Then MainForm.Close()
        End Sub

        Private Function ResolveFromPlugInFolder(sender As Object, e As ResolveEventArgs) As Assembly
            Dim file As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(PlugInPath)), New AssemblyName(e.Name).Name & ".dll")
            If IO.File.Exists(file) Then Return Assembly.LoadFrom(file)
            Return Nothing
        End Function

        Private Sub FillElementList()
            MainForm.lvElements.Items.Clear()
            For Each g As ISHGBase In Document.GraphDoc.GraphObjects
                Dim item As New ListViewItem(New String() {g.RKVId, CStr(g.GewerkID), ""}) With {.Name = g.RKVId, .Tag = g}
                MainForm.lvElements.Items.Add(item)
            Next
        End Sub

        Private Sub ElementList_SelectedIndexChanged(sender As Object, e As EventArgs)
            If m_Syncing Then Return
            Dim ids As New List(Of String)
            For Each item As ListViewItem In MainForm.lvElements.SelectedItems
                ids.Add(item.Name)
            Next
            Document.SelectElements(ids)
        End Sub

        Private Sub Document_SelectionChanged(sender As Object, e As EventArgs)
            m_Syncing = True
            Try
                For Each item As ListViewItem In MainForm.lvElements.Items
                    item.Selected = Document.Selection.Contains(item.Tag)
                Next
            Finally
                m_Syncing = False
            End Try
            ShowPublished()
            If PlugIn IsNot Nothing Then PlugIn.SelectedGraphElementsChanged(Document.Selection)
        End Sub

        Private Sub Manager_InformationPublished(address As String, providerName As String, rkvId As String)
            If rkvId IsNot Nothing Then ShowPublished()
        End Sub

        ''' <summary>Count of published values per element in the list; all values of the selected elements in txtPublished.</summary>
        Private Sub ShowPublished()
            Dim text As New Text.StringBuilder()
            For Each item As ListViewItem In MainForm.lvElements.Items
                Dim count As Integer = 0
                For Each address As String In Manager.Published.Keys
                    Dim values As Dictionary(Of String, ISH.PropertyValue) = Manager.GetPublished(address, item.Name)
                    If values Is Nothing Then Continue For
                    count += values.Count
                    If item.Selected Then
                        text.AppendLine(item.Name & " [" & address & "]")
                        For Each v As ISH.PropertyValue In values.Values
                            text.AppendLine("  " & v.DisplayName & ": " & Convert.ToString(v.Value).Replace(vbCrLf, " / "))
                        Next
                    End If
                Next
                item.SubItems(2).Text = If(count = 0, "", CStr(count))
            Next
            MainForm.txtPublished.Text = text.ToString()
        End Sub

        Private Sub FillSearchParameters()
            MainForm.dgSearchParams.Rows.Clear()
            If SearchProvider Is Nothing Then Return
            For Each p As ISearchParameter In SearchProvider.Parameters
                If p.Visible Then MainForm.dgSearchParams.Rows(MainForm.dgSearchParams.Rows.Add(p.Caption, "")).Tag = p.Name
            Next
        End Sub

        Private Sub cmdSearch_Click(sender As Object, e As EventArgs)
            MainForm.lblStatus.Text = ""
            If MainForm.txtSearch.Text.Trim() <> "" Then
                RunSearch(MainForm.txtSearch.Text.Trim())
            Else
                Dim values As New Dictionary(Of String, String)
                For Each r As DataGridViewRow In MainForm.dgSearchParams.Rows
                    values(CStr(r.Tag)) = Convert.ToString(r.Cells(1).Value)
                Next
                RunSearch(values)
            End If
        End Sub

        Private Sub ShowSearchResult(result As ISearchResultList)
            Dim dt As New DataTable()
            For Each c As SearchResultColumn In result.Columns
                dt.Columns.Add(c.Caption)
            Next
            For Each entry As SearchResultEntryForDataRow In result.Entries
                Dim values As New List(Of Object)
                For Each c As SearchResultColumn In result.Columns
                    values.Add(entry.GetValue(c.Name))
                Next
                dt.Rows.Add(values.ToArray())
            Next
            MainForm.dgSearchResult.DataSource = dt
            MainForm.lblStatus.Text = result.Entries.Count & " Treffer (Doppelklick: zum Element)"
        End Sub

        ''' <summary>A double click on a result row goes to its element (selects it in the drawing).</summary>
        Private Sub SearchResult_DoubleClick(sender As Object, e As DataGridViewCellEventArgs)
            If LastSearchResult Is Nothing OrElse e.RowIndex < 0 Then Return
            Dim row As DataRow = CType(MainForm.dgSearchResult.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Dim routes As RKVElement() = LastSearchResult.Entries(row.Table.Rows.IndexOf(row)).Routes
            If routes IsNot Nothing AndAlso routes.Length > 0 Then SelectElements(routes(0).RKVId)
        End Sub

    End Class

End Namespace
