' Parking-space management plug-in control. The constructor resolves the security policy and data
' source. The Load handler then registers a data provider and a shared search provider with the
' plug-in manager, lays out the controls, fills initial data and enables import by security group
' level. The version combo box feeds VersionID, VersionBestand and the read/write permission
' properties, and the department combo box feeds AbtID. ShowScreen switches between the main panel
' and one error label.
Imports ISH.PlugInLib
Imports ISH.ISH2DEngine.ISHGraphObjects.ISHPrimitives.ISHGRectangle
Imports ISH.XMLStructure
Imports ISH.ISH2DEngine
Imports System.Data.OleDb
Imports ISH.ISH2DEngine.Utilities
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.RKVView
Imports ISH.Search
Imports ISH.PlugInLib.PlugIn3DManager
Imports ISH.BLL
Imports ISH.XMLStructure.XMLStruct
Imports ISH.BLL.Sharing
Imports ISH.XMLStructure.XMLProject


<PlugInInfoAttribute("Parkplatzmanagement", True, "Parkplatz", False), SecurityInfoAttribute("Parkplatzmanagement")> _
Partial Public Class ParkMain
    Inherits AbstractPlugInUC

    ''' <summary>
    ''' Resolved in the constructor from the active project using the DataSource setting, so it
    ''' already exists when Load passes it to both providers.
    ''' </summary>
    Private m_datasource As ISHDataSource


    Private Const SQL_DS_Name As String = "LROOE_SQLServer"

    ''' <summary>
    ''' Inherited policy for ProvidedName; it gates the import button and read access to inventory
    ''' versions.
    ''' </summary>
    Private m_SecPolicy As LROOESecurityPolicy

    Private m_DockContentHandler As WeifenLuo.WinFormsUI.Docking.DockContent
    Private m_ucAbtListEdit As ucAbtEdit


    Private m_FindPersForm As ISH.BLL.Forms.FIPAFindPers

    Private m_UID As Integer

    ''' <summary>
    ''' AllowWrite chooses between the inventory and planning policies depending on whether the
    ''' selected version is an inventory version.
    ''' </summary>
    Private m_SecPolicyBest As LROOESecurityPolicy
    Private m_SecPolicyPlan As LROOESecurityPolicy
    Private m_SecPolicyVers As LROOESecurityPolicy

    Public Const ProvidedName As String = "Parkplatzmanagement"
    Public Const ProvNameVersVW As String = "Parkplatzmanagement_Versionsverwaltung"
    Public Const ProvNameBestand As String = "Parkplatzmanagement_Bestand"
    Public Const ProvNamePlanung As String = "Parkplatzmanagement_Planung"
    Public Const DataCollectorAdress As String = "GarlaRen.LROOEDataCollector"

    Private m_EnableEvents As Boolean = True

    Private m_MitTip As Windows.Forms.ToolTip
    Private m_OldPoint As New Point(0, 0)

    Private m_LiegId As String
    Private m_ObjIds As String
    Private m_GeschossId As String
    Private m_SelectedParkplatz As ISHGraphObjects.ISHGBase

    'Quick fix for loading data twice after start of AutoCad
    Private m_LoadBestandsVersionFirstLoad As Boolean = True

    Private m_dtParkplatz As DataTable
    Private m_DSHColCount As Integer = 0

    Private m_parkplatztyp As DataTable
    Private m_pnrs As String

    Private Const ZustNutzer As String = "Zusätzlicher Nutzer..."
    Private Const AllUAbts As String = "(Alle Unterabteilungen)"

    Private m_ReportWindows As New Dictionary(Of Guid, LROOE.FReports)

    Private m_DataProvider As Parkplatzmanagement.PARKDataProvider

    Private m_Header As ucHeader
    Private m_PluginManager As PlugInManager

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        m_SecPolicy = LROOESecurityProvider.GetInheritedSecPolicy(ProvidedName)
        m_datasource = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
        Me.hlp.InitializeHelpNamespaceFromType(GetType(ParkMain))

    End Sub
    Private Sub ParkMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ContainerForm.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)

        ' Without a current user, m_UID keeps its default of 0.
        If LROOESecurityProvider.CurrentUser IsNot Nothing Then m_UID = LROOESecurityProvider.CurrentUser.ID

        ' Providers are registered before the controls are initialized and data is filled, so the
        ' data provider exists by the time FillInitData runs.
        RegisterProvider()
        RegisterSearchProvider()

        InitializeControlState()

        FillInitData()

        m_PluginManager = PlugInManager

        ' A lower group level means more rights: level 50 enables import, level 150 disables it.
        If m_SecPolicy.GroupLevel <= 100 Then
            cmdImport.Enabled = True
        Else
            cmdImport.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' The reserve button and the left button panel each grow by 50 pixels, and the panel moves 50
    ''' pixels left so its right edge stays put. For example, a panel at X=200 with width 100
    ''' becomes X=150 with width 150 and still ends at 300.
    ''' </summary>
    Private Sub LoadHeader()
        ' Add header UC
        m_Header = New ucHeader

        Me.panTop.Controls.Add(m_Header)

        m_Header.Title = ProvidedName
        m_Header.ShowReserve = True
        m_Header.CMDReserve.Text = "Parkplatzerhebung"
        m_Header.CMDReserve.Image = Me.imgButtons.Images.Item("35.ico")
        m_Header.CMDReserve.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        m_Header.CMDReserve.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        With m_Header.CMDReserve
            .Width = .Width + 50
        End With
        With m_Header.ButtonPanelLeft
            .Width = .Width + 50
        End With
        m_Header.ButtonPanelLeft.Location = New Point(m_Header.ButtonPanelLeft.Location.X - 50, m_Header.ButtonPanelLeft.Location.Y)

        AddHandler m_Header.HelpClicked, AddressOf cmdHelp_Click
        AddHandler m_Header.ReserveClicked, AddressOf cmdParkplatzerhebung_Click
        AddHandler m_Header.ReportClicked, AddressOf cmdReports_Click

        m_Header.Dock = DockStyle.Fill

    End Sub


    Private Sub RegisterProvider()
        m_DataProvider = New Parkplatzmanagement.PARKDataProvider(PlugInManager, m_datasource)
        ' Reopening the plug-in replaces the provider stored under the same name instead of adding
        ' a second entry for that key.
        If PlugInManager.ElementsDataProviders.ContainsKey(m_DataProvider.Name) Then
            PlugInManager.ElementsDataProviders.Item(m_DataProvider.Name) = m_DataProvider
        Else
            PlugInManager.ElementsDataProviders.Add(m_DataProvider.Name, m_DataProvider)
        End If
    End Sub

    Private Sub RegisterSearchProvider()
        ' The search provider is a shared instance created only once; later instances of this
        ' control reuse it and do not add it again.
        If (Not PlugInManager Is Nothing) AndAlso (ParkManSearchProvider.Instance Is Nothing) Then
            ParkManSearchProvider.Instance = New ParkManSearchProvider(m_datasource)
            PlugInManager.SearchProviders.Add(ParkManSearchProvider.Instance.Id, ParkManSearchProvider.Instance)
        End If
    End Sub

    Private Sub InitializeControlState()
        Me.BackColor = Color.White

        Me.ContainerFormMenu.Visible = False

        ' The host form's minimum size is this control's minimum plus 10 pixels wide and 30 pixels
        ' tall.
        ContainerForm.MinimumSize = New System.Drawing.Size(Me.MinimumSize.Width + 10, Me.MinimumSize.Height + 30)
        ContainerForm.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)

        ShowScreen(ErrScreenEnum.NoError)

        dgParkplatz.AutoGenerateColumns = False
        dgParkUser.AutoGenerateColumns = False
        dgParkUser.ShowCellToolTips = True
        ' Each grid is stretched to end 3 pixels above the label or button below it.
        dgParkUser.Height = lblZugew.Top - dgParkUser.Top - 3
        dgParkplatz.Height = cmdSaveParkGridChanges.Top - (dgParkplatz.Top + 3)


        ' The labels are centred horizontally with their top at half height. The division yields a
        ' Double that is rounded on conversion, so Width 801 with a 200-wide label gives 400.5 -
        ' 100 = 300.5, which rounds to 300.
        lblNoDataSource.Location = New Drawing.Point(Width / 2 - lblNoDataSource.Width / 2, Height / 2)
        lblNoDrawing.Location = New Drawing.Point(Width / 2 - lblNoDrawing.Width / 2, Height / 2)
        lblNoKeyData.Location = New Drawing.Point(Width / 2 - lblNoKeyData.Width / 2, Height / 2)

        cmbAbteilung.Focus()

    End Sub


    Private Sub ParkMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        lblNoDataSource.Location = New Drawing.Point(Width / 2 - lblNoDataSource.Width / 2, Height / 2)
        lblNoDrawing.Location = New Drawing.Point(Width / 2 - lblNoDrawing.Width / 2, Height / 2)
        lblNoKeyData.Location = New Drawing.Point(Width / 2 - lblNoKeyData.Width / 2, Height / 2)
        ' The department combo box fills the width up to 4 pixels left of the refresh button.
        cmbAbteilung.Width = cmdRefreshAbtList.Left - cmbAbteilung.Left - 4
    End Sub

    ''' <summary>
    ''' Everything is hidden first, so only the panel or label for the requested state ends up
    ''' visible. Any exception during layout is swallowed.
    ''' </summary>
    Private Sub ShowScreen(Err As ErrScreenEnum)
        lblNoDataSource.Visible = False
        lblNoDrawing.Visible = False
        lblNoKeyData.Visible = False
        panMain.Visible = False
        cmdVersion.Visible = False
        cmbVersion.Visible = False
        Try

            Select Case Err
                Case ErrScreenEnum.NoError
                    panMain.Visible = True
                    cmdVersion.Visible = True
                    cmbVersion.Visible = True
                    ' The main panel sits 2 pixels below the header and fills the rest of the
                    ' height. For example, Height 600 with a 40-pixel header gives Top 42 and
                    ' Height 558.
                    panMain.Top = panTop.Height + 2
                    panMain.Width = Width
                    panMain.Height = Height - panTop.Height - 2

                Case ErrScreenEnum.NoDataSource
                    lblNoDataSource.Visible = True

                Case ErrScreenEnum.NoDrawing
                    lblNoDrawing.Visible = True

                Case ErrScreenEnum.NoKeys
                    lblNoKeyData.Visible = True
            End Select
        Catch ex As Exception


        End Try
    End Sub


    ''' <summary>
    ''' Returns -1 when nothing or DBNull is selected; otherwise the selected value is converted
    ''' implicitly to Integer.
    ''' </summary>
    Public ReadOnly Property VersionID As Integer
        Get
            If cmbVersion.SelectedValue IsNot Nothing AndAlso Not IsDBNull(cmbVersion.SelectedValue) Then
                Return cmbVersion.SelectedValue
            Else
                Return -1
            End If

        End Get
    End Property

    ''' <summary>
    ''' Reads the BESTAND column of the selected row, so the version combo box must be bound to
    ''' DataRowView items that have that column.
    ''' </summary>
    Public ReadOnly Property VersionBestand As Boolean
        Get
            If cmbVersion.SelectedValue IsNot Nothing AndAlso Not IsDBNull(cmbVersion.SelectedValue) Then
                Return CType(cmbVersion.SelectedItem, DataRowView)("BESTAND")
            Else
                Return False
            End If

        End Get
    End Property

    Public ReadOnly Property AllowWrite As Boolean
        Get
            ' And/Or do not short-circuit, so both policies are always evaluated. An inventory
            ' version uses the inventory policy's write right, and any other version uses the
            ' planning policy's.
            Return (m_SecPolicyBest.AllowWrite And VersionBestand) Or (m_SecPolicyPlan.AllowWrite And Not VersionBestand)
        End Get
    End Property

    Public ReadOnly Property AllowRead As Boolean
        Get
            ' With no version selected (-1), reading is denied. Otherwise inventory versions use
            ' the inherited m_SecPolicy and other versions use the planning policy.
            If VersionID <> -1 Then
                Return (m_SecPolicy.AllowRead And VersionBestand) Or (m_SecPolicyPlan.AllowRead And Not VersionBestand)
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property AbtID As Integer
        Get
            ' Nothing, DBNull and a selected value of -1 all map to -1.
            If cmbAbteilung.SelectedValue IsNot Nothing AndAlso Not IsDBNull(cmbAbteilung.SelectedValue) _
            AndAlso cmbAbteilung.SelectedValue <> -1 Then
                Return cmbAbteilung.SelectedValue
            Else
                Return -1
            End If

        End Get
    End Property

End Class
