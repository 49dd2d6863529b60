<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAbtEdit
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        m_ParentSplitter.Panel1Collapsed = False
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAbtEdit))
        Me.splMain = New System.Windows.Forms.SplitContainer()
        Me.dgAbt = New ISH.ISH_DataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKopf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStockwerk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDirektion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDSTNRK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDSTNRZK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdNRK = New System.Windows.Forms.Button()
        Me.cmdAddNRZK = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbNRZK = New System.Windows.Forms.ComboBox()
        Me.cmbNRK = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdDeleteAbt = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstNRZK = New System.Windows.Forms.ListBox()
        Me.lstNRK = New System.Windows.Forms.ListBox()
        Me.txtDirektion = New System.Windows.Forms.TextBox()
        Me.txtStockwerk = New System.Windows.Forms.TextBox()
        Me.txtKopf = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtNameKurz = New System.Windows.Forms.TextBox()
        Me.cmdNewAbt = New System.Windows.Forms.Button()
        Me.imgButt = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlp = New ISH.BLL.ISHHelpProvider()
        Me.cmdCopyAbt = New System.Windows.Forms.Button()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        CType(Me.dgAbt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splMain
        '
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.Location = New System.Drawing.Point(0, 0)
        Me.splMain.Name = "splMain"
        Me.splMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.dgAbt)
        '
        'splMain.Panel2
        '
        Me.splMain.Panel2.AutoScroll = True
        Me.splMain.Panel2.Controls.Add(Me.cmdCopyAbt)
        Me.splMain.Panel2.Controls.Add(Me.cmdClose)
        Me.splMain.Panel2.Controls.Add(Me.cmdNRK)
        Me.splMain.Panel2.Controls.Add(Me.cmdAddNRZK)
        Me.splMain.Panel2.Controls.Add(Me.Label8)
        Me.splMain.Panel2.Controls.Add(Me.Label7)
        Me.splMain.Panel2.Controls.Add(Me.Label6)
        Me.splMain.Panel2.Controls.Add(Me.Label5)
        Me.splMain.Panel2.Controls.Add(Me.cmbNRZK)
        Me.splMain.Panel2.Controls.Add(Me.cmbNRK)
        Me.splMain.Panel2.Controls.Add(Me.Panel1)
        Me.splMain.Panel2.Controls.Add(Me.cmdDeleteAbt)
        Me.splMain.Panel2.Controls.Add(Me.Button3)
        Me.splMain.Panel2.Controls.Add(Me.cmdSave)
        Me.splMain.Panel2.Controls.Add(Me.Label9)
        Me.splMain.Panel2.Controls.Add(Me.Label4)
        Me.splMain.Panel2.Controls.Add(Me.Label3)
        Me.splMain.Panel2.Controls.Add(Me.Label2)
        Me.splMain.Panel2.Controls.Add(Me.Label1)
        Me.splMain.Panel2.Controls.Add(Me.lstNRZK)
        Me.splMain.Panel2.Controls.Add(Me.lstNRK)
        Me.splMain.Panel2.Controls.Add(Me.txtDirektion)
        Me.splMain.Panel2.Controls.Add(Me.txtStockwerk)
        Me.splMain.Panel2.Controls.Add(Me.txtKopf)
        Me.splMain.Panel2.Controls.Add(Me.txtName)
        Me.splMain.Panel2.Controls.Add(Me.txtNameKurz)
        Me.splMain.Panel2.Controls.Add(Me.cmdNewAbt)
        Me.hlp.SetHelpKeyword(Me.splMain.Panel2, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.splMain.Panel2, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlp.SetShowHelp(Me.splMain.Panel2, True)
        Me.splMain.Size = New System.Drawing.Size(701, 502)
        Me.splMain.SplitterDistance = 233
        Me.splMain.TabIndex = 0
        '
        'dgAbt
        '
        Me.dgAbt.AllowDrop = True
        Me.dgAbt.AllowUserToAddRows = False
        Me.dgAbt.AllowUserToDeleteRows = False
        Me.dgAbt.AllowUserToOrderColumns = True
        Me.dgAbt.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgAbt.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgAbt.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAbt.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgAbt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAbt.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colName, Me.colKopf, Me.colStockwerk, Me.colDirektion, Me.colDSTNRK, Me.colDSTNRZK, Me.colFill})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAbt.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgAbt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAbt.EnableHeadersVisualStyles = False
        Me.hlp.SetHelpKeyword(Me.dgAbt, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.dgAbt, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgAbt.Location = New System.Drawing.Point(0, 0)
        Me.dgAbt.MultiSelect = False
        Me.dgAbt.Name = "dgAbt"
        Me.dgAbt.RowHeadersVisible = False
        Me.dgAbt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.hlp.SetShowHelp(Me.dgAbt, True)
        Me.dgAbt.Size = New System.Drawing.Size(701, 233)
        Me.dgAbt.TabIndex = 90
        '
        'colID
        '
        Me.colID.DataPropertyName = "NAME_KURZ"
        Me.colID.HeaderText = "Name Kurz"
        Me.colID.Name = "colID"
        Me.colID.ReadOnly = True
        Me.colID.Width = 93
        '
        'colName
        '
        Me.colName.DataPropertyName = "NAME_LANG"
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 185
        '
        'colKopf
        '
        Me.colKopf.DataPropertyName = "KOPF"
        Me.colKopf.HeaderText = "Kopf"
        Me.colKopf.Name = "colKopf"
        Me.colKopf.ReadOnly = True
        '
        'colStockwerk
        '
        Me.colStockwerk.DataPropertyName = "RKV_ID"
        Me.colStockwerk.HeaderText = "Stockwerk"
        Me.colStockwerk.Name = "colStockwerk"
        Me.colStockwerk.ReadOnly = True
        '
        'colDirektion
        '
        Me.colDirektion.DataPropertyName = "direktion"
        Me.colDirektion.HeaderText = "Direktion"
        Me.colDirektion.Name = "colDirektion"
        Me.colDirektion.ReadOnly = True
        Me.colDirektion.Width = 150
        '
        'colDSTNRK
        '
        Me.colDSTNRK.DataPropertyName = "FILTER_DSTNRK"
        Me.colDSTNRK.HeaderText = "DSTNRK"
        Me.colDSTNRK.Name = "colDSTNRK"
        Me.colDSTNRK.ReadOnly = True
        '
        'colDSTNRZK
        '
        Me.colDSTNRZK.DataPropertyName = "FILTER_DSTNRZK"
        Me.colDSTNRZK.HeaderText = "DSTNRZK"
        Me.colDSTNRZK.Name = "colDSTNRZK"
        Me.colDSTNRZK.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdClose, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.cmdClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdClose.Location = New System.Drawing.Point(615, 229)
        Me.cmdClose.Name = "cmdClose"
        Me.hlp.SetShowHelp(Me.cmdClose, True)
        Me.cmdClose.Size = New System.Drawing.Size(83, 24)
        Me.cmdClose.TabIndex = 66
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdNRK
        '
        Me.cmdNRK.Image = My.Resources.Resources.FillDownHS
        Me.cmdNRK.Location = New System.Drawing.Point(428, 62)
        Me.cmdNRK.Name = "cmdNRK"
        Me.cmdNRK.Size = New System.Drawing.Size(26, 24)
        Me.cmdNRK.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.cmdNRK, "Fügt die ausgewählte Dienststelle der Liste Unterhalb hinzu.")
        Me.cmdNRK.UseVisualStyleBackColor = True
        '
        'cmdAddNRZK
        '
        Me.cmdAddNRZK.Image = My.Resources.Resources.FillDownHS
        Me.cmdAddNRZK.Location = New System.Drawing.Point(563, 62)
        Me.cmdAddNRZK.Name = "cmdAddNRZK"
        Me.cmdAddNRZK.Size = New System.Drawing.Size(26, 24)
        Me.cmdAddNRZK.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.cmdAddNRZK, "Fügt die ausgewählte Dienststelle der Liste Unterhalb hinzu.")
        Me.cmdAddNRZK.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(457, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 15)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "DSTNRZK"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(322, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 15)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "DSTNRK"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 18)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "Abteilungsdaten"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(322, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 18)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "Abteilungsfilter"
        '
        'cmbNRZK
        '
        Me.cmbNRZK.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNRZK.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbNRZK, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.cmbNRZK, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbNRZK.Location = New System.Drawing.Point(460, 62)
        Me.cmbNRZK.MaxDropDownItems = 12
        Me.cmbNRZK.Name = "cmbNRZK"
        Me.hlp.SetShowHelp(Me.cmbNRZK, True)
        Me.cmbNRZK.Size = New System.Drawing.Size(97, 21)
        Me.cmbNRZK.TabIndex = 59
        '
        'cmbNRK
        '
        Me.cmbNRK.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNRK.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbNRK, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.cmbNRK, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbNRK.Location = New System.Drawing.Point(325, 62)
        Me.cmbNRK.MaxDropDownItems = 12
        Me.cmbNRK.Name = "cmbNRK"
        Me.hlp.SetShowHelp(Me.cmbNRK, True)
        Me.cmbNRK.Size = New System.Drawing.Size(97, 21)
        Me.cmbNRK.TabIndex = 58
        '
        'Panel1
        '
        Me.Panel1.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(701, 3)
        Me.Panel1.TabIndex = 57
        '
        'cmdDeleteAbt
        '
        Me.hlp.SetHelpKeyword(Me.cmdDeleteAbt, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.cmdDeleteAbt, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDeleteAbt.Image = My.Resources.Resources.delete_16x
        Me.cmdDeleteAbt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDeleteAbt.Location = New System.Drawing.Point(247, 229)
        Me.cmdDeleteAbt.Name = "cmdDeleteAbt"
        Me.hlp.SetShowHelp(Me.cmdDeleteAbt, True)
        Me.cmdDeleteAbt.Size = New System.Drawing.Size(122, 24)
        Me.cmdDeleteAbt.TabIndex = 15
        Me.cmdDeleteAbt.Text = "Abteilung entfernen"
        Me.cmdDeleteAbt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDeleteAbt.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.hlp.SetHelpKeyword(Me.Button3, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.Button3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Button3.Location = New System.Drawing.Point(460, 229)
        Me.Button3.Name = "Button3"
        Me.hlp.SetShowHelp(Me.Button3, True)
        Me.Button3.Size = New System.Drawing.Size(103, 24)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.hlp.SetHelpKeyword(Me.cmdSave, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSave.Image = My.Resources.Resources.icon_save
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(375, 229)
        Me.cmdSave.Name = "cmdSave"
        Me.hlp.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(83, 24)
        Me.cmdSave.TabIndex = 13
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 152)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Direktion:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "RKV ID:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Kopf:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Name lang:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Name kurz:"
        '
        'lstNRZK
        '
        Me.lstNRZK.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.lstNRZK, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.lstNRZK, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstNRZK.Location = New System.Drawing.Point(460, 89)
        Me.lstNRZK.Name = "lstNRZK"
        Me.hlp.SetShowHelp(Me.lstNRZK, True)
        Me.lstNRZK.Size = New System.Drawing.Size(129, 134)
        Me.lstNRZK.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.lstNRZK, "ENTF - Drücken um einen Eintrag zu löschen.")
        '
        'lstNRK
        '
        Me.lstNRK.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.lstNRK, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.lstNRK, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstNRK.Location = New System.Drawing.Point(325, 89)
        Me.lstNRK.Name = "lstNRK"
        Me.hlp.SetShowHelp(Me.lstNRK, True)
        Me.lstNRK.Size = New System.Drawing.Size(129, 134)
        Me.lstNRK.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.lstNRK, "ENTF - Drücken um einen Eintrag zu löschen.")
        '
        'txtDirektion
        '
        Me.hlp.SetHelpKeyword(Me.txtDirektion, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.txtDirektion, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtDirektion.Location = New System.Drawing.Point(99, 149)
        Me.txtDirektion.Name = "txtDirektion"
        Me.hlp.SetShowHelp(Me.txtDirektion, True)
        Me.txtDirektion.Size = New System.Drawing.Size(184, 20)
        Me.txtDirektion.TabIndex = 4
        '
        'txtStockwerk
        '
        Me.hlp.SetHelpKeyword(Me.txtStockwerk, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.txtStockwerk, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtStockwerk.Location = New System.Drawing.Point(99, 123)
        Me.txtStockwerk.Name = "txtStockwerk"
        Me.hlp.SetShowHelp(Me.txtStockwerk, True)
        Me.txtStockwerk.Size = New System.Drawing.Size(184, 20)
        Me.txtStockwerk.TabIndex = 4
        '
        'txtKopf
        '
        Me.hlp.SetHelpKeyword(Me.txtKopf, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.txtKopf, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtKopf.Location = New System.Drawing.Point(99, 96)
        Me.txtKopf.Name = "txtKopf"
        Me.hlp.SetShowHelp(Me.txtKopf, True)
        Me.txtKopf.Size = New System.Drawing.Size(59, 20)
        Me.txtKopf.TabIndex = 3
        '
        'txtName
        '
        Me.hlp.SetHelpKeyword(Me.txtName, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.txtName, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtName.Location = New System.Drawing.Point(99, 70)
        Me.txtName.Name = "txtName"
        Me.hlp.SetShowHelp(Me.txtName, True)
        Me.txtName.Size = New System.Drawing.Size(184, 20)
        Me.txtName.TabIndex = 2
        '
        'txtNameKurz
        '
        Me.hlp.SetHelpKeyword(Me.txtNameKurz, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.txtNameKurz, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtNameKurz.Location = New System.Drawing.Point(99, 44)
        Me.txtNameKurz.Name = "txtNameKurz"
        Me.hlp.SetShowHelp(Me.txtNameKurz, True)
        Me.txtNameKurz.Size = New System.Drawing.Size(184, 20)
        Me.txtNameKurz.TabIndex = 1
        '
        'cmdNewAbt
        '
        Me.hlp.SetHelpKeyword(Me.cmdNewAbt, "parkabtedit")
        Me.hlp.SetHelpNavigator(Me.cmdNewAbt, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdNewAbt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdNewAbt.ImageIndex = 0
        Me.cmdNewAbt.ImageList = Me.imgButt
        Me.cmdNewAbt.Location = New System.Drawing.Point(12, 229)
        Me.cmdNewAbt.Name = "cmdNewAbt"
        Me.hlp.SetShowHelp(Me.cmdNewAbt, True)
        Me.cmdNewAbt.Size = New System.Drawing.Size(103, 24)
        Me.cmdNewAbt.TabIndex = 0
        Me.cmdNewAbt.Text = "Neue Abteilung"
        Me.cmdNewAbt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdNewAbt.UseVisualStyleBackColor = True
        '
        'imgButt
        '
        Me.imgButt.ImageStream = CType(resources.GetObject("imgButt.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButt.TransparentColor = System.Drawing.Color.Black
        Me.imgButt.Images.SetKeyName(0, "NewCardHS.bmp")
        '
        'cmdCopyAbt
        '
        Me.hlp.SetHelpKeyword(Me.cmdCopyAbt, "belegabtedit")
        Me.hlp.SetHelpNavigator(Me.cmdCopyAbt, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdCopyAbt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCopyAbt.ImageIndex = 0
        Me.cmdCopyAbt.ImageList = Me.imgButt
        Me.cmdCopyAbt.Location = New System.Drawing.Point(121, 229)
        Me.cmdCopyAbt.Name = "cmdCopyAbt"
        Me.hlp.SetShowHelp(Me.cmdCopyAbt, True)
        Me.cmdCopyAbt.Size = New System.Drawing.Size(120, 24)
        Me.cmdCopyAbt.TabIndex = 68
        Me.cmdCopyAbt.Text = "Abteilung kopieren"
        Me.cmdCopyAbt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCopyAbt.UseVisualStyleBackColor = True
        '
        'ucAbtEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splMain)
        Me.Name = "ucAbtEdit"
        Me.Size = New System.Drawing.Size(701, 502)
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        Me.splMain.Panel2.PerformLayout()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splMain.ResumeLayout(False)
        CType(Me.dgAbt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents dgAbt As ISH.ISH_DataGridView
    Friend WithEvents lstNRZK As System.Windows.Forms.ListBox
    Friend WithEvents lstNRK As System.Windows.Forms.ListBox
    Friend WithEvents txtStockwerk As System.Windows.Forms.TextBox
    Friend WithEvents txtKopf As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtNameKurz As System.Windows.Forms.TextBox
    Friend WithEvents cmdNewAbt As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdDeleteAbt As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbNRZK As System.Windows.Forms.ComboBox
    Friend WithEvents cmbNRK As System.Windows.Forms.ComboBox
    Friend WithEvents imgButt As System.Windows.Forms.ImageList
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdAddNRZK As System.Windows.Forms.Button
    Friend WithEvents cmdNRK As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDirektion As System.Windows.Forms.TextBox
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKopf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStockwerk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDirektion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDSTNRK As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDSTNRZK As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdCopyAbt As System.Windows.Forms.Button
    Friend WithEvents hlp As ISH.BLL.ISHHelpProvider
End Class
