' Lets a user browse properties, the parking survey sheets recorded for each property, and reports
' over them. The left grid dgLIG holds either every readable property or the result of the
' combo-box filters, and each selection change loads that property's sheets into dgOBJ.
' Right-clicking dgOBJ adds, ends or merges sheets, and the edit column opens the BogenEdit
' dialog; every successful change reloads dgOBJ. Checked properties or sheets open FReports
' windows, which are tracked by ID so that they can be arranged, minimized and restored together.
' All methods share m_datasource and open and close its connection around each operation, and
' write and read rights combine the group policy loaded in the constructor with per-property
' policies.
Imports ISH
Imports ISH.BLL.FMParkplatzLayer
Imports ISH.XMLStructure.ISHDataSource
Imports ISH.BLL.LROOE

Public Class ucParkBogen

    ''' <summary>
    ''' Shared by every method; each operation opens the connection itself and closes it again,
    ''' including in its Catch block.
    ''' </summary>
    Private m_datasource As XMLStructure.ISHDataSource
    ''' <summary>
    ''' Passed on as the acting user to BogenEdit and to the insert calls made during a merge.
    ''' </summary>
    Private m_uid As Integer
    ''' <summary>
    ''' Group-wide policy, loaded once in the constructor; its GroupLevel decides whether property
    ''' rows are checked one by one, and its AllowWrite gates the context-menu actions.
    ''' </summary>
    Private m_SecPolicy As LROOESecurityPolicy
    ''' <summary>
    ''' Key used for both the group-wide and the per-property policy lookups.
    ''' </summary>
    Public Const ProvidedName As String = "Parkplatzmanagement"
    ''' <summary>
    ''' Replaced with a new adapter on every FillDgObj call.
    ''' </summary>
    Private m_objectDataAdapter As Data.Common.DbDataAdapter
    ''' <summary>
    ''' Open report windows keyed by FReports.ID; windows are added when opened and removed in
    ''' ReportFormClosing, and the arrange, minimize and restore handlers act on every entry.
    ''' </summary>
    Private m_ReportWindows As Generic.Dictionary(Of Guid, FReports) = New Generic.Dictionary(Of Guid, FReports)

    ''' <summary>
    ''' UID is kept for the editor and for inserts; DataSource is stored but not opened here.
    ''' </summary>
    Public Sub New(ByVal DataSource As XMLStructure.ISHDataSource, ByVal UID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' The policy is fetched by ProvidedName alone, not per property, so it only describes
        ' group rights.
        m_SecPolicy = LROOESecurityProvider.GetInheritedSecPolicy(ProvidedName)

        ' Code nach dem Aufruf von InitializeComponent hinzufügen
        m_datasource = DataSource
        m_uid = UID

        ' Requires the designer's hlp component to be an ISHHelpProvider, or the cast throws and
        ' the control cannot be constructed.
        DirectCast(hlp, ISH.BLL.ISHHelpProvider).InitializeHelpNamespaceFromType(GetType(ParkMain))
    End Sub

    ''' <summary>
    ''' Turning off AutoGenerateColumns keeps both grids to their designer columns, which the code
    ''' addresses by name (colLigID, colObjAutoID, colCkBoegen and others).
    ''' </summary>
    Private Sub ucParkBogen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        dgLIG.AutoGenerateColumns = False
        Me.dgOBJ.AutoGenerateColumns = False

        ' Combos are filled before the list; each call opens and closes its own connection.
        Call FillFilterCombos()
        Call FillLigList()

    End Sub

#Region "Methods"
    ''' <summary>
    ''' Loads the unfiltered property list into dgLIG, adds a report checkbox column and puts a
    ''' fixed row for sheets with no property at the top.
    ''' </summary>
    Private Sub FillLigList()
        Try
            m_datasource.OpenConnection()
            dgLIG.SuspendLayout()

            'Falls Benutzer keine Admin ist, dann Berechtigungsfilter checken
            Dim dt As Data.DataTable
            ' Levels of 100 or less keep every row; higher levels get a per-row read check below.
            If m_SecPolicy.GroupLevel <= 100 Then
                dt = ISH.BLL.FMParkplatzLayer.GetAllLiegenschaften(m_datasource)
            Else

                dt = ISH.BLL.FMParkplatzLayer.GetAllLiegenschaften(m_datasource)

                ' Rows are collected first and removed in a second loop, because removing from
                ' dt.Rows inside its own For Each would end the enumeration with an exception.
                Dim l As New ArrayList
                For Each dr As Data.DataRow In dt.Rows
                    Try
                        ' If the policy lookup for a row throws, the empty Catch leaves that row
                        ' in the list.
                        If Not LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, dr("LIEGID")).AllowRead Then
                            l.Add(dr)
                        End If
                    Catch ex As Exception
                    End Try
                Next

                For Each dr As Data.DataRow In l
                    dt.Rows.Remove(dr)
                Next
            End If

            ' New column for the report checkboxes; every row starts as DBNull, which cmdReports
            ' skips as unchecked.
            dt.Columns.Add("RepLiegObj", GetType(Boolean))

            ' The row is added after the permission filter, so the read check never removes it;
            ' its count comes from GetCntLieIDByLiegID for "000000".
            Dim dr_KeinZ As Data.DataRow = dt.NewRow
            dr_KeinZ("liegid") = "000000"
            dr_KeinZ("wirtschaftskoerper") = "keine Liegenschaft zugewiesen"
            dr_KeinZ("zugewBoegen") = GetCntLieIDByLiegID(m_datasource, "000000")

            ' Index 0 keeps it first regardless of the data's order.
            dt.Rows.InsertAt(dr_KeinZ, 0)

            dgLIG.DataSource = dt
            dgLIG.ResumeLayout()
            m_datasource.CloseConnection()
        Catch ex As Exception
            If Not m_datasource Is Nothing Then m_datasource.CloseConnection()
            dgLIG.ResumeLayout()
            MsgBox("Fehler beim Laden der Liegenschaften!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' Runs after the Try, so it is set even when loading failed.
        Me.colDatW.ValuesAreIcons = True
    End Sub

    ''' <summary>
    ''' Flips the report checkbox on the first click on its content.
    ''' </summary>
    Private Sub dgLIG_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgLIG.CellContentClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgLIG.Columns(e.ColumnIndex).Name = colRepLiegObj.Name Then
            Dim chk As DataGridViewCheckBoxCell = CType(Me.dgLIG.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCheckBoxCell)
            ' FormattedValue is what the cell currently shows, so the stored value becomes the
            ' opposite of the displayed state.
            chk.Value = Not CType(chk.FormattedValue, Boolean)
        End If
    End Sub

    ''' <summary>
    ''' Writes to the underlying DataRow instead of the cells, so rows that are not in view are
    ''' checked too; EndEdit then commits any cell still being edited.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        dgLIG.SuspendLayout()
        For Each r As DataGridViewRow In dgLIG.Rows
            DirectCast(r.DataBoundItem, Data.DataRowView).Row("RepLiegObj") = True
        Next
        dgLIG.EndEdit()
        dgLIG.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Mirror of mnuSelectAll_Click, setting every RepLiegObj to False.
    ''' </summary>
    Private Sub mnuDeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeselectAll.Click
        dgLIG.SuspendLayout()
        For Each r As DataGridViewRow In dgLIG.Rows
            DirectCast(r.DataBoundItem, DataRowView).Row("RepLiegObj") = False
        Next
        dgLIG.EndEdit()
        dgLIG.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Each new selection reloads the sheet grid for the selected property.
    ''' </summary>
    Private Sub dgLIG_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgLIG.SelectionChanged
        Call FillDgObj()

    End Sub

    ''' <summary>
    ''' Loads the sheets of the selected property into dgOBJ, limited to sheets without an end date
    ''' when chkAktiv is checked, and then restricts add and delete rows by write rights.
    ''' </summary>
    Private Sub FillDgObj()
        If dgLIG.SelectedRows.Count <= 0 Then Exit Sub
        ' If any child control fails validation, the grid keeps its previous contents.
        If Not Me.ValidateChildren Then Exit Sub
        ' A failed OpenConnection ends the reload quietly, with no message.
        If m_datasource Is Nothing OrElse Not m_datasource.OpenConnection() Then Exit Sub
        Dim Liegid As String = dgLIG.SelectedRows(0).Cells(colLigID.Name).Value

        Dim ds As Data.DataSet = New Data.DataSet
        Dim cmd As Data.Common.DbCommand = m_datasource.Connection.CreateCommand
        Dim strsql As String

        ' status is derived from end_date: NULL gives "Aktiv", any value gives "Inaktiv"; Report
        ' is a constant 'False' string column.
        strsql = "select *,case when end_date is null then 'Aktiv' Else 'Inaktiv' end as status, 'False' as Report ,t_objekt.bez as objektbez"
        strsql &= " from t_fm_parkplatzerhebung a left join t_objekt" & _
                  " on a.objekt_id = t_objekt.objid and a.liegid = t_objekt.liegid " & _
                  " where a.liegid='" & Replace(Liegid, "'", "''") & "'"

        ' With chkAktiv checked only sheets with a NULL end_date are loaded, which Berechtigungen
        ' relies on when enabling merge.
        If chkAktiv.Checked Then
            strsql &= " and end_date is null"
        End If
        ' Sorts by end_date first and by object within the same end date.
        strsql &= " order by end_date,objekt_id"

        cmd.CommandText = strsql
        m_objectDataAdapter = m_datasource.GetDataAdapter(cmd)
        Try
            m_objectDataAdapter.Fill(ds)
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Bögen!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' When Fill threw, ds has no tables, so this branch clears the grid instead of leaving the
        ' previous property's sheets.
        If Not ds.Tables.Count = 0 AndAlso Not ds.Tables(0).Rows.Count = 0 Then
            For Each dr As Data.DataRow In ds.Tables(0).Rows
                ' CR LF pairs in remarks become spaces so each remark shows on one grid line, for
                ' example "a\r\nb" becomes "a b".
                dr("anmerkung") = dr("anmerkung").ToString.Replace(Chr(13) & Chr(10), " ")
            Next
            Me.dgOBJ.DataSource = ds.Tables(0)
        Else
            Me.dgOBJ.DataSource = Nothing
            Me.dgOBJ.Rows.Clear()
        End If

        'SecPolicy globale Liegenschaft kein Schreibrecht
        Dim SecPolicy As ISH.BLL.LROOE.LROOESecurityPolicy = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, Liegid)
        ' And binds tighter than Or, so this reads: property write right, or (group level 100 or
        ' less and group write right); if neither holds, adding and deleting rows is switched off.
        If Not (SecPolicy.AllowWrite Or m_SecPolicy.GroupLevel <= 100 And m_SecPolicy.AllowWrite) Then

            Me.dgOBJ.AllowUserToAddRows = False
            Me.dgOBJ.AllowUserToDeleteRows = False
        End If

        m_datasource.CloseConnection()
    End Sub

    ''' <summary>
    ''' Checking applies the filter and shows the count label; unchecking reloads the full list and
    ''' hides the label.
    ''' </summary>
    Private Sub chkFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilter.CheckedChanged
        If chkFilter.Checked Then
            ' The refresh handler only filters while chkFilter is checked, which is already true
            ' here.
            Call cmdRefreshFilter_Click(Me, New EventArgs)
            chkFilter.BackColor = Color.Khaki
            ShowFilterStatus()
        Else
            ' FillLigList also restores the fixed no-property row that the filtered list does not
            ' include.
            Call FillLigList()
            chkFilter.BackColor = Color.Transparent
            HideFilterStatus()
        End If
    End Sub

    ''' <summary>
    ''' Each filter combo gets the distinct values from the database plus a leading "*" row, which
    ''' FillLiegListFilter turns into "%", a match-everything pattern.
    ''' </summary>
    Private Sub FillFilterCombos()
        Try
            m_datasource.OpenConnection()

            Dim dt As Data.DataTable = ISH.BLL.FMParkplatzLayer.GetDistinctLiegIDs(m_datasource)
            ' Only column 0 is set, so the loaded values must sit in the first column for "*" to
            ' land in the ValueMember column.
            dt.Rows.InsertAt(dt.NewRow, 0)
            dt.Rows(0)(0) = "*"
            cmbLiegID.ValueMember = "LiegID"
            cmbLiegID.DataSource = dt

            dt = ISH.BLL.FMParkplatzLayer.GetDistinctWirtschaftskoerper(m_datasource)
            dt.Rows.InsertAt(dt.NewRow, 0)
            dt.Rows(0)(0) = "*"
            cmbWEinheit.ValueMember = "Wirtschaftskoerper"
            cmbWEinheit.DataSource = dt

            dt = ISH.BLL.FMParkplatzLayer.GetDistinctEigentuemer(m_datasource)
            dt.Rows.InsertAt(dt.NewRow, 0)
            dt.Rows(0)(0) = "*"
            cmbEig.ValueMember = "Eigentuemer"
            cmbEig.DataSource = dt

            dt = ISH.BLL.FMParkplatzLayer.GetDistinctAdresse(m_datasource)
            dt.Rows.InsertAt(dt.NewRow, 0)
            dt.Rows(0)(0) = "*"
            cmbAdresse.ValueMember = "Adresse"
            cmbAdresse.DataSource = dt

            dt = ISH.BLL.FMParkplatzLayer.GetDistinctObjekttyp(m_datasource)
            dt.Rows.InsertAt(dt.NewRow, 0)
            dt.Rows(0)(0) = "*"
            cmbObjTyp.ValueMember = "objekttyp"
            cmbObjTyp.DataSource = dt

            ' The parking-count combo has no database values; it only offers "*" and otherwise
            ' takes typed text.
            dt = New Data.DataTable
            dt.Columns.Add("GRSTNr", GetType(String))
            dt.Rows.InsertAt(dt.NewRow, 0)
            dt.Rows(0)(0) = "*"
            cmbParkAnz.ValueMember = "GRSTNr"
            cmbParkAnz.DataSource = dt

            m_datasource.CloseConnection()
        Catch ex As Exception
            If Not m_datasource Is Nothing Then m_datasource.CloseConnection()
            MsgBox("Fehler beim Laden der Filterwerte!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of property rows shown after filtering; 0 is set first so any exception
    ''' also returns 0.
    ''' </summary>
    Private Function FillLiegListFilter() As Integer
        Try
            FillLiegListFilter = 0

            m_datasource.OpenConnection()

            Dim cmd As Data.IDbCommand = m_datasource.Connection.CreateCommand
            ' AdaptFilterSql must run before the placeholders are replaced, because it looks for
            ' the text "Like @liegid" and similar, which no longer exists after substitution.
            cmd.CommandText = AdaptFilterSql(My.Resources.sqlLiegListFilter_SS)
            ' Each placeholder becomes a quoted literal: "*" turns into "%" and single quotes are
            ' doubled, for example "12*" becomes '12%' and "O'N" becomes 'O''N'.
            cmd.CommandText = cmd.CommandText.Replace("@liegid", "'" & Me.cmbLiegID.Text.Replace("*", "%").Replace("'", "''") & "'")
            cmd.CommandText = cmd.CommandText.Replace("@weinheit", "'" & Me.cmbWEinheit.Text.Replace("*", "%").Replace("'", "''") & "'")
            cmd.CommandText = cmd.CommandText.Replace("@adr", "'" & Me.cmbAdresse.Text.Replace("*", "%").Replace("'", "''") & "'")
            cmd.CommandText = cmd.CommandText.Replace("@objtyp", "'" & Me.cmbObjTyp.Text.Replace("*", "%").Replace("'", "''") & "'")
            cmd.CommandText = cmd.CommandText.Replace("@eig", "'" & Me.cmbEig.Text.Replace("*", "%").Replace("'", "''") & "'")
            cmd.CommandText = cmd.CommandText.Replace("@parkcnt", "'" & Me.cmbParkAnz.Text.Replace("*", "%").Replace("'", "''") & "'")

            Dim da As Data.Common.DbDataAdapter = m_datasource.GetDataAdapter(cmd)

            Dim ds As New Data.DataSet
            da.Fill(ds)
            Dim dt As Data.DataTable = ds.Tables(0)

            ' Same per-row read check as in FillLigList, with the same deferred removal and
            ' swallowed lookup errors.
            If m_SecPolicy.GroupLevel > 100 Then

                Dim l As New ArrayList
                For Each dr As Data.DataRow In dt.Rows
                    Try
                        If Not LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, dr("LIEGID")).AllowRead Then
                            l.Add(dr)
                        End If
                    Catch ex As Exception

                    End Try

                Next

                For Each dr As Data.DataRow In l
                    dt.Rows.Remove(dr)
                Next
            End If

            dt.AcceptChanges()
            ' Added after the query, so the report checkboxes start as DBNull just as in
            ' FillLigList.
            dt.Columns.Add("RepLiegObj", GetType(Boolean))

            dgLIG.DataSource = dt
            FillLiegListFilter = dt.Rows.Count

            cmd.Dispose()
            m_datasource.CloseConnection()
        Catch ex As Exception
            If Not m_datasource Is Nothing Then m_datasource.CloseConnection()
            MsgBox("Fehler beim Filtern der Liegenschaften!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    Private Function AdaptFilterSql(ByVal sql As String) As String
        ' "a Like @liegid" becomes "a  Not Like @liegid", and after substitution with "1*" it
        ' becomes "a  Not Like '1%'", which lists all properties whose ID does not start with 1.
        If Me.chkFilLiegID.Checked Then sql = sql.Replace("Like @liegid", " Not Like @liegid")
        If Me.chkFilWIEin.Checked Then sql = sql.Replace("Like @weinheit", " Not Like @weinheit")
        If Me.chkFilAdr.Checked Then sql = sql.Replace("Like @adr", " Not Like @adr")
        If Me.chkFilObjtyp.Checked Then sql = sql.Replace("Like @objtyp", " Not Like @objtyp")
        If Me.chkParkAnz.Checked Then sql = sql.Replace("Like @parkcnt", " Not Like @parkcnt")
        If Me.chkFilEig.Checked Then sql = sql.Replace("Like @eig", " Not Like @eig")

        Return sql
    End Function

    ''' <summary>
    ''' Moves the grid down and shrinks it by the label's height to make room for the count label;
    ''' HideFilterStatus undoes exactly this.
    ''' </summary>
    Private Sub ShowFilterStatus()
        ' The two methods are only called from chkFilter_CheckedChanged, whose branches alternate,
        ' so each shift down is followed by one shift up.
        dgLIG.Location = New Point(dgLIG.Location.X, dgLIG.Location.Y + lblFilterCount.Height)
        dgLIG.Height -= lblFilterCount.Height
        panHTrim_Filter.Top += lblFilterCount.Height

        lblFilterCount.Left = chkFilAdr.Left
        lblFilterCount.Top = chkFilAdr.Top + chkFilAdr.Height + 2
        lblFilterCount.Width = dgLIG.Width - 10

        lblFilterCount.Visible = True
    End Sub

    ''' <summary>
    ''' Reverses ShowFilterStatus by the same label height; the label stays where it was placed and
    ''' is only hidden.
    ''' </summary>
    Private Sub HideFilterStatus()
        dgLIG.Location = New Point(dgLIG.Location.X, dgLIG.Location.Y - lblFilterCount.Height)
        panHTrim_Filter.Top -= lblFilterCount.Height
        dgLIG.Height += lblFilterCount.Height

        lblFilterCount.Visible = False
    End Sub

    ''' <summary>
    ''' Re-runs the filter with the current combo texts and shows the resulting count.
    ''' </summary>
    Private Sub cmdRefreshFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshFilter.Click
        If chkFilter.Checked Then
            Dim rowCount As Integer = FillLiegListFilter()
            lblFilterCount.Text = rowCount & " Liegenschaften gefiltert."
        End If
    End Sub

    ''' <summary>
    ''' Enter refreshes the filter from five of the six combos; cmbEig is not in the handler list,
    ''' so a change there takes effect through the refresh button or chkFilter.
    ''' </summary>
    Private Sub cmbLiegID_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbLiegID.KeyDown, cmbAdresse.KeyDown, cmbWEinheit.KeyDown, cmbObjTyp.KeyDown, cmbParkAnz.KeyDown
        If chkFilter.Checked And e.KeyCode = Keys.Enter Then
            Dim rowCount As Integer = FillLiegListFilter()
            lblFilterCount.Text = rowCount & " Liegenschaften gefiltert."
        End If
    End Sub

    Private Sub chkFilWIEin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilWIEin.CheckedChanged
        Call ColorChange(sender)
    End Sub

    Private Sub chkFilAdr_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilAdr.CheckStateChanged
        Call ColorChange(sender)
    End Sub

    Private Sub chkFilEig_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilEig.CheckStateChanged
        Call ColorChange(sender)
    End Sub

    Private Sub chkParkAnz_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkParkAnz.CheckStateChanged
        Call ColorChange(sender)
    End Sub

    Private Sub chkFilLiegID_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilLiegID.CheckStateChanged
        Call ColorChange(sender)
    End Sub

    Private Sub chkFilObjtyp_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilObjtyp.CheckStateChanged
        Call ColorChange(sender)
    End Sub

    ''' <summary>
    ''' Colors an exclusion checkbox light red when checked (Not Like) and light green when
    ''' unchecked (Like); all six exclusion handlers share this method.
    ''' </summary>
    Private Sub ColorChange(ByVal tCheckBox As CheckBox)
        tCheckBox.BackColor = IIf(tCheckBox.Checked, System.Drawing.Color.FromArgb(255, 192, 192), System.Drawing.Color.FromArgb(192, 255, 192))
    End Sub

    ''' <summary>
    ''' A right click on a cell prepares and shows the context menu for that sheet, a right click
    ''' elsewhere shows it with only "add" possible, and a left click in the edit column opens the
    ''' sheet editor.
    ''' </summary>
    Private Sub dgOBJ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgOBJ.MouseClick
        Try
            Dim hti As DataGridView.HitTestInfo = Me.dgOBJ.HitTest(e.X, e.Y)

            Dim RowIndex As Integer = hti.RowIndex
            Dim ColIndex As Integer = hti.ColumnIndex
            ' All three menu items start disabled on every click, so items are only enabled by the
            ' branch that handles the click.
            Me.cmsBogenAdd.Enabled = False
            Me.cmsBogenEnddate.Enabled = False
            Me.cmsBoegenMerge.Enabled = False

            If ColIndex >= 0 AndAlso RowIndex >= 0 Then
                If e.Button = MouseButtons.Right Then
                    Dim dgr As DataGridViewRow = Me.dgOBJ.Rows(RowIndex)
                    Me.cmsBogenAdd.Enabled = m_SecPolicy.AllowWrite
                    ' The row is stored in the Tag, where Berechtigungen reads its end date and
                    ' cmsBogenEnddate_Click reads its ID.
                    Me.cmsBogenEnddate.Tag = dgr

                    'Plugin Rechte können hier nicht geprüft werden, dafür müsste Jedoch ein Objekt Secpolicy geladen werden
                    'außerdem steht aufs Enddateanpassen im Tag bereits die dgr drin

                    Call Berechtigungen()
                    Me.cmsDGObj.Show(Me.dgOBJ, e.X, e.Y + 5)
                ElseIf Me.dgOBJ.Columns(ColIndex).Name = Me.colEdit.Name Then
                    ' The cell value is turned into a string and then implicitly into an Integer,
                    ' so an empty or non-numeric ID throws and the empty Catch below ends the
                    ' click without a message.
                    Dim AutoID As Integer = Me.dgOBJ.Rows(RowIndex).Cells("colObjAutoID").Value.ToString

                    Dim frm As BogenEdit = New BogenEdit(m_datasource, AutoID, m_uid, ModeEnumErhebung.bearbeiten, "")
                    frm.Icon = Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
                    frm.Text = "Parkplatzerhebung"
                    frm.StartPosition = FormStartPosition.CenterParent

                    ' The grid is only reloaded when the editor reports OK.
                    If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Call Me.FillDgObj()
                End If
            Else
                ' Outside the cells, end date and merge stay disabled from the reset above.
                If e.Button = MouseButtons.Right Then
                    Me.cmsBogenAdd.Enabled = m_SecPolicy.AllowWrite
                    Me.cmsDGObj.Show(Me.dgOBJ, e.X, e.Y + 5)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ends the sheet whose row was stored in the Tag by the last right click on a cell, then
    ''' reloads the grid.
    ''' </summary>
    Private Sub cmsBogenEnddate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsBogenEnddate.Click
        Dim AutoID As Integer = DirectCast(Me.cmsBogenEnddate.Tag, DataGridViewRow).Cells("colObjAutoID").Value.ToString
        SetEndateParkplatzerhebung(m_datasource, AutoID)
        Call FillDgObj()
    End Sub

    Private Sub cmsBogenAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsBogenAdd.Click
        ' Requires a selected property row; ID 0 with mode neu creates a new sheet for that
        ' property.
        Dim frm As BogenEdit = New BogenEdit(m_datasource, 0, m_uid, ModeEnumErhebung.neu, Me.dgLIG.SelectedRows(0).Cells(Me.colLigID.Name).Value)
        frm.Icon = Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
        frm.Text = "Parkplatzerhebung"
        frm.StartPosition = FormStartPosition.CenterParent
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Call Me.FillDgObj()
    End Sub

    ''' <summary>
    ''' Merging creates one new survey from the checked ones, copies every quality line of all
    ''' checked surveys into it, and only then sets the end date on the old ones. If it stops
    ''' partway, the earlier steps stay done; the error is shown and the list reloaded.
    ''' </summary>
    Private Sub cmsBoegenMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsBoegenMerge.Click
        Try
            Dim ParamPkDIn As String = ""
            Me.dgOBJ.EndEdit()
            ' Builds a quoted comma list of the checked sheet IDs, for example "'12','15',";
            ' DBNull checkboxes count as unchecked.
            For Each dgr As DataGridViewRow In Me.dgOBJ.Rows
                If Not IsDBNull(dgr.Cells(Me.colCkBoegen.Name).Value) Then
                    If dgr.Cells(Me.colCkBoegen.Name).Value = True Then
                        ParamPkDIn &= "'" & dgr.Cells(Me.colObjAutoID.Name).Value & "',"
                    End If
                End If

            Next
            ParamPkDIn = ParamPkDIn.TrimEnd(","c)

            ' A comma only appears with two or more IDs: one checked sheet leaves "'12'" after
            ' trimming and shows the message instead.
            If ParamPkDIn.Contains(",") Then
                Dim dtQualites As Data.DataTable = GetAllQualitesByParkplatzIDs(m_datasource, ParamPkDIn)
                ' The header fields of the new sheet come from the first row this query returns
                ' for the checked IDs.
                Dim dr_newBogen As Data.DataRow = GetAllParkplatzerhebungsdatenIDs(m_datasource, ParamPkDIn).Rows(0)

                ' The insert and the query for its ID share one open connection, so @@IDENTITY is
                ' the new survey's ID even when another user inserts a survey at the same moment.
                m_datasource.OpenConnection()
                Call InsertParkplatzbogen(m_datasource, dr_newBogen("liegid").ToString, _
                                                        dr_newBogen("objekt_id").ToString, _
                                                        dr_newBogen("dst_id"), _
                                                        dr_newBogen("vnam").ToString, _
                                                        dr_newBogen("fnam").ToString, _
                                                        dr_newBogen("telnr").ToString, _
                                                        dr_newBogen("email").ToString, _
                                                        dr_newBogen("pnr").ToString, _
                                                        dr_newBogen("dvernr").ToString, _
                                                        dr_newBogen("anmerkung").ToString, m_uid)

                Dim NewBiD As Integer = CInt(m_datasource.RunQuery("SELECT @@IDENTITY").Rows(0)(0))
                ' Closed before the quality copy; InsertParkplatzbogenDatatable is called
                ' afterwards without an explicit OpenConnection here.
                m_datasource.CloseConnection()

                ' Every quality line of every checked sheet is inserted under the new ID, so two
                ' sheets with three lines each give six lines.
                For Each dr As Data.DataRow In dtQualites.Rows
                    Call InsertParkplatzbogenDatatable(m_datasource, _
                                                       NewBiD, _
                                                       dr("qid"), _
                                                       dr("anzahl"), _
                                                       dr("kosten"), _
                                                       dr("beschreibung").ToString, m_uid)
                Next

                SetEndateParkplatzerhebungIDs(m_datasource, ParamPkDIn)
                MsgBox("Bögen erfolgreich zusammengeführt", MsgBoxStyle.Information)
                Call FillDgObj()
            Else
                MsgBox("Zum zusammenführen müssen Sie mehrere Bögen auswählen!", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            If Not m_datasource Is Nothing Then m_datasource.CloseConnection()
            MsgBox("Fehler beim Zusammenführen der Bögen!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            ' Reloads even after a failure, so the grid shows whatever steps did complete.
            Call FillDgObj()
        End Try
    End Sub

    Private Sub chkAktiv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAktiv.CheckedChanged
        Call FillDgObj()
    End Sub

    ''' <summary>
    ''' Sets the end-date and merge menu items for the row stored in cmsBogenEnddate.Tag; called
    ''' only after that Tag is set.
    ''' </summary>
    Private Sub Berechtigungen()
        Try
            'nur Gruppenrecht prüfen, da Liegenschaft nicht zugeordnet
            Me.cmsBogenEnddate.Enabled = m_SecPolicy.AllowWrite

            ' Merge needs group write rights and the active-only view, so only sheets without an
            ' end date can be checked for it.
            If m_SecPolicy.AllowWrite = True AndAlso chkAktiv.Checked = True Then
                cmsBoegenMerge.Enabled = True
            Else
                cmsBoegenMerge.Enabled = False
            End If
            ' A sheet that already has an end date cannot be ended again; an exception here leaves
            ' the merge setting made above in place.
            If DirectCast(Me.cmsBogenEnddate.Tag, DataGridViewRow).Cells("colEnddate").Value.ToString.Length > 0 Then
                Me.cmsBogenEnddate.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Closes the form that hosts this control, so the control must sit on a form when the button
    ''' is used.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.ParentForm.Close()
    End Sub

#Region "Reports"
    ''' <summary>
    ''' Opens a report window for the checked properties or, when no property is checked, for the
    ''' checked sheets.
    ''' </summary>
    Private Sub cmdReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReports.Click
        Try
            Dim ParamPkDIn As String = ""
            Dim ParamPkDInBoegen As String = ""
            For Each dgr As DataGridViewRow In Me.dgLIG.Rows
                If Not IsDBNull(dgr.Cells(Me.colRepLiegObj.Name).Value) Then
                    If dgr.Cells(Me.colRepLiegObj.Name).Value = True Then
                        ParamPkDIn &= "'" & dgr.Cells(Me.colLigID.Name).Value & "',"
                    End If
                End If
            Next
            ' For example, one checked property gives "'123'" and two give "'123','456'".
            ParamPkDIn = ParamPkDIn.TrimEnd(","c)

            ' Sheets are only collected when fewer than two properties are checked; with exactly
            ' one checked property they are collected but the property branch below still wins.
            If Not ParamPkDIn.Contains(",") Then
                For Each dgr As DataGridViewRow In Me.dgOBJ.Rows
                    If Not IsDBNull(dgr.Cells(Me.colCkBoegen.Name).Value) Then
                        If dgr.Cells(Me.colCkBoegen.Name).Value = True Then
                            ParamPkDInBoegen &= "'" & dgr.Cells(Me.colObjAutoID.Name).Value & "',"
                        End If
                    End If
                Next
                ParamPkDInBoegen = ParamPkDInBoegen.TrimEnd(","c)
            End If

            ' Any non-empty property list takes priority, so the sheet list is used only when no
            ' property is checked.
            If ParamPkDIn <> String.Empty Then

                Dim ReportPath As String = PlugInLib.PlugInManager.ReportsPath
                Dim ReportWindow As New FReports(ReportPath, "PME", New String() {"000000-000"}, m_datasource.Connection, "", ISH.BLL.LROOE.LROOESecurityProvider.CurrentUser.Name, ReportWindowStyle.NewWindow, EnumReportAusgabe.normal)
                'Neu seit 2012 wird Filter der IDs beim öffnen des Reports schon mitgegeben.
                ReportWindow.Filter = ISH.BLL.LROOE.FReports.FilterScope.Krz60

                AddHandler ReportWindow.FormClosing, AddressOf ReportFormClosing
                AddHandler ReportWindow.ArrangeReportWindows, AddressOf ArrangeReportWindows
                AddHandler ReportWindow.MinimizeReportWindows, AddressOf MinimizeWindows
                AddHandler ReportWindow.RestoreReportWindows, AddressOf RestoreWindows
                ' For properties @ids is a subquery returning all sheet IDs of those properties,
                ' while the sheet branch passes the quoted ID list itself under the same key.
                Dim SqlIN As String = "(select id from t_fm_parkplatzerhebung where liegid in(" & ParamPkDIn & "))"
                ReportWindow.SQLParameters.Add("@ids", SqlIN)
                ' Registered so that this window's arrange, minimize and restore events reach all
                ' open report windows.
                m_ReportWindows.Add(ReportWindow.ID, ReportWindow)

                'Haupfenster Mittig anzeigen
                ReportWindow.StartPosition = FormStartPosition.CenterScreen
                ReportWindow.Show()

            ElseIf ParamPkDInBoegen <> String.Empty Then
                Dim ReportPath As String = PlugInLib.PlugInManager.ReportsPath
                Dim ReportWindow As New FReports(ReportPath, "PME", New String() {"000000-000"}, m_datasource.Connection, "", ISH.BLL.LROOE.LROOESecurityProvider.CurrentUser.Name, ReportWindowStyle.NewWindow, EnumReportAusgabe.normal)
                'Neu seit 2012 wird Filter der IDs beim öffnen des Reports schon mitgegeben.
                ReportWindow.Filter = ISH.BLL.LROOE.FReports.FilterScope.Krz60

                AddHandler ReportWindow.FormClosing, AddressOf ReportFormClosing
                AddHandler ReportWindow.ArrangeReportWindows, AddressOf ArrangeReportWindows
                AddHandler ReportWindow.MinimizeReportWindows, AddressOf MinimizeWindows
                AddHandler ReportWindow.RestoreReportWindows, AddressOf RestoreWindows
                ReportWindow.SQLParameters.Add("@ids", ParamPkDInBoegen)
                m_ReportWindows.Add(ReportWindow.ID, ReportWindow)

                'Haupfenster Mittig anzeigen
                ReportWindow.StartPosition = FormStartPosition.CenterScreen
                ReportWindow.Show()

            Else
                MsgBox("Bitte wählen sie zuerst die Liegenschaften bzw. den Bogen aus, über welche Sie Informationen erhalten wollen!", MsgBoxStyle.Information, "Liegenschaftskurzinfo...")
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Berichtsfensters!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Berichte...")
        End Try
    End Sub

    ''' <summary>
    ''' Removes a closing report window from the registry unless its Tag is "IGNORE"; an untagged
    ''' window compares unequal to "IGNORE" and is removed.
    ''' </summary>
    Private Sub ReportFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim frm As FReports = DirectCast(sender, FReports)
            Dim key As Guid = frm.ID
            If m_ReportWindows.ContainsKey(key) Then
                If frm.Tag <> "IGNORE" Then
                    m_ReportWindows.Remove(key)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Tiles all registered report windows side by side across the working area of the screen that
    ''' shows the sender.
    ''' </summary>
    Private Sub ArrangeReportWindows(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim scr As Screen = Screen.FromHandle(DirectCast(sender, FReports).Handle)
        ' The Double quotient is rounded into an Integer; 1920 pixels and 3 windows give 640 per
        ' window, placed at x 0, 640 and 1280.
        Dim w As Integer = scr.WorkingArea.Width / m_ReportWindows.Count
        Dim i As Integer = 0
        For Each Report As Form In m_ReportWindows.Values
            Report.WindowState = FormWindowState.Normal
            Report.Location = New Point(w * i, 0)
            Report.Size = New Size(w, scr.WorkingArea.Height)
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Minimizes every registered report window, whichever one raised the event.
    ''' </summary>
    Private Sub MinimizeWindows(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each Report As Form In m_ReportWindows.Values
            Report.WindowState = FormWindowState.Minimized
        Next
    End Sub

    ''' <summary>
    ''' Sets every registered report window back to Normal, which also undoes a maximized state.
    ''' </summary>
    Private Sub RestoreWindows(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each Report As Form In m_ReportWindows.Values
            Report.WindowState = FormWindowState.Normal
        Next
    End Sub
#End Region
    ''' <summary>
    ''' Opens this screen's topic in the plug-in help through PlugInManager.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkParkerheb")
    End Sub
End Class
