' Stand-in for the host: the plug-in library (namespace ISH.PlugInLib) - the base class of a plug-in
' view, the plug-in manager that keeps registered providers and published values, the plug-in
' attributes and the header bar with the help / report / reserve buttons.
Imports ISH.XMLStructure
Imports ISH.Search

Namespace ISH.PlugInLib

    ''' <summary>Base of a plug-in view. The host sets ContainerForm, ContainerFormMenu and PlugInManager before showing it.</summary>
    Public Class AbstractPlugInUC
        Inherits UserControl

        Public Property ContainerForm As Form
        Public Property ContainerFormMenu As MenuStrip
        Public Property PlugInManager As PlugInManager

        ''' <summary>Called by the host when the open drawing changes (and once at the start).</summary>
        Public Overridable Sub XMLDocChanged(CurrXMLDoc As XMLDocument.XMLDoc)
        End Sub

        ''' <summary>Called by the host when the selection in the drawing changes.</summary>
        Public Overridable Sub SelectedGraphElementsChanged(Elements As ISH.ISHCollections.ISHHashArrayList)
        End Sub

    End Class

    ''' <summary>Keeps what plug-ins register and publish.</summary>
    Public Class PlugInManager

        Public ReadOnly Property ElementsDataProviders As New Dictionary(Of String, IElementsDataProvider)
        Public ReadOnly Property SearchProviders As New Dictionary(Of Guid, SearchProviderBase)

        ''' <summary>Published values: address -> RKV id -> values of that element.</summary>
        Public ReadOnly Property Published As New Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, PropertyValue)))

        ''' <summary>Raised after every PublishInformation (rkvId Nothing = "refresh everything at this address").</summary>
        Public Event InformationPublished(address As String, providerName As String, rkvId As String)

        ''' <summary>Keeps the values of an element at an address; Nothing as values clears the element's entry.</summary>
        Public Sub PublishInformation(address As String, providerName As String, rkvId As String, values As Dictionary(Of String, PropertyValue))
            If rkvId IsNot Nothing Then
                If Not Published.ContainsKey(address) Then Published.Add(address, New Dictionary(Of String, Dictionary(Of String, PropertyValue)))
                If values Is Nothing Then
                    Published(address).Remove(rkvId)
                Else
                    Published(address)(rkvId) = New Dictionary(Of String, PropertyValue)(values)
                End If
            End If
            RaiseEvent InformationPublished(address, providerName, rkvId)
        End Sub

        ''' <summary>The values published for an element at an address; Nothing when there are none.</summary>
        Public Function GetPublished(address As String, rkvId As String) As Dictionary(Of String, PropertyValue)
            Dim perElement As Dictionary(Of String, Dictionary(Of String, PropertyValue)) = Nothing
            Dim values As Dictionary(Of String, PropertyValue) = Nothing
            If Published.TryGetValue(address, perElement) Then perElement.TryGetValue(rkvId, values)
            Return values
        End Function

        ''' <summary>Folder of the report templates: env ISH_REPORTS_PATH, else "Reports" beside the program.</summary>
        Public Shared Property ReportsPath As String = If(Environment.GetEnvironmentVariable("ISH_REPORTS_PATH"),
            IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports"))

        ''' <summary>The topic last asked for by ShowHelp.</summary>
        Public Shared Property LastHelpUrl As String

        ''' <summary>Shows the help topic plainly: a message box with its address.</summary>
        Public Shared Sub ShowHelp(parent As Control, url As String)
            LastHelpUrl = url
            MsgBox("Hilfethema:" & vbCrLf & url, MsgBoxStyle.Information, "Hilfe")
        End Sub

    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute

        Public ReadOnly Property Name As String
        Public ReadOnly Property Flag1 As Boolean
        Public ReadOnly Property Category As String
        Public ReadOnly Property Flag2 As Boolean

        Public Sub New(name As String, flag1 As Boolean, category As String, flag2 As Boolean)
            Me.Name = name
            Me.Flag1 = flag1
            Me.Category = category
            Me.Flag2 = flag2
        End Sub

    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute

        Public ReadOnly Property Name As String

        Public Sub New(name As String)
            Me.Name = name
        End Sub

    End Class

    ''' <summary>Header bar of a plug-in: title on the left, buttons (reserve, report, help) on the right.</summary>
    Public Class ucHeader
        Inherits UserControl

        Private ReadOnly lblTitle As New Label()
        Private ReadOnly panButtons As New Panel()
        Private ReadOnly m_Reserve As New Button()
        Private ReadOnly m_Report As New Button()
        Private ReadOnly m_Help As New Button()

        Public Event HelpClicked As EventHandler
        Public Event ReportClicked As EventHandler
        Public Event ReserveClicked As EventHandler

        Public Sub New()
            Height = 36
            lblTitle.Name = "lblTitle"
            lblTitle.Dock = DockStyle.Fill
            lblTitle.TextAlign = ContentAlignment.MiddleLeft
            lblTitle.Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
            SetButton(m_Reserve, "cmdReserve", "Reservieren", 100)
            SetButton(m_Report, "cmdReport", "Berichte", 80)
            SetButton(m_Help, "cmdHelp", "Hilfe", 60)
            panButtons.Name = "panButtons"
            panButtons.Size = New Size(240, 32)
            panButtons.Location = New Point(Width - panButtons.Width - 2, 2)
            panButtons.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            ' Docked Right: the last added is docked first, so reserve, report, help run from left to right.
            panButtons.Controls.AddRange(New Control() {m_Reserve, m_Report, m_Help})
            Controls.Add(panButtons)
            Controls.Add(lblTitle)
            AddHandler m_Help.Click, Sub(s, e) RaiseEvent HelpClicked(Me, e)
            AddHandler m_Report.Click, Sub(s, e) RaiseEvent ReportClicked(Me, e)
            AddHandler m_Reserve.Click, Sub(s, e) RaiseEvent ReserveClicked(Me, e)
        End Sub

        Private Shared Sub SetButton(b As Button, name As String, text As String, width As Integer)
            b.Name = name
            b.Text = text
            b.Width = width
            b.Dock = DockStyle.Right
        End Sub

        Public Property Title As String
            Get
                Return lblTitle.Text
            End Get
            Set(value As String)
                lblTitle.Text = value
            End Set
        End Property

        Public Property ShowReserve As Boolean
            Get
                Return m_Reserve.Visible
            End Get
            Set(value As Boolean)
                m_Reserve.Visible = value
            End Set
        End Property

        Public Property EnableReports As Boolean
            Get
                Return m_Report.Enabled
            End Get
            Set(value As Boolean)
                m_Report.Enabled = value
            End Set
        End Property

        Public ReadOnly Property CMDReserve As Button
            Get
                Return m_Reserve
            End Get
        End Property

        Public ReadOnly Property ButtonPanelLeft As Panel
            Get
                Return panButtons
            End Get
        End Property

    End Class

End Namespace
