' Drives the parking-space grid and the grid of eligible users in this plug-in control. Choosing a
' version or department reloads both grids, and the sub-department filter narrows the space grid.
' Two toolbar buttons act as exclusive modes that set the columns shown and what a drag from the
' user grid does. In attach mode, rows sharing a parking number are merged into one row with extra
' holder columns; in user-edit mode the rows are shown as they are and colored by
' CorrectDetailTable. CheckChanges settles pending grid edits before the grid is refiltered or a
' department is reloaded.
Imports System.Windows.Forms.ToolBarButton
Imports ISH.LogHandler
Imports System.ComponentModel
Imports ISH.Interfaces
Imports ISH.ISHUtilities
Imports Secure = Secure.Interface
Imports rkv = RKVView.BLL
Imports LROOEXMLData = ISH.XMLClasses
Imports ISH.Persistence
Imports System.Security.Cryptography
Imports ISH.BLL
Imports ISH.XMLClasses
Imports System.Data
Imports ISH.BLL.Persons

Partial Public Class ParkMain
    Inherits ISH.PlugInLib.AbstractPlugInUC

#Region "Private Methods"

    ''' <summary>
    ''' Rebinds dgParkplatz to a filtered view and then syncs the DSH grid columns. Each branch sets
    ''' m_DSHColCount before the column loop at the end reads it.
    ''' </summary>
    Private Sub ApplyDGParkplatzFilter()
        'Vor dem Filtern sichern!
        CheckChanges()

        ' sWhere is used as a Like pattern. It is "%" to match everything when the filter is empty
        ' or switched off; otherwise single quotes are doubled so the text fits inside the quoted
        ' filter expression, e.g. O'Neil becomes O''Neil.
        Dim sWhere As String
        If tscUAbtFilter.Text = String.Empty OrElse tsbEnableFilter.Checked = False Then
            sWhere = "%"
        Else
            sWhere = tscUAbtFilter.Text.Replace("'", "''")
        End If

        ' The merge needs rows of one PNUM to follow each other, because i restarts only when PNUM
        ' changes and lastRow is replaced only by the first row of a number.
        If tsbParkAttach.Checked Then
            Dim PNUM_OLD As String = String.Empty
            Dim meta As New Hashtable
            Dim NewDSH As ArrayList = New ArrayList
            Dim lastRow As DataRow = Nothing
            Dim i As Integer = 0
            ' Works on a copy, so the added DSH columns and removed rows never reach
            ' m_dtParkplatz, which the other branch binds directly.
            Dim dtMutterParkplatz As DataTable = m_dtParkplatz.Copy
            m_DSHColCount = 0
            For Each row As DataRow In dtMutterParkplatz.Rows
                'If New Parkplatz then reset
                If row("PNUM").ToString <> PNUM_OLD Then
                    i = 0
                End If
                ' Reached for the second and later rows of an already registered parking number;
                ' the row is queued for removal and folded into lastRow.
                If meta.ContainsKey(row("PNUM")) Then
                    NewDSH.Add(row)
                    ' A DSHn/DSHIn column pair is added only when this group has more extra rows
                    ' than any earlier group. For groups of 1, 3 and 2 rows, m_DSHColCount ends at
                    ' 2.
                    If i >= m_DSHColCount Then
                        dtMutterParkplatz.Columns.Add("DSH" & m_DSHColCount, GetType(String))
                        dtMutterParkplatz.Columns.Add("DSHI" & m_DSHColCount, GetType(String))
                        m_DSHColCount += 1
                    End If
                    ' Appends the extra row's sub-department unless that text followed by a comma
                    ' is already present, then trims the result and strips a leading comma, which
                    ' appears when the kept value was empty.
                    If Not lastRow("UABTEILUNG").ToString.Contains(row("UABTEILUNG") & ",") Then
                        lastRow("UABTEILUNG") &= ", " & row("UABTEILUNG")
                        lastRow("UABTEILUNG") = Trim(lastRow("UABTEILUNG") & "").TrimStart(",")
                    End If
                    ' DSHi holds the extra row's IDENT and DSHIi holds its ROW_ID, so the kept row
                    ' carries every holder of that space.
                    lastRow("DSH" & i) = row("IDENT")
                    lastRow("DSHI" & i) = row("ROW_ID")
                    i += 1
                Else
                    ' Only positive parking numbers are registered, so rows with PNUM 0 or below
                    ' are never merged and stay as separate rows.
                    If row("PNUM") > 0 Then
                        meta.Add(row("PNUM"), String.Empty)
                    End If
                    lastRow = row

                End If
                PNUM_OLD = row("PNUM").ToString
            Next
            ' Rows are removed after the loop, because removing them while For Each enumerates the
            ' same collection would throw.
            For Each row As DataRow In NewDSH
                dtMutterParkplatz.Rows.Remove(row)
            Next
            ' The merged rows start unchanged, so only the user's edits are saved or rejected.
            dtMutterParkplatz.AcceptChanges()

            ' The row-changing handler is attached to the copy, since edits in this mode land
            ' there rather than in m_dtParkplatz.
            AddHandler dtMutterParkplatz.RowChanging, AddressOf dtParkplatzRowChanging
            ' Attach mode shows only real spaces (PNUM > 0), sorted by PNUM. Appending '' makes
            ' Like compare the text of UABTEILUNG, and rows without a sub-department always pass.
            Dim dvAllDetails As New DataView(dtMutterParkplatz, "PNUM >0 AND ((UABTEILUNG + '') Like '" & sWhere & "' OR UABTEILUNG IS NULL)", "PNUM", DataViewRowState.CurrentRows)
            dgParkplatz.DataSource = dvAllDetails
        Else
            ' Without merging there are no DSH columns, so the loop below removes any that remain
            ' from attach mode.
            m_DSHColCount = 0
            ' This view also keeps PNUM 0 rows and sorts by IDENT. CorrectDetailTable must run
            ' after binding because it walks the grid rows.
            Dim dvAllParkplatze As New DataView(m_dtParkplatz, "PNUM>=0 AND ((UABTEILUNG + '') Like '" & sWhere & "' OR UABTEILUNG IS NULL)", "IDENT", DataViewRowState.CurrentRows)
            dgParkplatz.DataSource = dvAllParkplatze
            CorrectDetailTable(m_dtParkplatz)
        End If
        ' Keeps up to 41 DSH grid columns in step with m_DSHColCount: missing ones are inserted
        ' read-only at position 6, and surplus ones are removed. Each insert at 6 pushes earlier
        ' ones right, so DSH0 ends up rightmost when several are added in one pass.
        For i As Integer = 0 To 40
            If i <= m_DSHColCount - 1 Then
                If Not dgParkplatz.Columns.Contains("DSH" & i) Then
                    Dim dgTextIDCol As New DataGridViewTextBoxColumn
                    dgTextIDCol.Name = "DSH" & i
                    dgTextIDCol.DataPropertyName = "DSH" & i
                    dgTextIDCol.HeaderText = ""
                    dgTextIDCol.Width = 70
                    dgTextIDCol.ReadOnly = True
                    dgParkplatz.Columns.Insert(6, dgTextIDCol)
                End If
            ElseIf dgParkplatz.Columns.Contains("DSH" & i) Then
                dgParkplatz.Columns.Remove("DSH" & i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Uses dt only to add the display columns; colors come from the bound grid rows. The three
    ''' checks run in order, so a later match overrides an earlier color: khaki, then light green,
    ''' then light salmon.
    ''' </summary>
    Private Sub CorrectDetailTable(ByVal dt As DataTable)
        ' Both columns are always added together, so checking one is enough.
        If Not dt.Columns.Contains("DSTNRZK_BE") Then
            dt.Columns.Add("DSTNRZK_BE", GetType(String))
            dt.Columns.Add("DSTNRZK_IPA", GetType(String))
        End If
        For Each dr As DataGridViewRow In dgParkplatz.Rows
            Dim dRow As DataRow = CType(dr.DataBoundItem, DataRowView).Row
            'Hervorhebung von Dauerstellplätzen (wenn nicht freier Parkplatz)
            If dRow("PFREI") = False AndAlso Val(dRow("PERSTYPE").ToString) = 10 Then
                ' FILTER_DSTNRK is searched for the quoted DSTNRK, e.g. 'A1'. Display text and
                ' color are set only when it is absent.
                If InStr(dRow("FILTER_DSTNRK").ToString.Trim, "'" & dRow("DSTNRK").ToString.Trim & "'") = 0 Then '<- nur der erste wird behandelt
                    Dim dsnr As String = dRow("DSTNRK")
                    If dsnr <> String.Empty Then
                        ' Only the first comma-separated entry is kept, e.g. "A1,B2" gives "A1".
                        dsnr = (dsnr.Split(","))(0)
                    End If
                    Dim dsnrzk As String = dRow("DSTNRZK").ToString
                    If dsnrzk <> String.Empty Then
                        dsnrzk = (dsnrzk.Split(","))(0)
                    End If

                    ' Builds the display text from both first entries, e.g. "A1 / Z3".
                    dRow("DSTNRZK_BE") = dsnr.Trim & " / " & dsnrzk.Trim

                    dRow("DSTNRZK_IPA") = dRow("IPA_DSTNRK") & " / " & dRow("IPA_DSTNRZK")
                    dr.DefaultCellStyle.BackColor = Color.Khaki
                End If
            End If


            'Hervorhebung von nicht parkfähigen Personen oder (wenn parkfähig!!) aber spez Person
            If dRow("pnr") <> String.Empty AndAlso dRow("PNR").ToString.Substring(0, 2) = "90" OrElse dRow("PFREI") <> 0 Then
                dr.DefaultCellStyle.BackColor = Color.LightGreen
            End If

            'Hervorhebung von parkberechtigten Umzugpersonen oder Nutzer
            If dRow("PFREI") = False Then
                ' Salmon marks an occupied space whose PNR differs from the text of IPA_PNR.
                If dRow("PNR") <> dRow("IPA_PNR").ToString Then
                    dr.DefaultCellStyle.BackColor = Color.LightSalmon
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Uses the enabled save button as the dirty flag. Pending edits are saved or rejected by
    ''' calling the button handlers with Nothing arguments, so none remain when the caller rebinds.
    ''' </summary>
    Private Sub CheckChanges()
        If cmdSaveParkGridChanges.Enabled = True Then
            If MsgBox("Sie haben Daten in der Liste verändert, die noch nicht gespeichert wurden." & vbCrLf & "Wollen Sie die Änderungen jetzt speichern?", _
            MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Änderungen speichern...") = MsgBoxResult.Yes Then
                Call cmdSaveParkGridChanges_Click(Nothing, Nothing)
            Else
                Call cmdCancelParkGridChanges_Click(Nothing, Nothing)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the filter from the first column of each sub-department row of the selected
    ''' department. Selecting the first entry after Clear raises SelectedIndexChanged, which
    ''' reapplies the grid filter.
    ''' </summary>
    Private Sub FillUAbtFilter()
        Dim AbtData As DataTable
        Try
            AbtData = FMParkplatzLayer.GetAllUAbteilungenByAbtId(m_datasource, Me.VersionID, CInt(cmbAbteilung.SelectedValue))
            tscUAbtFilter.Items.Clear()

            For Each AbtRow As DataRow In AbtData.Rows
                tscUAbtFilter.Items.Add(AbtRow(0).ToString)
            Next
            If tscUAbtFilter.Items.Count > 0 Then
                tscUAbtFilter.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' Errors are not reported here; only the connection of m_datasource is closed, when
            ' there is one.
            If Not m_datasource Is Nothing Then
                m_datasource.CloseConnection()
            End If

        End Try

    End Sub

#End Region

#Region "Parkplatzliste"

    Private Sub tsbEnableFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnableFilter.Click
        ' Toggling the filter reloads the space grid through FillDGParkplatz.
        FillDGParkplatz(True)
    End Sub

    Private Sub tscUAbtFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscUAbtFilter.SelectedIndexChanged
        ' Any new choice, including the one FillUAbtFilter makes, reapplies the filter.
        ApplyDGParkplatzFilter()
    End Sub


#End Region

#Region "Mandanten, Versionen und Anwendungsmodus"

    Private Sub cmbVersion_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVersion.SelectedValueChanged
        ' Nothing happens while no version is selected (-1). Otherwise rights, departments and
        ' spaces reload in that order, and with no department chosen PublishAllInternal is called
        ' for the whole version.
        If Me.VersionID > -1 Then
            ApplyRights()
            FillComboAbt()
            FillDGParkplatz(True)
            If Me.AbtID = -1 Then m_DataProvider.PublishAllInternal(Me.VersionID, AllowRead, True, "")
        End If
    End Sub

    Private Sub cmbAbteilung_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.SelectedValueChanged
        Try
            'Eine Abteilung wurde gewähl
            Call CheckChanges()
            ' Events are off while the combo and grids refill, so the user grid's change handlers
            ' do not reload it a second time.
            m_EnableEvents = False
            If Me.AbtID <> -1 Then
                FillUAbteilungCombo()
                Call FillDGParkUser()
                Call FillDGParkplatz(True)
                Call FillUAbtFilter()
                lblNoAbt.Visible = False
                panLeft.Enabled = True
                panRight.Visible = True
            Else
                ' With no department chosen, the left panel is disabled, the right panel is hidden
                ' and both grids are unbound.
                lblNoAbt.Visible = True
                panLeft.Enabled = False
                panRight.Visible = False
                dgParkUser.DataSource = Nothing
                dgParkplatz.DataSource = Nothing
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ParkMain), "Fehler beim Laden der Abteilung " & vbCrLf & ex.Message, ex)
        End Try

        ' Reset outside the Try, so a failed load does not leave the handlers disabled.
        m_EnableEvents = True
    End Sub

