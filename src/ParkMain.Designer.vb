Partial Class ParkMain
    Inherits ISH.PlugInLib.AbstractPlugInUC

    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents cmbAbteilung As System.Windows.Forms.ComboBox
    Friend WithEvents cmd_AbtAdd As System.Windows.Forms.Button
    Friend WithEvents cmbVersion As System.Windows.Forms.ComboBox
    Friend WithEvents dgParkUser As ISH.ISH_DataGridView
    Friend WithEvents dgParkplatz As ISH.ISH_DataGridView
    Friend WithEvents cmdPTypeAdd As System.Windows.Forms.Button
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents cmdVersion As System.Windows.Forms.Button
    Friend WithEvents cmsParkplatz As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsParkMainUserDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblZugew As System.Windows.Forms.Label
    Friend WithEvents lblNoAbt As System.Windows.Forms.Label
    Friend WithEvents lblNoDrawing As System.Windows.Forms.Label
    Friend WithEvents lblNoKeyData As System.Windows.Forms.Label
    Friend WithEvents lblNoDataSource As System.Windows.Forms.Label
    Friend WithEvents cmdRefreshAbtList As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsRkvAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRkvDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSepDeleteParkplatz As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLabel3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsParkplatzSuchen As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents toolRaum As ISH.ISHToolStrip
    Friend WithEvents tscUAbtFilter As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbEnableFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmbUAbtParkUser As System.Windows.Forms.ComboBox
    Friend WithEvents chkOnlyZugew As System.Windows.Forms.CheckBox
    Friend WithEvents colPL_ParkUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents panRight As System.Windows.Forms.Panel
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsbNutzerEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbParkAttach As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdCancelParkGridChanges As System.Windows.Forms.Button
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents cmdSaveParkGridChanges As System.Windows.Forms.Button
    Friend WithEvents mnuLabel2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLabel1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFindPerson As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tsbColumnOptions As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuShowOptionalFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkAskMove As System.Windows.Forms.ToolStripMenuItem

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbVersion = New System.Windows.Forms.ComboBox()
        Me.cmdVersion = New System.Windows.Forms.Button()
        Me.chkAbt = New System.Windows.Forms.CheckBox()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdUpdateIPA = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbAbteilung = New System.Windows.Forms.ComboBox()
        Me.cmdRefreshAbtList = New System.Windows.Forms.Button()
        Me.cmd_AbtAdd = New System.Windows.Forms.Button()
        Me.cmdPTypeAdd = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.splMain = New System.Windows.Forms.SplitContainer()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.cmbUAbtParkUser = New System.Windows.Forms.ComboBox()
        Me.chkOnlyZugew = New System.Windows.Forms.CheckBox()
        Me.dgParkUser = New ISH.ISH_DataGridView()
        Me.colPL_ParkUser = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblZugew = New System.Windows.Forms.Label()
        Me.cmdFindPerson = New System.Windows.Forms.Button()
        Me.panRight = New System.Windows.Forms.Panel()
        Me.toolRaum = New ISH.ISHToolStrip()
        Me.tsbNutzerEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbParkAttach = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscUAbtFilter = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbEnableFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsbColumnOptions = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnuShowOptionalFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkAskMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgParkplatz = New ISH.ISH_DataGridView()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPP_Pnum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_Parktyp = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colPP_ParkBez = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_RKVID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_IDENT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_UAbt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_Bemerk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKZ2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKZ3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_DSTNRK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_DSTNRZK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AbwVon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AbwBis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPP_Fill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdSaveParkGridChanges = New System.Windows.Forms.Button()
        Me.cmdCancelParkGridChanges = New System.Windows.Forms.Button()
        Me.lblNoAbt = New System.Windows.Forms.Label()
        Me.lblNoDrawing = New System.Windows.Forms.Label()
        Me.lblNoKeyData = New System.Windows.Forms.Label()
        Me.lblNoDataSource = New System.Windows.Forms.Label()
        Me.cmsParkplatz = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLabel1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsParkMainUserDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSharingUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLabel2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRkvAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRkvDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsParkplatzShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuChangeAbt = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSepDeleteParkplatz = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsDeleteParkplatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLabel3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsParkplatzSuchen = New System.Windows.Forms.ToolStripTextBox()
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAbtVerwalten = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAbtEditLabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbtEditCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuMultiEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuTextUAbt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTextBemerkung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTextCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.hlp = New ISH.BLL.ISHHelpProvider()
        Me.panMain.SuspendLayout()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.panLeft.SuspendLayout()
        CType(Me.dgParkUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panRight.SuspendLayout()
        Me.toolRaum.SuspendLayout()
        CType(Me.dgParkplatz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsParkplatz.SuspendLayout()
        Me.cmnuAbtVerwalten.SuspendLayout()
        Me.cmnuMultiEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop: the header (ucHeader) is added in LoadHeader
        '
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(900, 60)
        '
        'panMain: version / department bar above splMain
        '
        Me.panMain.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.cmbVersion, Me.cmdVersion, Me.chkAbt, Me.cmdImport, Me.cmdUpdateIPA, Me.Label3, Me.cmbAbteilung, Me.cmdRefreshAbtList, Me.cmd_AbtAdd, Me.cmdPTypeAdd, Me.Panel1, Me.splMain})
        Me.panMain.Location = New System.Drawing.Point(0, 62)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(900, 588)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Version:"
        Me.cmbVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion.Location = New System.Drawing.Point(75, 5)
        Me.cmbVersion.Name = "cmbVersion"
        Me.cmbVersion.Size = New System.Drawing.Size(220, 21)
        Me.cmdVersion.Location = New System.Drawing.Point(300, 4)
        Me.cmdVersion.Name = "cmdVersion"
        Me.cmdVersion.Size = New System.Drawing.Size(100, 23)
        Me.cmdVersion.Text = "Versionen..."
        Me.chkAbt.AutoSize = True
        Me.chkAbt.Location = New System.Drawing.Point(410, 7)
        Me.chkAbt.Name = "chkAbt"
        Me.chkAbt.Text = "Nur belegte Abteilungen"
        Me.cmdImport.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdImport.Enabled = False
        Me.cmdImport.Location = New System.Drawing.Point(690, 4)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(100, 23)
        Me.cmdImport.Text = "Import..."
        Me.cmdUpdateIPA.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdUpdateIPA.Location = New System.Drawing.Point(795, 4)
        Me.cmdUpdateIPA.Name = "cmdUpdateIPA"
        Me.cmdUpdateIPA.Size = New System.Drawing.Size(100, 23)
        Me.cmdUpdateIPA.Text = "IPA-Abgleich..."
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Abteilung:"
        Me.cmbAbteilung.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmbAbteilung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAbteilung.Location = New System.Drawing.Point(75, 33)
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Size = New System.Drawing.Size(501, 21)
        Me.cmdRefreshAbtList.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdRefreshAbtList.Location = New System.Drawing.Point(580, 32)
        Me.cmdRefreshAbtList.Name = "cmdRefreshAbtList"
        Me.cmdRefreshAbtList.Size = New System.Drawing.Size(105, 23)
        Me.cmdRefreshAbtList.Text = "Aktualisieren"
        Me.cmd_AbtAdd.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmd_AbtAdd.Location = New System.Drawing.Point(690, 32)
        Me.cmd_AbtAdd.Name = "cmd_AbtAdd"
        Me.cmd_AbtAdd.Size = New System.Drawing.Size(100, 23)
        Me.cmd_AbtAdd.Text = "Abteilungen..."
        Me.cmdPTypeAdd.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdPTypeAdd.Location = New System.Drawing.Point(795, 32)
        Me.cmdPTypeAdd.Name = "cmdPTypeAdd"
        Me.cmdPTypeAdd.Size = New System.Drawing.Size(100, 23)
        Me.cmdPTypeAdd.Text = "Parkplatztypen..."
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(900, 1)
        '
        'splMain: persons (panLeft) | parking spaces (panRight)
        '
        Me.splMain.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.splMain.Location = New System.Drawing.Point(0, 64)
        Me.splMain.Name = "splMain"
        Me.splMain.Panel1.Controls.Add(Me.panLeft)
        Me.splMain.Panel2.Controls.Add(Me.panRight)
        Me.splMain.Panel2.Controls.Add(Me.lblNoAbt)
        Me.splMain.Size = New System.Drawing.Size(900, 524)
        Me.splMain.SplitterDistance = 260
        Me.panLeft.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbUAbtParkUser, Me.chkOnlyZugew, Me.dgParkUser, Me.lblZugew, Me.cmdFindPerson})
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(260, 524)
        Me.cmbUAbtParkUser.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmbUAbtParkUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUAbtParkUser.Location = New System.Drawing.Point(3, 3)
        Me.cmbUAbtParkUser.Name = "cmbUAbtParkUser"
        Me.cmbUAbtParkUser.Size = New System.Drawing.Size(254, 21)
        Me.chkOnlyZugew.AutoSize = True
        Me.chkOnlyZugew.Checked = True
        Me.chkOnlyZugew.Location = New System.Drawing.Point(3, 29)
        Me.chkOnlyZugew.Name = "chkOnlyZugew"
        Me.chkOnlyZugew.Text = "Nur zugewiesene Nutzer"
        Me.dgParkUser.AllowUserToAddRows = False
        Me.dgParkUser.AllowUserToDeleteRows = False
        Me.dgParkUser.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgParkUser.AutoGenerateColumns = False
        Me.dgParkUser.Columns.Add(Me.colPL_ParkUser)
        Me.dgParkUser.Location = New System.Drawing.Point(3, 52)
        Me.dgParkUser.MultiSelect = False
        Me.dgParkUser.Name = "dgParkUser"
        Me.dgParkUser.ReadOnly = True
        Me.dgParkUser.RowHeadersVisible = False
        Me.dgParkUser.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgParkUser.Size = New System.Drawing.Size(254, 415)
        Me.colPL_ParkUser.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPL_ParkUser.DataPropertyName = "MNAME"
        Me.colPL_ParkUser.HeaderText = "Personen"
        Me.colPL_ParkUser.Name = "colPL_ParkUser"
        Me.colPL_ParkUser.ReadOnly = True
        Me.lblZugew.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblZugew.Location = New System.Drawing.Point(3, 471)
        Me.lblZugew.Name = "lblZugew"
        Me.lblZugew.Size = New System.Drawing.Size(254, 18)
        Me.lblZugew.Text = "Grün: mit Parkplatz, Orange: Parkplatz 0"
        Me.cmdFindPerson.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdFindPerson.Location = New System.Drawing.Point(3, 494)
        Me.cmdFindPerson.Name = "cmdFindPerson"
        Me.cmdFindPerson.Size = New System.Drawing.Size(254, 24)
        Me.cmdFindPerson.Text = "Person suchen..."
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.dgParkplatz)
        Me.panRight.Controls.Add(Me.cmdSaveParkGridChanges)
        Me.panRight.Controls.Add(Me.cmdCancelParkGridChanges)
        Me.panRight.Controls.Add(Me.toolRaum)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(636, 524)
        Me.toolRaum.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNutzerEdit, Me.tsbParkAttach, Me.ToolStripSeparator4, Me.tscUAbtFilter, Me.tsbEnableFilter, Me.tsbColumnOptions})
        Me.toolRaum.Name = "toolRaum"
        Me.tsbNutzerEdit.Name = "tsbNutzerEdit"
        Me.tsbNutzerEdit.Text = "Nutzer bearbeiten"
        Me.tsbParkAttach.Checked = True
        Me.tsbParkAttach.Name = "tsbParkAttach"
        Me.tsbParkAttach.Text = "Parkplätze zuweisen"
        Me.tscUAbtFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscUAbtFilter.Name = "tscUAbtFilter"
        Me.tsbEnableFilter.CheckOnClick = True
        Me.tsbEnableFilter.Name = "tsbEnableFilter"
        Me.tsbEnableFilter.Text = "Filter"
        Me.tsbColumnOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowOptionalFields, Me.chkAskMove})
        Me.tsbColumnOptions.Name = "tsbColumnOptions"
        Me.tsbColumnOptions.Text = "Optionen"
        Me.mnuShowOptionalFields.CheckOnClick = True
        Me.mnuShowOptionalFields.Name = "mnuShowOptionalFields"
        Me.mnuShowOptionalFields.Text = "Zusatzfelder anzeigen"
        Me.chkAskMove.Checked = True
        Me.chkAskMove.CheckOnClick = True
        Me.chkAskMove.Name = "chkAskMove"
        Me.chkAskMove.Text = "Vor dem Verschieben fragen"
        '
        'dgParkplatz: colSelected first and unbound; DSH columns are inserted at position 6
        '
        Me.dgParkplatz.AllowDrop = True
        Me.dgParkplatz.AllowUserToAddRows = False
        Me.dgParkplatz.AllowUserToDeleteRows = False
        Me.dgParkplatz.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgParkplatz.AutoGenerateColumns = False
        Me.dgParkplatz.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelected, Me.colPP_Pnum, Me.colPP_Parktyp, Me.colPP_ParkBez, Me.colPP_RKVID, Me.colPP_IDENT, Me.colPP_UAbt, Me.colPP_Bemerk, Me.colKZ, Me.colKZ2, Me.colKZ3, Me.colPP_DSTNRK, Me.colPP_DSTNRZK, Me.AbwVon, Me.AbwBis, Me.colPP_Fill})
        Me.dgParkplatz.Location = New System.Drawing.Point(3, 28)
        Me.dgParkplatz.Name = "dgParkplatz"
        Me.dgParkplatz.RowHeadersVisible = False
        Me.dgParkplatz.Size = New System.Drawing.Size(630, 462)
        Me.colSelected.HeaderText = ""
        Me.colSelected.Name = "colSelected"
        Me.colSelected.Width = 25
        Me.colPP_Pnum.DataPropertyName = "PNUM"
        Me.colPP_Pnum.HeaderText = "Nr."
        Me.colPP_Pnum.Name = "colPP_Pnum"
        Me.colPP_Pnum.ReadOnly = True
        Me.colPP_Pnum.Width = 45
        Me.colPP_Parktyp.DataPropertyName = "TYP"
        Me.colPP_Parktyp.HeaderText = "Typ"
        Me.colPP_Parktyp.Name = "colPP_Parktyp"
        Me.colPP_Parktyp.Width = 110
        Me.colPP_ParkBez.DataPropertyName = "BEZ"
        Me.colPP_ParkBez.HeaderText = "Bezeichnung"
        Me.colPP_ParkBez.Name = "colPP_ParkBez"
        Me.colPP_RKVID.DataPropertyName = "RKV_ID"
        Me.colPP_RKVID.HeaderText = "Element"
        Me.colPP_RKVID.Name = "colPP_RKVID"
        Me.colPP_RKVID.ReadOnly = True
        Me.colPP_RKVID.Visible = False
        Me.colPP_RKVID.Width = 150
        Me.colPP_IDENT.DataPropertyName = "IDENT"
        Me.colPP_IDENT.HeaderText = "Nutzer"
        Me.colPP_IDENT.Name = "colPP_IDENT"
        Me.colPP_IDENT.ReadOnly = True
        Me.colPP_IDENT.Width = 160
        Me.colPP_UAbt.DataPropertyName = "UABTEILUNG"
        Me.colPP_UAbt.HeaderText = "Unterabteilung"
        Me.colPP_UAbt.Name = "colPP_UAbt"
        Me.colPP_UAbt.ReadOnly = True
        Me.colPP_Bemerk.DataPropertyName = "BEMERKUNG"
        Me.colPP_Bemerk.HeaderText = "Bemerkung"
        Me.colPP_Bemerk.Name = "colPP_Bemerk"
        Me.colPP_Bemerk.ReadOnly = True
        Me.colPP_Bemerk.Visible = False
        Me.colKZ.DataPropertyName = "KENNZ01"
        Me.colKZ.HeaderText = "Kennz. 1"
        Me.colKZ.Name = "colKZ"
        Me.colKZ2.DataPropertyName = "KENNZ02"
        Me.colKZ2.HeaderText = "Kennz. 2"
        Me.colKZ2.Name = "colKZ2"
        Me.colKZ3.DataPropertyName = "KENNZ03"
        Me.colKZ3.HeaderText = "Kennz. 3"
        Me.colKZ3.Name = "colKZ3"
        Me.colPP_DSTNRK.DataPropertyName = "DSTNRZK_BE"
        Me.colPP_DSTNRK.HeaderText = "Dienststelle"
        Me.colPP_DSTNRK.Name = "colPP_DSTNRK"
        Me.colPP_DSTNRK.ReadOnly = True
        Me.colPP_DSTNRK.Visible = False
        Me.colPP_DSTNRZK.DataPropertyName = "DSTNRZK_IPA"
        Me.colPP_DSTNRZK.HeaderText = "Dienststelle (IPA)"
        Me.colPP_DSTNRZK.Name = "colPP_DSTNRZK"
        Me.colPP_DSTNRZK.ReadOnly = True
        Me.colPP_DSTNRZK.Visible = False
        Me.AbwVon.DataPropertyName = "ABWVON"
        Me.AbwVon.HeaderText = "Abwesend von"
        Me.AbwVon.Name = "AbwVon"
        Me.AbwVon.ReadOnly = True
        Me.AbwBis.DataPropertyName = "ABWBIS"
        Me.AbwBis.HeaderText = "Abwesend bis"
        Me.AbwBis.Name = "AbwBis"
        Me.AbwBis.ReadOnly = True
        Me.colPP_Fill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPP_Fill.HeaderText = ""
        Me.colPP_Fill.Name = "colPP_Fill"
        Me.colPP_Fill.ReadOnly = True
        Me.cmdSaveParkGridChanges.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdSaveParkGridChanges.Enabled = False
        Me.cmdSaveParkGridChanges.Location = New System.Drawing.Point(428, 494)
        Me.cmdSaveParkGridChanges.Name = "cmdSaveParkGridChanges"
        Me.cmdSaveParkGridChanges.Size = New System.Drawing.Size(100, 24)
        Me.cmdSaveParkGridChanges.Text = "Speichern"
        Me.cmdCancelParkGridChanges.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdCancelParkGridChanges.Enabled = False
        Me.cmdCancelParkGridChanges.Location = New System.Drawing.Point(533, 494)
        Me.cmdCancelParkGridChanges.Name = "cmdCancelParkGridChanges"
        Me.cmdCancelParkGridChanges.Size = New System.Drawing.Size(100, 24)
        Me.cmdCancelParkGridChanges.Text = "Verwerfen"
        '
        'Labels of the error screens and of "no department"
        '
        Me.lblNoAbt.AutoSize = True
        Me.lblNoAbt.Location = New System.Drawing.Point(20, 20)
        Me.lblNoAbt.Name = "lblNoAbt"
        Me.lblNoAbt.Text = "Bitte eine Abteilung wählen."
        Me.lblNoDrawing.AutoSize = True
        Me.lblNoDrawing.Name = "lblNoDrawing"
        Me.lblNoDrawing.Text = "Keine Zeichnung geladen."
        Me.lblNoDrawing.Visible = False
        Me.lblNoKeyData.AutoSize = True
        Me.lblNoKeyData.Name = "lblNoKeyData"
        Me.lblNoKeyData.Text = "Die Zeichnung enthält keine Schlüsseldaten."
        Me.lblNoKeyData.Visible = False
        Me.lblNoDataSource.AutoSize = True
        Me.lblNoDataSource.Name = "lblNoDataSource"
        Me.lblNoDataSource.Text = "Keine Datenquelle gefunden."
        Me.lblNoDataSource.Visible = False
        '
        'cmsParkplatz: menu of a parking space (attach mode)
        '
        Me.cmsParkplatz.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLabel1, Me.ToolStripSeparator1, Me.cmsParkMainUserDel, Me.mnuSharingUser, Me.mnuClearAll, Me.ToolStripSeparator2, Me.mnuLabel2, Me.cmsRkvAdd, Me.cmsRkvDel, Me.cmsParkplatzShow, Me.ToolStripSeparator5, Me.mnuChangeAbt, Me.cmsSepDeleteParkplatz, Me.cmsDeleteParkplatz, Me.ToolStripSeparator8, Me.mnuLabel3, Me.cmsParkplatzSuchen, Me.mnuCancel})
        Me.cmsParkplatz.Name = "cmsParkplatz"
        Me.mnuLabel1.Enabled = False
        Me.mnuLabel1.Name = "mnuLabel1"
        Me.mnuLabel1.Text = "Nutzer löschen:"
        Me.cmsParkMainUserDel.Name = "cmsParkMainUserDel"
        Me.cmsParkMainUserDel.Text = "Nutzer"
        Me.mnuSharingUser.Name = "mnuSharingUser"
        Me.mnuSharingUser.Text = "Sharing-Nutzer löschen"
        Me.mnuClearAll.Name = "mnuClearAll"
        Me.mnuClearAll.Text = "Alle Nutzer entfernen"
        Me.mnuLabel2.Enabled = False
        Me.mnuLabel2.Name = "mnuLabel2"
        Me.mnuLabel2.Text = "Zuweisung:"
        Me.cmsRkvAdd.Name = "cmsRkvAdd"
        Me.cmsRkvAdd.Text = "Aktuell ausgew. Parkplatz zuweisen"
        Me.cmsRkvDel.Name = "cmsRkvDel"
        Me.cmsRkvDel.Text = "Parkplatzuweisung löschen"
        Me.cmsParkplatzShow.Name = "cmsParkplatzShow"
        Me.cmsParkplatzShow.Text = "Parkplatz anzeigen"
        Me.mnuChangeAbt.Name = "mnuChangeAbt"
        Me.mnuChangeAbt.Text = "Abteilung ändern..."
        Me.cmsSepDeleteParkplatz.Name = "cmsSepDeleteParkplatz"
        Me.cmsDeleteParkplatz.Name = "cmsDeleteParkplatz"
        Me.cmsDeleteParkplatz.Text = "Parkplatz löschen"
        Me.mnuLabel3.Enabled = False
        Me.mnuLabel3.Name = "mnuLabel3"
        Me.mnuLabel3.Text = "Suchen in Spalte:"
        Me.cmsParkplatzSuchen.Name = "cmsParkplatzSuchen"
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Text = "Abbrechen"
        '
        'cmnuAbtVerwalten: menu of a user (user-edit mode, IDENT column)
        '
        Me.cmnuAbtVerwalten.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbtEditLabel, Me.mnuRemoveUser, Me.ToolStripSeparator6, Me.mnuAbtEditCancel})
        Me.cmnuAbtVerwalten.Name = "cmnuAbtVerwalten"
        Me.mnuAbtEditLabel.Enabled = False
        Me.mnuAbtEditLabel.Name = "mnuAbtEditLabel"
        Me.mnuAbtEditLabel.Text = "Abteilung verwalten:"
        Me.mnuRemoveUser.Name = "mnuRemoveUser"
        Me.mnuRemoveUser.Text = "Nutzer entfernen"
        Me.mnuAbtEditCancel.Name = "mnuAbtEditCancel"
        Me.mnuAbtEditCancel.Text = "Abbrechen"
        '
        'cmnuMultiEdit: set sub-department / remark of the selected rows
        '
        Me.cmnuMultiEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTextUAbt, Me.mnuTextBemerkung, Me.ToolStripSeparator7, Me.mnuTextCancel})
        Me.cmnuMultiEdit.Name = "cmnuMultiEdit"
        Me.mnuTextUAbt.Name = "mnuTextUAbt"
        Me.mnuTextUAbt.Text = "Unterabteilung setzen"
        Me.mnuTextBemerkung.Name = "mnuTextBemerkung"
        Me.mnuTextBemerkung.Text = "Bemerkung setzen"
        Me.mnuTextCancel.Name = "mnuTextCancel"
        Me.mnuTextCancel.Text = "Abbrechen"
        '
        'imgButtons: "35.ico" is the image of the header's survey button
        '
        Me.imgButtons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgButtons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgButtons.Images.Add("35.ico", New System.Drawing.Bitmap(16, 16))
        '
        'ParkMain
        '
        Me.Controls.Add(Me.lblNoDataSource)
        Me.Controls.Add(Me.lblNoDrawing)
        Me.Controls.Add(Me.lblNoKeyData)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTop)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "ParkMain"
        Me.Size = New System.Drawing.Size(900, 650)
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        Me.splMain.Panel2.PerformLayout()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splMain.ResumeLayout(False)
        Me.panLeft.ResumeLayout(False)
        Me.panLeft.PerformLayout()
        CType(Me.dgParkUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolRaum.ResumeLayout(False)
        Me.toolRaum.PerformLayout()
        CType(Me.dgParkplatz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        Me.cmsParkplatz.ResumeLayout(False)
        Me.cmsParkplatz.PerformLayout()
        Me.cmnuAbtVerwalten.ResumeLayout(False)
        Me.cmnuMultiEdit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
