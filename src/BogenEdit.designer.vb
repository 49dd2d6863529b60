<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BogenEdit
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BogenEdit))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.panHTrim_Filter = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tbLiegID = New System.Windows.Forms.TextBox()
        Me.tbLiegText = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbObjID = New System.Windows.Forms.TextBox()
        Me.tbObjText = New System.Windows.Forms.TextBox()
        Me.tbVname = New System.Windows.Forms.TextBox()
        Me.cbQualitaeten = New System.Windows.Forms.ComboBox()
        Me.tbAnzahl = New System.Windows.Forms.TextBox()
        Me.tbKosten = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tbBeschreibung = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.dgQualitaeten = New ISH.ISH_DataGridView()
        Me.colQname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnzahl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKosten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBeschr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cbDienststellen = New System.Windows.Forms.ComboBox()
        Me.tbEmail = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdAnmerkung = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbFName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbTel = New System.Windows.Forms.TextBox()
        Me.cmdIpa = New System.Windows.Forms.Button()
        Me.cmdloesen = New System.Windows.Forms.Button()
        Me.tbDVNR = New System.Windows.Forms.TextBox()
        Me.tbPnr = New System.Windows.Forms.TextBox()
        Me.tbAnmerkung = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.hlp = New ISH.BLL.ISHHelpProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgQualitaeten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 156.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 101.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 186.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdHelp, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.panHTrim_Filter, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.tbLiegID, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbLiegText, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbObjID, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbObjText, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbVname, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cbQualitaeten, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnzahl, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbKosten, 3, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label14, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 2, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBeschreibung, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAdd, 5, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.dgQualitaeten, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.cbDienststellen, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tbEmail, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 3, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFName, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.tbTel, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdIpa, 4, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdloesen, 5, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tbDVNR, 5, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.tbPnr, 5, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.tbAnmerkung, 0, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 16)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 19
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(801, 582)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 4)
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Parkplatzerhebung"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(113, 68)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Lieg-ID"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(42, 118)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 14)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Dienststellen / Betrieb"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(102, 183)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 14)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Vorname"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 43)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(138, 15)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Liegenschaft / Adresse"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 153)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 15)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Bewirtschafter"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 268)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 15)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Qualitäten"
        '
        'panHTrim_Filter
        '
        Me.panHTrim_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panHTrim_Filter.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.panHTrim_Filter, 6)
        Me.panHTrim_Filter.Location = New System.Drawing.Point(3, 33)
        Me.panHTrim_Filter.Name = "panHTrim_Filter"
        Me.panHTrim_Filter.Size = New System.Drawing.Size(795, 3)
        Me.panHTrim_Filter.TabIndex = 34
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 6)
        Me.Panel1.Location = New System.Drawing.Point(3, 143)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(795, 3)
        Me.Panel1.TabIndex = 34
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 6)
        Me.Panel2.Location = New System.Drawing.Point(3, 258)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(795, 3)
        Me.Panel2.TabIndex = 34
        '
        'tbLiegID
        '
        Me.tbLiegID.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.InfoColor
        Me.hlp.SetHelpKeyword(Me.tbLiegID, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbLiegID, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbLiegID.Location = New System.Drawing.Point(159, 68)
        Me.tbLiegID.Name = "tbLiegID"
        Me.tbLiegID.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbLiegID, True)
        Me.tbLiegID.Size = New System.Drawing.Size(108, 20)
        Me.tbLiegID.TabIndex = 0
        '
        'tbLiegText
        '
        Me.tbLiegText.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.InfoColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbLiegText, 3)
        Me.hlp.SetHelpKeyword(Me.tbLiegText, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbLiegText, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbLiegText.Location = New System.Drawing.Point(159, 93)
        Me.tbLiegText.Name = "tbLiegText"
        Me.tbLiegText.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbLiegText, True)
        Me.tbLiegText.Size = New System.Drawing.Size(414, 20)
        Me.tbLiegText.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(542, 68)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 14)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Objekt-ID"
        '
        'tbObjID
        '
        Me.tbObjID.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.InfoColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbObjID, 2)
        Me.hlp.SetHelpKeyword(Me.tbObjID, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbObjID, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbObjID.Location = New System.Drawing.Point(598, 68)
        Me.tbObjID.MaxLength = 3
        Me.tbObjID.Name = "tbObjID"
        Me.tbObjID.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbObjID, True)
        Me.tbObjID.Size = New System.Drawing.Size(57, 20)
        Me.tbObjID.TabIndex = 1
        '
        'tbObjText
        '
        Me.tbObjText.BackColor = ISH.ISH_Theming.Theming.CurrentTheme.InfoColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbObjText, 2)
        Me.hlp.SetHelpKeyword(Me.tbObjText, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbObjText, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbObjText.Location = New System.Drawing.Point(598, 93)
        Me.tbObjText.Name = "tbObjText"
        Me.tbObjText.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbObjText, True)
        Me.tbObjText.Size = New System.Drawing.Size(193, 20)
        Me.tbObjText.TabIndex = 3
        '
        'tbVname
        '
        Me.hlp.SetHelpKeyword(Me.tbVname, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbVname, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbVname.Location = New System.Drawing.Point(159, 183)
        Me.tbVname.Name = "tbVname"
        Me.hlp.SetShowHelp(Me.tbVname, True)
        Me.tbVname.Size = New System.Drawing.Size(131, 20)
        Me.tbVname.TabIndex = 5
        '
        'cbQualitaeten
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbQualitaeten, 2)
        Me.cbQualitaeten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbQualitaeten.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbQualitaeten, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.cbQualitaeten, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbQualitaeten.Location = New System.Drawing.Point(159, 268)
        Me.cbQualitaeten.Name = "cbQualitaeten"
        Me.hlp.SetShowHelp(Me.cbQualitaeten, True)
        Me.cbQualitaeten.Size = New System.Drawing.Size(247, 22)
        Me.cbQualitaeten.TabIndex = 9
        '
        'tbAnzahl
        '
        Me.hlp.SetHelpKeyword(Me.tbAnzahl, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbAnzahl, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAnzahl.Location = New System.Drawing.Point(159, 298)
        Me.tbAnzahl.Name = "tbAnzahl"
        Me.hlp.SetShowHelp(Me.tbAnzahl, True)
        Me.tbAnzahl.Size = New System.Drawing.Size(100, 20)
        Me.tbAnzahl.TabIndex = 10
        '
        'tbKosten
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbKosten, 2)
        Me.hlp.SetHelpKeyword(Me.tbKosten, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbKosten, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbKosten.Location = New System.Drawing.Point(412, 298)
        Me.tbKosten.Name = "tbKosten"
        Me.hlp.SetShowHelp(Me.tbKosten, True)
        Me.tbKosten.Size = New System.Drawing.Size(93, 20)
        Me.tbKosten.TabIndex = 11
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(112, 298)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 14)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Anzahl"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(4, 323)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(149, 14)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Vergebührungsbeschreibung"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(365, 298)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 14)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Kosten"
        '
        'tbBeschreibung
        '
        Me.tbBeschreibung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbBeschreibung, 5)
        Me.hlp.SetHelpKeyword(Me.tbBeschreibung, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbBeschreibung, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbBeschreibung.Location = New System.Drawing.Point(159, 323)
        Me.tbBeschreibung.Name = "tbBeschreibung"
        Me.hlp.SetShowHelp(Me.tbBeschreibung, True)
        Me.tbBeschreibung.Size = New System.Drawing.Size(639, 20)
        Me.tbBeschreibung.TabIndex = 12
        '
        'cmdAdd
        '
        Me.hlp.SetHelpKeyword(Me.cmdAdd, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.cmdAdd, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(661, 270)
        Me.cmdAdd.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.cmdAdd.MinimumSize = New System.Drawing.Size(50, 0)
        Me.cmdAdd.Name = "cmdAdd"
        Me.hlp.SetShowHelp(Me.cmdAdd, True)
        Me.cmdAdd.Size = New System.Drawing.Size(98, 22)
        Me.cmdAdd.TabIndex = 49
        Me.cmdAdd.Text = "hinzufügen"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'dgQualitaeten
        '
        Me.dgQualitaeten.AllowUserToAddRows = False
        Me.dgQualitaeten.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgQualitaeten.BackgroundColor = System.Drawing.Color.White
        Me.dgQualitaeten.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgQualitaeten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgQualitaeten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colQname, Me.colAnzahl, Me.colKosten, Me.colBeschr, Me.colDel, Me.colAutoID})
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgQualitaeten, 6)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgQualitaeten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgQualitaeten.EnableHeadersVisualStyles = False
        Me.hlp.SetHelpKeyword(Me.dgQualitaeten, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.dgQualitaeten, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgQualitaeten.Location = New System.Drawing.Point(3, 348)
        Me.dgQualitaeten.MultiSelect = False
        Me.dgQualitaeten.Name = "dgQualitaeten"
        Me.dgQualitaeten.RowHeadersWidth = 20
        Me.dgQualitaeten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.hlp.SetShowHelp(Me.dgQualitaeten, True)
        Me.dgQualitaeten.Size = New System.Drawing.Size(795, 81)
        Me.dgQualitaeten.TabIndex = 48
        '
        'colQname
        '
        Me.colQname.DataPropertyName = "Qname"
        Me.colQname.HeaderText = "Qualität"
        Me.colQname.Name = "colQname"
        Me.colQname.ReadOnly = True
        Me.colQname.Width = 200
        '
        'colAnzahl
        '
        Me.colAnzahl.DataPropertyName = "anzahl"
        Me.colAnzahl.HeaderText = "Anzahl"
        Me.colAnzahl.Name = "colAnzahl"
        Me.colAnzahl.Width = 50
        '
        'colKosten
        '
        Me.colKosten.DataPropertyName = "kosten"
        Me.colKosten.HeaderText = "Kosten"
        Me.colKosten.Name = "colKosten"
        Me.colKosten.Width = 50
        '
        'colBeschr
        '
        Me.colBeschr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colBeschr.DataPropertyName = "Beschreibung"
        Me.colBeschr.HeaderText = "Vergebührungsbeschreibung"
        Me.colBeschr.Name = "colBeschr"
        '
        'colDel
        '
        Me.colDel.HeaderText = ""
        Me.colDel.Image = CType(resources.GetObject("colDel.Image"), System.Drawing.Image)
        Me.colDel.Name = "colDel"
        '
        'colAutoID
        '
        Me.colAutoID.DataPropertyName = "ID"
        Me.colAutoID.HeaderText = "autoid"
        Me.colAutoID.Name = "colAutoID"
        Me.colAutoID.Visible = False
        '
        'cbDienststellen
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbDienststellen, 2)
        Me.cbDienststellen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDienststellen.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cbDienststellen, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.cbDienststellen, System.Windows.Forms.HelpNavigator.Topic)
        Me.cbDienststellen.Location = New System.Drawing.Point(159, 118)
        Me.cbDienststellen.Name = "cbDienststellen"
        Me.hlp.SetShowHelp(Me.cbDienststellen, True)
        Me.cbDienststellen.Size = New System.Drawing.Size(247, 22)
        Me.cbDienststellen.TabIndex = 4
        '
        'tbEmail
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbEmail, 2)
        Me.hlp.SetHelpKeyword(Me.tbEmail, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbEmail, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbEmail.Location = New System.Drawing.Point(159, 208)
        Me.tbEmail.Name = "tbEmail"
        Me.hlp.SetShowHelp(Me.tbEmail, True)
        Me.tbEmail.Size = New System.Drawing.Size(247, 20)
        Me.tbEmail.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(122, 208)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 14)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Email"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 88.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 57.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAnmerkung, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(514, 546)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(284, 33)
        Me.TableLayoutPanel2.TabIndex = 43
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.hlp.SetHelpKeyword(Me.cmdClose, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.cmdClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdClose.Location = New System.Drawing.Point(204, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.hlp.SetShowHelp(Me.cmdClose, True)
        Me.cmdClose.Size = New System.Drawing.Size(77, 27)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdSave, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSave.Image = My.Resources.Resources.icon_save
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(101, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.hlp.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(95, 27)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdAnmerkung
        '
        Me.hlp.SetHelpKeyword(Me.cmdAnmerkung, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.cmdAnmerkung, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAnmerkung.Location = New System.Drawing.Point(3, 3)
        Me.cmdAnmerkung.Name = "cmdAnmerkung"
        Me.hlp.SetShowHelp(Me.cmdAnmerkung, True)
        Me.cmdAnmerkung.Size = New System.Drawing.Size(75, 27)
        Me.cmdAnmerkung.TabIndex = 2
        Me.cmdAnmerkung.Text = "Anmerkung"
        Me.cmdAnmerkung.UseVisualStyleBackColor = True
        Me.cmdAnmerkung.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(348, 183)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 14)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Nachname"
        '
        'tbFName
        '
        Me.hlp.SetHelpKeyword(Me.tbFName, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbFName, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbFName.Location = New System.Drawing.Point(412, 183)
        Me.tbFName.Name = "tbFName"
        Me.hlp.SetShowHelp(Me.tbFName, True)
        Me.tbFName.Size = New System.Drawing.Size(180, 20)
        Me.tbFName.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(72, 233)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 14)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Telefonnummer"
        '
        'tbTel
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbTel, 2)
        Me.hlp.SetHelpKeyword(Me.tbTel, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbTel, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbTel.Location = New System.Drawing.Point(159, 233)
        Me.tbTel.Name = "tbTel"
        Me.hlp.SetShowHelp(Me.tbTel, True)
        Me.tbTel.Size = New System.Drawing.Size(247, 20)
        Me.tbTel.TabIndex = 8
        '
        'cmdIpa
        '
        Me.cmdIpa.AutoSize = True
        Me.cmdIpa.BackgroundImage = CType(resources.GetObject("cmdIpa.BackgroundImage"), System.Drawing.Image)
        Me.cmdIpa.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdIpa.FlatAppearance.BorderSize = 0
        Me.cmdIpa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIpa.ImageKey = "(Keine)"
        Me.cmdIpa.Location = New System.Drawing.Point(598, 183)
        Me.cmdIpa.MinimumSize = New System.Drawing.Size(21, 17)
        Me.cmdIpa.Name = "cmdIpa"
        Me.cmdIpa.Size = New System.Drawing.Size(21, 17)
        Me.cmdIpa.TabIndex = 51
        Me.cmdIpa.UseVisualStyleBackColor = True
        '
        'cmdloesen
        '
        Me.hlp.SetHelpKeyword(Me.cmdloesen, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.cmdloesen, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdloesen.Location = New System.Drawing.Point(661, 183)
        Me.cmdloesen.Name = "cmdloesen"
        Me.hlp.SetShowHelp(Me.cmdloesen, True)
        Me.cmdloesen.Size = New System.Drawing.Size(130, 19)
        Me.cmdloesen.TabIndex = 52
        Me.cmdloesen.Text = "freie Namenseingabe"
        Me.cmdloesen.UseVisualStyleBackColor = True
        '
        'tbDVNR
        '
        Me.hlp.SetHelpKeyword(Me.tbDVNR, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbDVNR, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbDVNR.Location = New System.Drawing.Point(661, 208)
        Me.tbDVNR.Name = "tbDVNR"
        Me.hlp.SetShowHelp(Me.tbDVNR, True)
        Me.tbDVNR.Size = New System.Drawing.Size(57, 20)
        Me.tbDVNR.TabIndex = 35
        Me.tbDVNR.Visible = False
        '
        'tbPnr
        '
        Me.hlp.SetHelpKeyword(Me.tbPnr, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbPnr, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbPnr.Location = New System.Drawing.Point(661, 233)
        Me.tbPnr.Name = "tbPnr"
        Me.hlp.SetShowHelp(Me.tbPnr, True)
        Me.tbPnr.Size = New System.Drawing.Size(108, 20)
        Me.tbPnr.TabIndex = 35
        Me.tbPnr.Visible = False
        '
        'tbAnmerkung
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbAnmerkung, 6)
        Me.tbAnmerkung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlp.SetHelpKeyword(Me.tbAnmerkung, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkB" & _
        "ogenEdit")
        Me.hlp.SetHelpNavigator(Me.tbAnmerkung, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAnmerkung.Location = New System.Drawing.Point(3, 455)
        Me.tbAnmerkung.Multiline = True
        Me.tbAnmerkung.Name = "tbAnmerkung"
        Me.tbAnmerkung.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.hlp.SetShowHelp(Me.tbAnmerkung, True)
        Me.tbAnmerkung.Size = New System.Drawing.Size(795, 81)
        Me.tbAnmerkung.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 435)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 14)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Anmerkung"
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(767, 3)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(31, 23)
        Me.cmdHelp.TabIndex = 263
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'BogenEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 582)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "BogenEdit"
        Me.Text = "BogenEdit"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dgQualitaeten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents panHTrim_Filter As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tbLiegID As System.Windows.Forms.TextBox
    Friend WithEvents tbLiegText As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbObjID As System.Windows.Forms.TextBox
    Friend WithEvents tbObjText As System.Windows.Forms.TextBox
    Friend WithEvents tbVname As System.Windows.Forms.TextBox
    Friend WithEvents tbFName As System.Windows.Forms.TextBox
    Friend WithEvents tbTel As System.Windows.Forms.TextBox
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents tbPnr As System.Windows.Forms.TextBox
    Friend WithEvents tbDVNR As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cbQualitaeten As System.Windows.Forms.ComboBox
    Friend WithEvents tbBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents tbAnzahl As System.Windows.Forms.TextBox
    Friend WithEvents tbKosten As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents dgQualitaeten As ISH.ISH_DataGridView
    Friend WithEvents cbDienststellen As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAnmerkung As System.Windows.Forms.Button
    Friend WithEvents cmdIpa As System.Windows.Forms.Button
    Friend WithEvents cmdloesen As System.Windows.Forms.Button
    Friend WithEvents colQname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnzahl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKosten As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBeschr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDel As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tbAnmerkung As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
End Class