#End Region

#Region "Parkfähige Personen"

    Private Sub cmbUAbtParkUser_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbUAbtParkUser.SelectedValueChanged
        ' Skipped during a department change, which refills the user grid itself.
        If m_EnableEvents = True Then
            FillDGParkUser()
        End If
    End Sub

    Private Sub chkOnlyZugew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnlyZugew.CheckedChanged
        If m_EnableEvents = True Then
            FillDGParkUser()
        End If

    End Sub

#End Region

#Region "ToolBar and Menu"

    ''' <summary>
    ''' Switches to user-edit mode. Column visibility and read-only flags change only when coming
    ''' from attach mode; then the grid allows multi-cell selection and is refiltered without
    ''' merging.
    ''' </summary>
    Private Sub tsbNutzerEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNutzerEdit.Click
        If TypeOf sender Is ToolStripButton Then
            CType(sender, ToolStripButton).Checked = True
        End If

        If tsbParkAttach.Checked = True Then
            colPP_RKVID.Visible = False
            colPP_Pnum.Visible = False
            colPP_Parktyp.Visible = False
            colPP_ParkBez.Visible = False
            colSelected.Visible = False
            colPP_DSTNRK.Visible = True
            colPP_DSTNRZK.Visible = True
            colPP_Bemerk.Visible = True
            ' When events are enabled, this also reloads the user grid through its CheckedChanged
            ' handler.
            chkOnlyZugew.Checked = False

            colPP_UAbt.ReadOnly = False
            colPP_Bemerk.ReadOnly = False
            colPP_ParkBez.ReadOnly = True

        End If
        dgParkplatz.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgParkplatz.MultiSelect = True

        ' The two mode buttons are kept exclusive here; the other button is cleared before the
        ' filter reads tsbParkAttach.
        tsbParkAttach.Checked = False
        ApplyDGParkplatzFilter()

    End Sub

    ''' <summary>
    ''' Mirrors tsbNutzerEdit_Click for attach mode. The selection column follows AllowWrite, and
    ''' the RKV id column follows the optional-fields menu item.
    ''' </summary>
    Private Sub tsbParkAttach_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbParkAttach.Click
        If TypeOf sender Is ToolStripButton Then
            CType(sender, ToolStripButton).Checked = True
        End If

        If tsbNutzerEdit.Checked = True Then
            colPP_RKVID.Visible = mnuShowOptionalFields.Checked
            colPP_Pnum.Visible = True
            colPP_Parktyp.Visible = True
            colPP_ParkBez.Visible = True
            colSelected.Visible = AllowWrite

            colPP_DSTNRK.Visible = False
            colPP_DSTNRZK.Visible = False
            colPP_Bemerk.Visible = False
            chkOnlyZugew.Checked = True

            colPP_UAbt.ReadOnly = True
            colPP_Bemerk.ReadOnly = True
            colPP_ParkBez.ReadOnly = False

        End If

        dgParkplatz.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgParkplatz.MultiSelect = False

        tsbNutzerEdit.Checked = False
        ApplyDGParkplatzFilter()
    End Sub

    Private Sub mnuShowOptionalFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowOptionalFields.Click
        ' Applies only in attach mode; otherwise the menu state is read when attach mode is
        ' entered.
        If tsbParkAttach.Checked = True Then
            colPP_RKVID.Visible = mnuShowOptionalFields.Checked
        End If
    End Sub

#End Region

#Region "New DataGrid Methods"

    ''' <summary>
    ''' Starts a drag of the clicked user's DataRow when writing is allowed and the row has a Tag.
    ''' Attach mode drags only users with ABT_ID (Link); user-edit mode drags only users without
    ''' ABT_ID (Copy).
    ''' </summary>
    Private Sub dgParkUser_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgParkUser.MouseDown
        Dim dgHitTestInfo As DataGridView.HitTestInfo
        dgHitTestInfo = dgParkUser.HitTest(e.X, e.Y)
        If AllowWrite AndAlso dgHitTestInfo.RowIndex >= 0 AndAlso dgParkUser.Rows(dgHitTestInfo.RowIndex).Tag IsNot Nothing Then
            Dim dr As DataRow = CType(dgParkUser.Rows(dgHitTestInfo.RowIndex).DataBoundItem, DataRowView).Row
            dgParkUser.Rows(dgHitTestInfo.RowIndex).Selected = True
            If tsbParkAttach.Checked AndAlso Not IsDBNull(dr("ABT_ID")) Then
                DoDragDrop(dr, DragDropEffects.Link)
            ElseIf tsbNutzerEdit.Checked AndAlso IsDBNull(dr("ABT_ID")) Then
                DoDragDrop(dr, DragDropEffects.Copy)
            End If

        ElseIf AllowWrite AndAlso dgHitTestInfo.RowIndex = 1 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim dt As DataTable = FMParkplatzLayer.GetExternalsByAbtAndVersion(m_datasource, AbtID, VersionID)
                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    Dim pnrs As String = ""
                    For Each dr As DataRow In dt.Rows
                        ' PNRs are joined with trailing separators, e.g. "100;200;" for two
                        ' externals.
                        pnrs &= dr("PNR") & ";"
                    Next
                    Dim PSel As New PersonSelector(pnrs, 100, m_datasource, PersonSelector.FormContent.RestrictToExternal, PersonSelector.FormInitialState.Edit_User, PersonSelector.ExternalActions.Edit, Nothing)
                    If PSel.ShowSelector(Me) = Windows.Forms.DialogResult.OK Then
                        Call FillDGParkUser()
                    End If
                Else
                    MsgBox("Keine externen Nutzer angelegt!", MsgBoxStyle.Information, "")
                End If

            Else
                Dim PSel As New PersonSelector("", 100, m_datasource, PersonSelector.FormContent.RestrictToExternal, PersonSelector.FormInitialState.Add_User, PersonSelector.ExternalActions.Edit, Nothing)
                If PSel.ShowSelector(Me) = Windows.Forms.DialogResult.OK Then
                    Call FillDGParkUser()
                End If
            End If
        End If

    End Sub

    Private Sub dgParkUser_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgParkUser.CellFormatting


    End Sub

    ''' <summary>
    ''' Hides the main splitter and lays a ucAbtEdit over the same bounds in the splitter's parent.
    ''' Its close button is routed to AbtEditClosed_Click.
    ''' </summary>
    Private Sub cmd_AbtAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_AbtAdd.Click
        Try
            splMain.Visible = False

            m_ucAbtListEdit = New ucAbtEdit(m_datasource, AbtID, m_LiegId, splMain, m_UID)
            m_ucAbtListEdit.Location = splMain.Location
            m_ucAbtListEdit.Size = splMain.Size
            m_ucAbtListEdit.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            splMain.Parent.Controls.Add(m_ucAbtListEdit)

            AddHandler m_ucAbtListEdit.cmdClose.Click, AddressOf AbtEditClosed_Click

        Catch ex As Exception
            LogHandler.ShowError(GetType(ParkMain), "Fehler beim Hinzufügen " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the splitter and disposes the editor. Setting the field to Nothing lets
    ''' cmdRefreshAbtList_Click see that no editor is open.
    ''' </summary>
    Private Sub AbtEditClosed_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            splMain.Controls.Remove(m_ucAbtListEdit)
            m_ucAbtListEdit.Visible = False
            splMain.Visible = True
            m_ucAbtListEdit.Dispose()
            m_ucAbtListEdit = Nothing
        Catch ex As Exception
            LogHandler.ShowError(GetType(ParkMain), "Fehler beim Schließen " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
    Private Sub cmdRefreshAbtList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshAbtList.Click
        Try
            ' An open editor is closed here as well and the add button is reset; the department
            ' combo is reloaded in every case.
            If Not m_ucAbtListEdit Is Nothing Then
                m_ucAbtListEdit.Visible = False
                splMain.Visible = True
                m_ucAbtListEdit.Dispose()
                m_ucAbtListEdit = Nothing
                dgParkplatz.Visible = True
                cmd_AbtAdd.BackColor = Color.White
                cmd_AbtAdd.Text = "Abteilungen verwalten"
            End If
            FillComboAbt()
        Catch ex As Exception
            LogHandler.ShowError(GetType(ParkMain), "Fehler beim Aktualisieren " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdPTypeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPTypeAdd.Click
        ' After the modal dialog closes, the parking-type column is rebound so new types show in
        ' its combo. The members are set before DataSource.
        Dim form As New ParkAddTyp(m_datasource, m_LiegId, m_UID)
        form.StartPosition = FormStartPosition.CenterParent
        form.Icon = Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
        form.ShowDialog(Me)
        colPP_Parktyp.DisplayMember = "BEZ"
        colPP_Parktyp.ValueMember = "ID"
        colPP_Parktyp.DataSource = FMParkplatzLayer.GetParkplatztypenByRkvId(m_datasource, m_LiegId)
    End Sub

    Private Sub cmdVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion.Click
        ' The first test guards the Length call against Nothing.
        If Not m_LiegId Is Nothing AndAlso m_LiegId.Length > 0 AndAlso m_LiegId <> String.Empty Then
            Dim VFrm As FVersionAdmin
            VFrm = New FVersionAdmin(m_datasource, 6, m_LiegId, LROOESecurityProvider.CurrentUser.ID, New Integer() {6})
            Dim ucVF As ucVersionAdmin = VFrm.VersionAdmin
            ' New, delete, copy and edit need write rights on either the plan or the version
            ' policy; AllowBestand needs the version policy alone.
            CType(ucVF, IFMVersionView).AllowNew = (Me.m_SecPolicyPlan.AllowWrite Or Me.m_SecPolicyVers.AllowWrite)
            CType(ucVF, IFMVersionView).AllowDelete = (Me.m_SecPolicyPlan.AllowWrite Or Me.m_SecPolicyVers.AllowWrite)
            CType(ucVF, IFMVersionView).AllowCopy = (Me.m_SecPolicyPlan.AllowWrite Or Me.m_SecPolicyVers.AllowWrite)
            CType(ucVF, IFMVersionView).AllowBestand = Me.m_SecPolicyVers.AllowWrite
            CType(ucVF, IFMVersionView).AllowEdit = (Me.m_SecPolicyPlan.AllowWrite Or Me.m_SecPolicyVers.AllowWrite)
            CType(ucVF, IFMVersionView).BerIdSelectable = True
            CType(ucVF, IFMVersionView).RKVIdSelectable = False

            VFrm.ShowDialog(Me)
            ' The version combo is refilled after the modal dialog closes.
            FillVersCombo()
        Else
            MsgBox("Keine Liegenschaftsdaten im aktuellen Plan gefunden! Versionsverwaltung kann nicht angezeigt werden!", MsgBoxStyle.Exclamation, "Versionen...")
        End If

    End Sub

#End Region

#Region "DataGrid Parkplatz EVENT and METHODS"

    Private Sub dgParkplatz_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgParkplatz.DataError
        ' Grid data errors are swallowed instead of being raised as exceptions.
        e.ThrowException = False
    End Sub

    Private Sub dgParkplatz_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgParkplatz.ColumnHeaderMouseClick
        If tsbNutzerEdit.Checked Then

            ' Row colors are recomputed after a header click, but only in user-edit mode.
            CorrectDetailTable(m_dtParkplatz)

        End If
    End Sub


    Private Sub dgParkplatz_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgParkplatz.DragEnter
        ' Accepts a drag only when the property has parking types and the data holds exactly one
        ' format, DataRow; the effect then mirrors the allowed effect. Without types the effect
        ' becomes None and the reason is kept in m_MitTip.Tag for the tooltip.
        If e.AllowedEffect = DragDropEffects.Link OrElse e.AllowedEffect = DragDropEffects.Move OrElse e.AllowedEffect = DragDropEffects.Copy Then
            Dim dt As DataTable = FMParkplatzLayer.GetParkplatztypenByRkvId(m_datasource, m_LiegId)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                e.Effect = DragDropEffects.None
                m_MitTip = New ToolTip
                m_MitTip.Tag = "Bitte erstellen Sie zuerst Parkplatztypen für diese Liegenschaft."
            Else
                Dim sType() As String = e.Data.GetFormats(False)
                If sType.Length = 1 AndAlso sType.Length > 0 AndAlso sType(0) = GetType(DataRow).FullName Then

                    e.Effect = e.AllowedEffect
                    m_MitTip = New ToolTip
                End If
            End If
        End If

    End Sub

    Private Sub dgParkplatz_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles dgParkplatz.DragLeave
        ' Disposing the tooltip on leave also disables the Copy tooltip branch, which requires
        ' m_MitTip.
        If Not m_MitTip Is Nothing Then
            m_MitTip.Dispose()
            m_MitTip = Nothing
        End If

    End Sub

    Private Sub dgParkplatz_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgParkplatz.DragOver
        ' Dispatches on the same mode button that chose the drag effect in dgParkUser_MouseDown.
        If tsbParkAttach.Checked Then
            Me.DragParkAttachToolTip(sender, e)
        Else
            Me.DragUserAddToolTip(sender, e)
        End If
    End Sub

    Private Sub dgParkplatz_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgParkplatz.DragDrop
        ' The drop handler is chosen the same way as the tooltip handler.
        If tsbParkAttach.Checked Then
            Me.DragParkAttach(sender, e)
        Else
            Me.DragUserAdd(sender, e)
        End If
    End Sub


    Private Sub DragUserAddToolTip(ByVal sender As Object, ByVal e As DragEventArgs)
        Try
            ' The add message is shown only when the pointer has moved away from m_OldPoint. Any
            ' non-Copy effect shows the reason stored in m_MitTip.Tag, or a generic refusal.
            If e.Effect = DragDropEffects.Copy AndAlso Not m_MitTip Is Nothing AndAlso (m_OldPoint.X <> e.X OrElse m_OldPoint.Y <> e.Y) Then
                Dim dr As DataRow = CType(e.Data.GetData(GetType(DataRow)), DataRow)
                DragShowToolTip("Nutzer: " & dr("IDENT").ToString & " wird hinzugefügt.", dgParkplatz, e)
            ElseIf e.Effect <> DragDropEffects.Copy Then
                DragShowToolTip(If(m_MitTip IsNot Nothing AndAlso (TypeOf m_MitTip.Tag Is String), CType(m_MitTip.Tag, String), "Aktion nicht zulässig!"), dgParkplatz, e)
            End If
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub DragUserAdd(ByVal sender As Object, ByVal e As DragEventArgs)
        Try
            If e.Effect = DragDropEffects.Copy Then
                Dim dr As DataRow = CType(e.Data.GetData(GetType(DataRow)), DataRow)
                ' PNR_DV must hold at least two ";"-separated parts. With fewer, an error is shown
                ' and no user is added.
                Dim s() As String = dr("PNR_DV").ToString.Split(";")
                FMParkplatzLayer.AddParkUser(m_datasource, VersionID, AbtID, s(0), s(1), dr("FMS_FNAM"), dr("FMS_VNAM"), dr("IDENT"), dr("DSTNRK"), dr("DSTNRZK"), Me.m_LiegId, m_UID)
                ' The space grid is rebuilt before the user grid, and the tooltip created in
                ' DragEnter is disposed last.
                FillDGParkplatz(True)
                FillDGParkUser()
                m_MitTip.Dispose()
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ParkMain), "Fehler beim Hinzufügen des Nutzers " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
#End Region


End Class
