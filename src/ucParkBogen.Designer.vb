<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucParkBogen
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucParkBogen))
        Me.splDatagrids = New System.Windows.Forms.SplitContainer
        Me.cmdReports = New System.Windows.Forms.Button
        Me.picGBM = New System.Windows.Forms.PictureBox
        Me.picLROOE = New System.Windows.Forms.PictureBox
        Me.label8 = New System.Windows.Forms.Label
        Me.cmbEig = New System.Windows.Forms.ComboBox
        Me.chkFilEig = New System.Windows.Forms.CheckBox
        Me.chkFilAdr = New System.Windows.Forms.CheckBox
        Me.chkParkAnz = New System.Windows.Forms.CheckBox
        Me.chkFilLiegID = New System.Windows.Forms.CheckBox
        Me.chkFilObjtyp = New System.Windows.Forms.CheckBox
        Me.chkFilWIEin = New System.Windows.Forms.CheckBox
        Me.cmbParkAnz = New System.Windows.Forms.ComboBox
        Me.chkFilter = New System.Windows.Forms.CheckBox
        Me.cmbAdresse = New System.Windows.Forms.ComboBox
        Me.cmbWEinheit = New System.Windows.Forms.ComboBox
        Me.cmbLiegID = New System.Windows.Forms.ComboBox
        Me.cmdRefreshFilter = New System.Windows.Forms.Button
        Me.cmbObjTyp = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.panHTrim_Filter = New System.Windows.Forms.Panel
        Me.lblFilterCount = New System.Windows.Forms.Label
        Me.dgLIG = New ISH.ISH_DataGridView
        Me.colDatW = New System.Windows.Forms.DataGridViewImageColumn
        Me.colDorisLnk = New System.Windows.Forms.DataGridViewImageColumn
        Me.colLigID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colWIEinheit = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAdr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAnzahlBoegen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colGRST = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAnVerkauf = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colArea = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLiegZuw = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colRepLiegObj = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.cmnuDGLieg = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDeselectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.colDatWieder = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLiegSpan = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdClose = New System.Windows.Forms.Button
        Me.dgOBJ = New ISH.ISH_DataGridView
        Me.colObjLiegId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colObjID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colObjbez = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOBJAnmerkung = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEdit = New System.Windows.Forms.DataGridViewImageColumn
        Me.colCkBoegen = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colEnddate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ChUid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CrUid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colObjAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chkAktiv = New System.Windows.Forms.CheckBox
        Me.cmsDGObj = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsBogenAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsBogenEnddate = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsBoegenMerge = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.hlp = New ISH.BLL.ISHHelpProvider
        Me.splDatagrids.Panel1.SuspendLayout()
        Me.splDatagrids.Panel2.SuspendLayout()
        Me.splDatagrids.SuspendLayout()
        CType(Me.picGBM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLROOE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgLIG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDGLieg.SuspendLayout()
        CType(Me.dgOBJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsDGObj.SuspendLayout()
        Me.SuspendLayout()
        '
        'splDatagrids
        '
        Me.splDatagrids.BackColor = System.Drawing.SystemColors.Window
        Me.splDatagrids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splDatagrids.Location = New System.Drawing.Point(0, 0)
        Me.splDatagrids.Name = "splDatagrids"
        Me.splDatagrids.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splDatagrids.Panel1
        '
        Me.splDatagrids.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.splDatagrids.Panel1.Controls.Add(Me.cmdHelp)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmdReports)
        Me.splDatagrids.Panel1.Controls.Add(Me.picGBM)
        Me.splDatagrids.Panel1.Controls.Add(Me.picLROOE)
        Me.splDatagrids.Panel1.Controls.Add(Me.label8)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmbEig)
        Me.splDatagrids.Panel1.Controls.Add(Me.chkFilEig)
        Me.splDatagrids.Panel1.Controls.Add(Me.chkFilAdr)
        Me.splDatagrids.Panel1.Controls.Add(Me.chkParkAnz)
        Me.splDatagrids.Panel1.Controls.Add(Me.chkFilLiegID)
        Me.splDatagrids.Panel1.Controls.Add(Me.chkFilObjtyp)
        Me.splDatagrids.Panel1.Controls.Add(Me.chkFilWIEin)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmbParkAnz)
        Me.splDatagrids.Panel1.Controls.Add(Me.chkFilter)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmbAdresse)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmbWEinheit)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmbLiegID)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmdRefreshFilter)
        Me.splDatagrids.Panel1.Controls.Add(Me.cmbObjTyp)
        Me.splDatagrids.Panel1.Controls.Add(Me.Panel1)
        Me.splDatagrids.Panel1.Controls.Add(Me.panHTrim_Filter)
        Me.splDatagrids.Panel1.Controls.Add(Me.lblFilterCount)
        Me.splDatagrids.Panel1.Controls.Add(Me.dgLIG)
        Me.hlp.SetHelpKeyword(Me.splDatagrids.Panel1, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.splDatagrids.Panel1, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlp.SetShowHelp(Me.splDatagrids.Panel1, True)
        '
        'splDatagrids.Panel2
        '
        Me.splDatagrids.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.splDatagrids.Panel2.Controls.Add(Me.cmdClose)
        Me.splDatagrids.Panel2.Controls.Add(Me.dgOBJ)
        Me.splDatagrids.Panel2.Controls.Add(Me.chkAktiv)
        Me.splDatagrids.Size = New System.Drawing.Size(1019, 571)
        Me.splDatagrids.SplitterDistance = 410
        Me.splDatagrids.TabIndex = 12
        '
        'cmdReports
        '
        Me.cmdReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReports.Location = New System.Drawing.Point(945, 75)
        Me.cmdReports.Name = "cmdReports"
        Me.cmdReports.Size = New System.Drawing.Size(67, 23)
        Me.cmdReports.TabIndex = 53
        Me.cmdReports.Text = "Berichte"
        Me.cmdReports.UseVisualStyleBackColor = True
        '
        'picGBM
        '
        Me.picGBM.BackgroundImage = CType(resources.GetObject("picGBM.BackgroundImage"), System.Drawing.Image)
        Me.picGBM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picGBM.Location = New System.Drawing.Point(0, 3)
        Me.picGBM.Name = "picGBM"
        Me.picGBM.Size = New System.Drawing.Size(295, 76)
        Me.picGBM.TabIndex = 52
        Me.picGBM.TabStop = False
        '
        'picLROOE
        '
        Me.picLROOE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLROOE.BackgroundImage = CType(resources.GetObject("picLROOE.BackgroundImage"), System.Drawing.Image)
        Me.picLROOE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picLROOE.Location = New System.Drawing.Point(885, 3)
        Me.picLROOE.Name = "picLROOE"
        Me.picLROOE.Size = New System.Drawing.Size(131, 66)
        Me.picLROOE.TabIndex = 50
        Me.picLROOE.TabStop = False
        '
        'label8
        '
        Me.label8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.label8.AutoSize = True
        Me.label8.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label8.Location = New System.Drawing.Point(416, 69)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(187, 22)
        Me.label8.TabIndex = 51
        Me.label8.Text = "Parkplatzerhebung"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbEig
        '
        Me.cmbEig.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbEig, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmbEig, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbEig.Location = New System.Drawing.Point(417, 102)
        Me.cmbEig.MaxDropDownItems = 16
        Me.cmbEig.Name = "cmbEig"
        Me.hlp.SetShowHelp(Me.cmbEig, True)
        Me.cmbEig.Size = New System.Drawing.Size(213, 21)
        Me.cmbEig.TabIndex = 2
        '
        'chkFilEig
        '
        Me.chkFilEig.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilEig.AutoSize = True
        Me.chkFilEig.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.chkFilEig, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.chkFilEig, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkFilEig.Location = New System.Drawing.Point(297, 101)
        Me.chkFilEig.Name = "chkFilEig"
        Me.hlp.SetShowHelp(Me.chkFilEig, True)
        Me.chkFilEig.Size = New System.Drawing.Size(114, 23)
        Me.chkFilEig.TabIndex = 49
        Me.chkFilEig.Text = "Eigentumsverhältnis:"
        Me.chkFilEig.UseVisualStyleBackColor = False
        '
        'chkFilAdr
        '
        Me.chkFilAdr.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilAdr.AutoSize = True
        Me.chkFilAdr.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.chkFilAdr, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.chkFilAdr, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkFilAdr.Location = New System.Drawing.Point(4, 159)
        Me.chkFilAdr.Name = "chkFilAdr"
        Me.hlp.SetShowHelp(Me.chkFilAdr, True)
        Me.chkFilAdr.Size = New System.Drawing.Size(58, 23)
        Me.chkFilAdr.TabIndex = 48
        Me.chkFilAdr.Text = "Adresse:"
        Me.chkFilAdr.UseVisualStyleBackColor = False
        '
        'chkParkAnz
        '
        Me.chkParkAnz.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkParkAnz.AutoSize = True
        Me.chkParkAnz.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.chkParkAnz, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.chkParkAnz, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkParkAnz.Location = New System.Drawing.Point(143, 101)
        Me.chkParkAnz.Name = "chkParkAnz"
        Me.hlp.SetShowHelp(Me.chkParkAnz, True)
        Me.chkParkAnz.Size = New System.Drawing.Size(52, 23)
        Me.chkParkAnz.TabIndex = 47
        Me.chkParkAnz.Text = "Anzahl:"
        Me.chkParkAnz.UseVisualStyleBackColor = False
        '
        'chkFilLiegID
        '
        Me.chkFilLiegID.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilLiegID.AutoSize = True
        Me.chkFilLiegID.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.chkFilLiegID, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.chkFilLiegID, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkFilLiegID.Location = New System.Drawing.Point(4, 101)
        Me.chkFilLiegID.Name = "chkFilLiegID"
        Me.hlp.SetShowHelp(Me.chkFilLiegID, True)
        Me.chkFilLiegID.Size = New System.Drawing.Size(54, 23)
        Me.chkFilLiegID.TabIndex = 46
        Me.chkFilLiegID.Text = "Lieg-ID:"
        Me.chkFilLiegID.UseVisualStyleBackColor = False
        '
        'chkFilObjtyp
        '
        Me.chkFilObjtyp.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilObjtyp.AutoSize = True
        Me.chkFilObjtyp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.chkFilObjtyp, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.chkFilObjtyp, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkFilObjtyp.Location = New System.Drawing.Point(310, 129)
        Me.chkFilObjtyp.Name = "chkFilObjtyp"
        Me.hlp.SetShowHelp(Me.chkFilObjtyp, True)
        Me.chkFilObjtyp.Size = New System.Drawing.Size(65, 23)
        Me.chkFilObjtyp.TabIndex = 45
        Me.chkFilObjtyp.Text = "Objekttyp:"
        Me.chkFilObjtyp.UseVisualStyleBackColor = False
        '
        'chkFilWIEin
        '
        Me.chkFilWIEin.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilWIEin.AutoSize = True
        Me.chkFilWIEin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hlp.SetHelpKeyword(Me.chkFilWIEin, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.chkFilWIEin, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkFilWIEin.Location = New System.Drawing.Point(4, 130)
        Me.chkFilWIEin.Name = "chkFilWIEin"
        Me.hlp.SetShowHelp(Me.chkFilWIEin, True)
        Me.chkFilWIEin.Size = New System.Drawing.Size(104, 23)
        Me.chkFilWIEin.TabIndex = 44
        Me.chkFilWIEin.Text = "Wirtschaftseinheit:"
        Me.chkFilWIEin.UseVisualStyleBackColor = False
        '
        'cmbParkAnz
        '
        Me.cmbParkAnz.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbParkAnz, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmbParkAnz, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbParkAnz.Location = New System.Drawing.Point(201, 102)
        Me.cmbParkAnz.MaxDropDownItems = 16
        Me.cmbParkAnz.Name = "cmbParkAnz"
        Me.hlp.SetShowHelp(Me.cmbParkAnz, True)
        Me.cmbParkAnz.Size = New System.Drawing.Size(90, 21)
        Me.cmbParkAnz.TabIndex = 1
        '
        'chkFilter
        '
        Me.chkFilter.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilter.BackColor = System.Drawing.Color.Transparent
        Me.chkFilter.FlatAppearance.CheckedBackColor = System.Drawing.Color.Khaki
        Me.chkFilter.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gold
        Me.hlp.SetHelpKeyword(Me.chkFilter, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.chkFilter, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkFilter.Image = CType(resources.GetObject("chkFilter.Image"), System.Drawing.Image)
        Me.chkFilter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFilter.Location = New System.Drawing.Point(572, 158)
        Me.chkFilter.Name = "chkFilter"
        Me.hlp.SetShowHelp(Me.chkFilter, True)
        Me.chkFilter.Size = New System.Drawing.Size(58, 22)
        Me.chkFilter.TabIndex = 6
        Me.chkFilter.Text = "Filtern"
        Me.chkFilter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFilter.UseVisualStyleBackColor = False
        '
        'cmbAdresse
        '
        Me.cmbAdresse.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbAdresse, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmbAdresse, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbAdresse.Location = New System.Drawing.Point(68, 159)
        Me.cmbAdresse.MaxDropDownItems = 16
        Me.cmbAdresse.Name = "cmbAdresse"
        Me.hlp.SetShowHelp(Me.cmbAdresse, True)
        Me.cmbAdresse.Size = New System.Drawing.Size(323, 21)
        Me.cmbAdresse.TabIndex = 5
        '
        'cmbWEinheit
        '
        Me.cmbWEinheit.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbWEinheit, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmbWEinheit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbWEinheit.Location = New System.Drawing.Point(112, 131)
        Me.cmbWEinheit.Margin = New System.Windows.Forms.Padding(1)
        Me.cmbWEinheit.MaxDropDownItems = 16
        Me.cmbWEinheit.Name = "cmbWEinheit"
        Me.hlp.SetShowHelp(Me.cmbWEinheit, True)
        Me.cmbWEinheit.Size = New System.Drawing.Size(194, 21)
        Me.cmbWEinheit.TabIndex = 3
        '
        'cmbLiegID
        '
        Me.cmbLiegID.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbLiegID, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmbLiegID, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbLiegID.Location = New System.Drawing.Point(64, 102)
        Me.cmbLiegID.MaxDropDownItems = 16
        Me.cmbLiegID.Name = "cmbLiegID"
        Me.hlp.SetShowHelp(Me.cmbLiegID, True)
        Me.cmbLiegID.Size = New System.Drawing.Size(73, 21)
        Me.cmbLiegID.TabIndex = 0
        '
        'cmdRefreshFilter
        '
        Me.hlp.SetHelpKeyword(Me.cmdRefreshFilter, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmdRefreshFilter, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdRefreshFilter.Image = CType(resources.GetObject("cmdRefreshFilter.Image"), System.Drawing.Image)
        Me.cmdRefreshFilter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRefreshFilter.Location = New System.Drawing.Point(472, 158)
        Me.cmdRefreshFilter.Name = "cmdRefreshFilter"
        Me.hlp.SetShowHelp(Me.cmdRefreshFilter, True)
        Me.cmdRefreshFilter.Size = New System.Drawing.Size(94, 22)
        Me.cmdRefreshFilter.TabIndex = 7
        Me.cmdRefreshFilter.Text = "Aktualisieren"
        Me.cmdRefreshFilter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRefreshFilter.UseVisualStyleBackColor = True
        '
        'cmbObjTyp
        '
        Me.cmbObjTyp.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbObjTyp, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmbObjTyp, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbObjTyp.Location = New System.Drawing.Point(381, 130)
        Me.cmbObjTyp.MaxDropDownItems = 16
        Me.cmbObjTyp.Name = "cmbObjTyp"
        Me.hlp.SetShowHelp(Me.cmbObjTyp, True)
        Me.cmbObjTyp.Size = New System.Drawing.Size(249, 21)
        Me.cmbObjTyp.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel1.Location = New System.Drawing.Point(6, 401)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1006, 3)
        Me.Panel1.TabIndex = 34
        '
        'panHTrim_Filter
        '
        Me.panHTrim_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panHTrim_Filter.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        Me.panHTrim_Filter.Location = New System.Drawing.Point(4, 189)
        Me.panHTrim_Filter.Name = "panHTrim_Filter"
        Me.panHTrim_Filter.Size = New System.Drawing.Size(1006, 3)
        Me.panHTrim_Filter.TabIndex = 33
        '
        'lblFilterCount
        '
        Me.lblFilterCount.AutoSize = True
        Me.lblFilterCount.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterCount.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterCount.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblFilterCount.Location = New System.Drawing.Point(419, 167)
        Me.lblFilterCount.Name = "lblFilterCount"
        Me.lblFilterCount.Size = New System.Drawing.Size(45, 15)
        Me.lblFilterCount.TabIndex = 32
        Me.lblFilterCount.Text = "Label6"
        Me.lblFilterCount.Visible = False
        '
        'dgLIG
        '
        Me.dgLIG.AllowUserToAddRows = False
        Me.dgLIG.AllowUserToDeleteRows = False
        Me.dgLIG.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgLIG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLIG.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgLIG.BackgroundColor = System.Drawing.Color.White
        Me.dgLIG.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgLIG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLIG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDatW, Me.colDorisLnk, Me.colLigID, Me.colWIEinheit, Me.colAdr, Me.colAnzahlBoegen, Me.colGRST, Me.colAnVerkauf, Me.colArea, Me.colLiegZuw, Me.colRepLiegObj, Me.colDatWieder, Me.colLiegSpan})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLIG.EnableHeadersVisualStyles = False
        Me.hlp.SetHelpKeyword(Me.dgLIG, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.dgLIG, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgLIG.Location = New System.Drawing.Point(-1, 198)
        Me.dgLIG.MultiSelect = False
        Me.dgLIG.Name = "dgLIG"
        Me.dgLIG.ReadOnly = True
        Me.dgLIG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.hlp.SetShowHelp(Me.dgLIG, True)
        Me.dgLIG.Size = New System.Drawing.Size(1019, 197)
        Me.dgLIG.TabIndex = 9
        '
        'colDatW
        '
        Me.colDatW.HeaderText = ""
        Me.colDatW.MinimumWidth = 15
        Me.colDatW.Name = "colDatW"
        Me.colDatW.ReadOnly = True
        Me.colDatW.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDatW.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colDatW.Visible = False
        Me.colDatW.Width = 19
        '
        'colDorisLnk
        '
        Me.colDorisLnk.HeaderText = "DORIS Link"
        Me.colDorisLnk.Image = CType(resources.GetObject("colDorisLnk.Image"), System.Drawing.Image)
        Me.colDorisLnk.Name = "colDorisLnk"
        Me.colDorisLnk.ReadOnly = True
        Me.colDorisLnk.Visible = False
        Me.colDorisLnk.Width = 70
        '
        'colLigID
        '
        Me.colLigID.DataPropertyName = "LIEGID"
        Me.colLigID.HeaderText = "Lieg-ID"
        Me.colLigID.Name = "colLigID"
        Me.colLigID.ReadOnly = True
        Me.colLigID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colLigID.Width = 66
        '
        'colWIEinheit
        '
        Me.colWIEinheit.DataPropertyName = "Wirtschaftskoerper"
        Me.colWIEinheit.HeaderText = "Wirtschaftseinheit"
        Me.colWIEinheit.Name = "colWIEinheit"
        Me.colWIEinheit.ReadOnly = True
        Me.colWIEinheit.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colWIEinheit.Width = 116
        '
        'colAdr
        '
        Me.colAdr.DataPropertyName = "Adresse"
        Me.colAdr.HeaderText = "Adresse"
        Me.colAdr.Name = "colAdr"
        Me.colAdr.ReadOnly = True
        Me.colAdr.Width = 70
        '
        'colAnzahlBoegen
        '
        Me.colAnzahlBoegen.DataPropertyName = "zugewBoegen"
        DataGridViewCellStyle4.NullValue = "0"
        Me.colAnzahlBoegen.DefaultCellStyle = DataGridViewCellStyle4
        Me.colAnzahlBoegen.HeaderText = "Bogenanzahl"
        Me.colAnzahlBoegen.Name = "colAnzahlBoegen"
        Me.colAnzahlBoegen.ReadOnly = True
        Me.colAnzahlBoegen.Width = 94
        '
        'colGRST
        '
        Me.colGRST.DataPropertyName = "liegcnt"
        Me.colGRST.HeaderText = "GRST Zugewiesen"
        Me.colGRST.Name = "colGRST"
        Me.colGRST.ReadOnly = True
        Me.colGRST.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colGRST.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colGRST.Visible = False
        Me.colGRST.Width = 104
        '
        'colAnVerkauf
        '
        Me.colAnVerkauf.DataPropertyName = "liegvercntform"
        DataGridViewCellStyle5.NullValue = "(0)"
        Me.colAnVerkauf.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAnVerkauf.HeaderText = "An-u.Verkauf"
        Me.colAnVerkauf.Name = "colAnVerkauf"
        Me.colAnVerkauf.ReadOnly = True
        Me.colAnVerkauf.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAnVerkauf.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAnVerkauf.Visible = False
        Me.colAnVerkauf.Width = 75
        '
        'colArea
        '
        Me.colArea.DataPropertyName = "sumflaeche"
        DataGridViewCellStyle6.Format = "N0"
        DataGridViewCellStyle6.NullValue = "0"
        Me.colArea.DefaultCellStyle = DataGridViewCellStyle6
        Me.colArea.HeaderText = "Fläche in m²"
        Me.colArea.Name = "colArea"
        Me.colArea.ReadOnly = True
        Me.colArea.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colArea.Visible = False
        Me.colArea.Width = 89
        '
        'colLiegZuw
        '
        Me.colLiegZuw.DataPropertyName = "liegzuw"
        DataGridViewCellStyle7.NullValue = "keine Zuweisung"
        Me.colLiegZuw.DefaultCellStyle = DataGridViewCellStyle7
        Me.colLiegZuw.HeaderText = "Zuweisung"
        Me.colLiegZuw.Name = "colLiegZuw"
        Me.colLiegZuw.ReadOnly = True
        Me.colLiegZuw.Visible = False
        Me.colLiegZuw.Width = 84
        '
        'colRepLiegObj
        '
        Me.colRepLiegObj.ContextMenuStrip = Me.cmnuDGLieg
        Me.colRepLiegObj.DataPropertyName = "RepLiegObj"
        Me.colRepLiegObj.HeaderText = ""
        Me.colRepLiegObj.MinimumWidth = 21
        Me.colRepLiegObj.Name = "colRepLiegObj"
        Me.colRepLiegObj.ReadOnly = True
        Me.colRepLiegObj.Width = 21
        '
        'cmnuDGLieg
        '
        Me.cmnuDGLieg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuDeselectAll})
        Me.cmnuDGLieg.Name = "cmnuDGLieg"
        Me.cmnuDGLieg.Size = New System.Drawing.Size(152, 48)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Size = New System.Drawing.Size(151, 22)
        Me.mnuSelectAll.Text = "Alle wählen"
        '
        'mnuDeselectAll
        '
        Me.mnuDeselectAll.Name = "mnuDeselectAll"
        Me.mnuDeselectAll.Size = New System.Drawing.Size(151, 22)
        Me.mnuDeselectAll.Text = "Alle abwählen"
        '
        'colDatWieder
        '
        Me.colDatWieder.DataPropertyName = "Datum_erinnerung"
        Me.colDatWieder.HeaderText = "Wiedervorlage"
        Me.colDatWieder.Name = "colDatWieder"
        Me.colDatWieder.ReadOnly = True
        Me.colDatWieder.Visible = False
        Me.colDatWieder.Width = 101
        '
        'colLiegSpan
        '
        Me.colLiegSpan.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colLiegSpan.HeaderText = ""
        Me.colLiegSpan.MinimumWidth = 10
        Me.colLiegSpan.Name = "colLiegSpan"
        Me.colLiegSpan.ReadOnly = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hlp.SetHelpKeyword(Me.cmdClose, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.cmdClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdClose.Location = New System.Drawing.Point(937, 127)
        Me.cmdClose.Name = "cmdClose"
        Me.hlp.SetShowHelp(Me.cmdClose, True)
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'dgOBJ
        '
        Me.dgOBJ.AllowUserToAddRows = False
        Me.dgOBJ.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgOBJ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgOBJ.BackgroundColor = System.Drawing.Color.White
        Me.dgOBJ.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgOBJ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgOBJ.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colObjLiegId, Me.colObjID, Me.colObjbez, Me.colOBJAnmerkung, Me.colEdit, Me.colCkBoegen, Me.colEnddate, Me.colStatus, Me.ChUid, Me.CrUid, Me.colObjAutoID, Me.colFill})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgOBJ.EnableHeadersVisualStyles = False
        Me.hlp.SetHelpKeyword(Me.dgOBJ, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkPark" & _
                "erheb")
        Me.hlp.SetHelpNavigator(Me.dgOBJ, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgOBJ.Location = New System.Drawing.Point(3, 19)
        Me.dgOBJ.MultiSelect = False
        Me.dgOBJ.Name = "dgOBJ"
        Me.dgOBJ.RowHeadersWidth = 20
        Me.dgOBJ.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.hlp.SetShowHelp(Me.dgOBJ, True)
        Me.dgOBJ.Size = New System.Drawing.Size(1013, 102)
        Me.dgOBJ.TabIndex = 0
        '
        'colObjLiegId
        '
        Me.colObjLiegId.DataPropertyName = "LiegID"
        Me.colObjLiegId.HeaderText = "LiegID"
        Me.colObjLiegId.Name = "colObjLiegId"
        Me.colObjLiegId.ReadOnly = True
        Me.colObjLiegId.Visible = False
        Me.colObjLiegId.Width = 50
        '
        'colObjID
        '
        Me.colObjID.DataPropertyName = "objekt_ID"
        Me.colObjID.HeaderText = "Objekt-ID"
        Me.colObjID.MaxInputLength = 3
        Me.colObjID.Name = "colObjID"
        Me.colObjID.ReadOnly = True
        Me.colObjID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colObjID.Width = 75
        '
        'colObjbez
        '
        Me.colObjbez.DataPropertyName = "objektbez"
        DataGridViewCellStyle11.NullValue = "Alle Objekte der Liegenschaft"
        Me.colObjbez.DefaultCellStyle = DataGridViewCellStyle11
        Me.colObjbez.HeaderText = "Objektbezeichnung"
        Me.colObjbez.Name = "colObjbez"
        Me.colObjbez.ReadOnly = True
        Me.colObjbez.Width = 240
        '
        'colOBJAnmerkung
        '
        Me.colOBJAnmerkung.DataPropertyName = "anmerkung"
        Me.colOBJAnmerkung.HeaderText = "Anmerkung"
        Me.colOBJAnmerkung.Name = "colOBJAnmerkung"
        Me.colOBJAnmerkung.ReadOnly = True
        Me.colOBJAnmerkung.Width = 500
        '
        'colEdit
        '
        Me.colEdit.HeaderText = ""
        Me.colEdit.Image = CType(resources.GetObject("colEdit.Image"), System.Drawing.Image)
        Me.colEdit.Name = "colEdit"
        Me.colEdit.Width = 21
        '
        'colCkBoegen
        '
        Me.colCkBoegen.DataPropertyName = "Report"
        Me.colCkBoegen.HeaderText = ""
        Me.colCkBoegen.Name = "colCkBoegen"
        Me.colCkBoegen.Width = 21
        '
        'colEnddate
        '
        Me.colEnddate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colEnddate.DataPropertyName = "end_date"
        Me.colEnddate.HeaderText = "Inaktiv Seit"
        Me.colEnddate.Name = "colEnddate"
        Me.colEnddate.ReadOnly = True
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "status"
        Me.colStatus.HeaderText = ""
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Visible = False
        Me.colStatus.Width = 21
        '
        'ChUid
        '
        Me.ChUid.DataPropertyName = "chuid"
        Me.ChUid.HeaderText = "ChUID"
        Me.ChUid.Name = "ChUid"
        Me.ChUid.Visible = False
        Me.ChUid.Width = 69
        '
        'CrUid
        '
        Me.CrUid.DataPropertyName = "cruid"
        Me.CrUid.HeaderText = "CrUid"
        Me.CrUid.Name = "CrUid"
        Me.CrUid.Visible = False
        Me.CrUid.Width = 63
        '
        'colObjAutoID
        '
        Me.colObjAutoID.DataPropertyName = "ID"
        Me.colObjAutoID.HeaderText = ""
        Me.colObjAutoID.MinimumWidth = 10
        Me.colObjAutoID.Name = "colObjAutoID"
        Me.colObjAutoID.Visible = False
        Me.colObjAutoID.Width = 21
        '
        'colFill
        '
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.Width = 21
        '
        'chkAktiv
        '
        Me.chkAktiv.AutoSize = True
        Me.chkAktiv.Checked = True
        Me.chkAktiv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAktiv.Location = New System.Drawing.Point(6, 3)
        Me.chkAktiv.Name = "chkAktiv"
        Me.chkAktiv.Size = New System.Drawing.Size(119, 17)
        Me.chkAktiv.TabIndex = 1
        Me.chkAktiv.Text = "nur aktive anzeigen"
        Me.chkAktiv.UseVisualStyleBackColor = True
        '
        'cmsDGObj
        '
        Me.cmsDGObj.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsBogenAdd, Me.cmsBogenEnddate, Me.cmsBoegenMerge})
        Me.cmsDGObj.Name = "cmsDGObj"
        Me.cmsDGObj.Size = New System.Drawing.Size(201, 70)
        '
        'cmsBogenAdd
        '
        Me.cmsBogenAdd.Image = CType(resources.GetObject("cmsBogenAdd.Image"), System.Drawing.Image)
        Me.cmsBogenAdd.Name = "cmsBogenAdd"
        Me.cmsBogenAdd.Size = New System.Drawing.Size(200, 22)
        Me.cmsBogenAdd.Text = "Bogen hinzufügen"
        '
        'cmsBogenEnddate
        '
        Me.cmsBogenEnddate.Name = "cmsBogenEnddate"
        Me.cmsBogenEnddate.Size = New System.Drawing.Size(200, 22)
        Me.cmsBogenEnddate.Text = "Bogen inaktiv setzen"
        '
        'cmsBoegenMerge
        '
        Me.cmsBoegenMerge.Name = "cmsBoegenMerge"
        Me.cmsBoegenMerge.Size = New System.Drawing.Size(200, 22)
        Me.cmsBoegenMerge.Text = "Bögen zusammenführen"
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(908, 75)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(31, 23)
        Me.cmdHelp.TabIndex = 262
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'ucParkBogen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splDatagrids)
        Me.Name = "ucParkBogen"
        Me.Size = New System.Drawing.Size(1019, 571)
        Me.splDatagrids.Panel1.ResumeLayout(False)
        Me.splDatagrids.Panel1.PerformLayout()
        Me.splDatagrids.Panel2.ResumeLayout(False)
        Me.splDatagrids.Panel2.PerformLayout()
        Me.splDatagrids.ResumeLayout(False)
        CType(Me.picGBM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLROOE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgLIG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDGLieg.ResumeLayout(False)
        CType(Me.dgOBJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsDGObj.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splDatagrids As System.Windows.Forms.SplitContainer
    Friend WithEvents cmbEig As System.Windows.Forms.ComboBox
    Friend WithEvents chkFilEig As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilAdr As System.Windows.Forms.CheckBox
    Friend WithEvents chkParkAnz As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilLiegID As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilObjtyp As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilWIEin As System.Windows.Forms.CheckBox
    Friend WithEvents cmbParkAnz As System.Windows.Forms.ComboBox
    Friend WithEvents chkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAdresse As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWEinheit As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLiegID As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefreshFilter As System.Windows.Forms.Button
    Friend WithEvents cmbObjTyp As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents panHTrim_Filter As System.Windows.Forms.Panel
    Friend WithEvents lblFilterCount As System.Windows.Forms.Label
    Friend WithEvents dgLIG As ISH.ISH_DataGridView
    Friend WithEvents dgOBJ As ISH.ISH_DataGridView
    Friend WithEvents cmsDGObj As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsBogenAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsBogenEnddate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkAktiv As System.Windows.Forms.CheckBox
    Friend WithEvents picGBM As System.Windows.Forms.PictureBox
    Friend WithEvents picLROOE As System.Windows.Forms.PictureBox
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdReports As System.Windows.Forms.Button
    Friend WithEvents colObjLiegId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colObjID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colObjbez As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOBJAnmerkung As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEdit As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colCkBoegen As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colEnddate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChUid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CrUid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colObjAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmsBoegenMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDGLieg As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colDatW As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colDorisLnk As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colLigID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWIEinheit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAdr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnzahlBoegen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGRST As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnVerkauf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colArea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLiegZuw As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRepLiegObj As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colDatWieder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLiegSpan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider

End Class
