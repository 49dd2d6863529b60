' Loads and refreshes a parking-space management plug-in panel from the active drawing and the
' project's SQL data source. On each area change XMLDocChanged calls FillInitData, which reads the
' RKV ids of the drawing's component and equipment objects to derive a property id, a quoted
' object-id list and a floor id. It then checks the data source, resolves the security policies
' for that floor, and fills the version combo, department combo, parking grid and sub-department
' filter in that order. These steps share state only through fields such as m_LiegId, m_ObjIds,
' m_GeschossId, m_datasource and the policies, so CheckDrawingKeys must succeed before any fill
' method runs. SelectedGraphElementsChanged only records one selected object, which FillComboAbt's
' error message can use.
Imports ISH.BLL
Imports ISH.BLL.Common
Imports ISH.ISH2DEngine
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.ISHCollections
Imports ISH.PlugInLib
Imports ISH.XMLStructure
Imports ISH.XMLStructure.XMLDocument
Imports GarlaRen.Parkplatzmanagement
Imports System.Drawing.Drawing2D

''' <summary>
''' Parkplatzmanagement
''' </summary>
Partial Public Class ParkMain
    Inherits AbstractPlugInUC

#Region "member variables"



#End Region

#Region "controls"

#End Region

#Region "constant pull down menuetexts"

#End Region

#Region "properties"

#End Region

#Region "member functions"

    ''' <summary>
    ''' Resolves the four policies for the current floor id. If the Bestand policy grants neither
    ''' read nor write, m_GeschossId is cut to its first six characters plus "-000" and all four are
    ''' resolved again. For example, an id starting "123456" becomes "123456-000". The shortened id
    ''' stays in the field for every later caller. The Substring call needs at least six characters,
    ''' which a successful CheckDrawingKeys provides.
    ''' </summary>
    Private Sub CheckRights()

        m_SecPolicy = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, m_GeschossId)
        m_SecPolicyBest = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNameBestand, m_GeschossId)
        m_SecPolicyPlan = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNamePlanung, m_GeschossId)
        m_SecPolicyVers = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNameVersVW, m_GeschossId)

        If Not m_SecPolicyBest.AllowRead AndAlso Not m_SecPolicyBest.AllowWrite Then
            m_GeschossId = m_GeschossId.Substring(0, 6) & "-000"

            m_SecPolicy = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, m_GeschossId)
            m_SecPolicyBest = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNameBestand, m_GeschossId)
            m_SecPolicyPlan = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNamePlanung, m_GeschossId)
            m_SecPolicyVers = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNameVersVW, m_GeschossId)
        End If

        ' The version button needs write access on either the version-management or the planning
        ' policy. buttonEinAusblenden restores the same expression.
        cmdVersion.Enabled = m_SecPolicyVers.AllowWrite Or m_SecPolicyPlan.AllowWrite

    End Sub

    ''' <summary>
    ''' Grid editing and adding parking types follow AllowWrite. Adding departments and updating IPA
    ''' depend only on the main policy's group level being 200 or lower.
    ''' </summary>
    Private Sub ApplyRights()

        dgParkplatz.ReadOnly = Not AllowWrite
        cmdPTypeAdd.Enabled = AllowWrite
        cmd_AbtAdd.Enabled = m_SecPolicy.GroupLevel <= 200
        cmdUpdateIPA.Visible = m_SecPolicy.GroupLevel <= 200

    End Sub

    ''' <summary>
    ''' On success the data source is kept in m_datasource and the error screen is cleared. Any
    ''' exception returns False and leaves the screen as it was.
    ''' </summary>
    Private Function CheckDataSources() As Boolean

        Try
            If XMLProject.ActiveProject.GetDataSource(ParkMain.SQL_DS_Name) IsNot Nothing Then
                Me.m_datasource = XMLProject.ActiveProject.GetDataSource(ParkMain.SQL_DS_Name)
                ShowScreen(ErrScreenEnum.NoError)
                Return True
            Else
                ShowScreen(ErrScreenEnum.NoDataSource)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Derives the shared keys from every component and equipment object. m_LiegId takes the first
    ''' 6 characters of an RKV id and m_GeschossId the first 14, each overwritten per object, so the
    ''' last object decides. m_ObjIds gathers distinct 10-character prefixes as a quoted,
    ''' comma-separated list, such as 'A123456789','A123456790'.
    ''' </summary>
    Private Function CheckDrawingKeys() As Boolean

        Try
            ' The fields are reset first, so an empty drawing or a failure leaves no ids from the
            ' previous area.
            m_LiegId = ""
            m_ObjIds = ""
            m_GeschossId = ""

            Dim gobjs As ArrayList
            Dim gobjs_a As ArrayList

            gobjs = ObjectKeyProvider.GetGObjsByGewerkId(ObjectKeyProvider.GewerkIds.Bauteile)
            gobjs_a = ObjectKeyProvider.GetGObjsByGewerkId(ObjectKeyProvider.GewerkIds.Ausstattung)
            gobjs.AddRange(gobjs_a)

            For Each gobj As ISHGBase In gobjs
                m_LiegId = gobj.RKVId.Substring(0, 6)

                If Not m_ObjIds.Contains(gobj.RKVId.Substring(0, 10)) Then
                    m_ObjIds &= "'" & gobj.RKVId.Substring(0, 10) & "',"
                End If

                m_GeschossId = gobj.RKVId.Substring(0, 14)
            Next

            ' Drops the trailing comma that each append leaves, so the list can be used as an SQL
            ' value list.
            m_ObjIds = m_ObjIds.TrimEnd(","c)

            ' m_LiegId stays empty only when neither trade returned any object.
            If m_LiegId <> String.Empty Then
                ShowScreen(ErrScreenEnum.NoError)
                Return True
            Else
                m_LiegId = String.Empty
                m_ObjIds = String.Empty
                ShowScreen(ErrScreenEnum.NoKeys)
                Return False
            End If

        Catch ex As Exception
            m_LiegId = String.Empty
            m_ObjIds = String.Empty
            ShowScreen(ErrScreenEnum.NoKeys)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' True locks the version, parking-type, department and refresh controls. False re-enables them
    ''' under the same rights rules used when they were first filled.
    ''' </summary>
    Private Sub buttonEinAusblenden(ByVal SaveParkplatz As Boolean, ByVal CancelParkplatz As Boolean)
        If SaveParkplatz = True Then
            cmbVersion.Enabled = False
            cmdPTypeAdd.Enabled = False
            cmd_AbtAdd.Enabled = False
            cmdRefreshAbtList.Enabled = False
            cmbAbteilung.Enabled = False
            cmdVersion.Enabled = False
        Else
            ' Controls bound to rights get back what FillVersCombo, ApplyRights and CheckRights set.
            cmbVersion.Enabled = m_SecPolicyPlan.AllowRead
            cmdPTypeAdd.Enabled = AllowWrite
            cmd_AbtAdd.Enabled = m_SecPolicy.GroupLevel <= 200
            cmdRefreshAbtList.Enabled = True
            cmbAbteilung.Enabled = True
            cmdVersion.Enabled = m_SecPolicyVers.AllowWrite Or m_SecPolicyPlan.AllowWrite
        End If

    End Sub

    ''' <summary>
    ''' The person search opens modeless with the current data source. Its button stays disabled
    ''' until FindPersFormClosed runs, so only one search form is open at a time.
    ''' </summary>
    Private Sub cmdFindPerson_Click(sender As Object, e As EventArgs) Handles cmdFindPerson.Click

        m_FindPersForm = New ISH.BLL.Forms.FIPAFindPers(m_datasource)

        cmdFindPerson.Enabled = False
        AddHandler m_FindPersForm.FormClosed, AddressOf FindPersFormClosed
        m_FindPersForm.Show()

    End Sub

    ''' <summary>
    ''' Re-enables the search button and releases the form reference once the user closes the form.
    ''' </summary>
    Private Sub FindPersFormClosed(sender As Object, e As FormClosedEventArgs)

        cmdFindPerson.Enabled = True
        m_FindPersForm = Nothing

    End Sub

    ''' <summary>
    ''' wird beim Start und bei jedem Bereichswechsel ausgeführt
    ''' </summary>
    Public Overrides Sub XMLDocChanged(ByVal CurrXMLDoc As ISH.XMLStructure.XMLDocument.XMLDoc)
        ' FillInitData runs first so the keys, version and rights are current. The full data is
        ' then published again here; when the checks pass, FillInitData has already published it
        ' once.
        Try
            Me.FillInitData()

            Me.m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")

            ' Reports are offered only when drawing keys were found. FillInitData loads m_Header
            ' on the first run, so the header exists by this point.
            If m_LiegId <> String.Empty Then
                Me.m_Header.EnableReports = True
            Else
                Me.m_Header.EnableReports = False
            End If

        Catch exc As Exception
            ISH.LogHandler.ShowError(GetType(ParkMain), "Fehler beim Laden der Daten " & vbCrLf & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Either trade's selection may come back as Nothing, so only non-null lists are merged.
    ''' </summary>
    Public Overrides Sub SelectedGraphElementsChanged(ByVal Elements As ISH.ISHCollections.ISHHashArrayList)
        Dim gobjs As ArrayList
        Dim gobjs_a As ArrayList
        Dim gobjsAll As ArrayList

        gobjs = ObjectKeyProvider.GetFromSelectionByGewerkId(ObjectKeyProvider.GewerkIds.Bauteile)
        gobjs_a = ObjectKeyProvider.GetFromSelectionByGewerkId(ObjectKeyProvider.GewerkIds.Ausstattung)

        gobjsAll = New ArrayList
        If gobjs IsNot Nothing Then
            gobjsAll.AddRange(gobjs)
        End If
        If gobjs_a IsNot Nothing Then
            gobjsAll.AddRange(gobjs_a)
        End If

        m_SelectedParkplatz = Nothing
        ' Exactly one selected object sets m_SelectedParkplatz. No selection, or more than one
        ' object, leaves it Nothing.
        If gobjsAll.Count = 1 Then
            m_SelectedParkplatz = DirectCast(gobjsAll.Item(0), ISHGBase)
        End If

    End Sub

    Private Sub FillInitData()
        ' AndAlso stops at the first failing check, and CheckRights needs the m_GeschossId
        ' that CheckDrawingKeys sets. The header is loaded on the first run only, whether the
        ' checks pass or not.
        If CheckDrawingKeys() AndAlso CheckDataSources() Then
            CheckRights()

            ' FillVersCombo runs first. It picks the version and enables or disables the
            ' department combo and parking grid according to whether any version exists.
            FillVersCombo()
            FillComboAbt()
            FillDGParkplatz()
            FillUAbtFilter()

            Me.m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")
        End If

        If m_Header Is Nothing Then LoadHeader()
    End Sub

    Private Sub FillComboAbt()
        Try
            ' Read before the combo is rebound, so the earlier department can be selected again at
            ' the end.
            Dim Sel As Integer = AbtID
            Dim dtb As DataTable

            If chkAbt.Checked Then
                dtb = FMParkplatzLayer.GetOnlyUsedAbteilungenByRKVIds(Me.m_datasource, m_ObjIds, VersionID)
            Else
                dtb = FMBelegungLayer.GetAbteilungenByRKVIds(Me.m_datasource, m_ObjIds)
            End If

            ' The placeholder's count is taken before duplicates are removed. With 5 rows returned
            ' it reads "Bitte wählen... (5)", even if fewer names stay in the list.
            Dim row As DataRow = dtb.NewRow
            row.Item("NAME_LANG") = "Bitte wählen... (" & dtb.Rows.Count & ")"
            row.Item("NAME") = "Bitte wählen... (" & dtb.Rows.Count & ")"
            row.Item("ID") = -1

            dtb.Rows.InsertAt(row, 0)

            ' An empty expression gives a plain, writable Boolean column. It marks names that
            ' occurred more than once.
            dtb.Columns.Add("Multiple", GetType(Boolean), String.Empty)
            dtb.Columns("Multiple").ReadOnly = False

            Dim dict As New Dictionary(Of String, DataRow)()
            ' Walks backwards so rows can be removed during the loop. For the rows placeholder,
            ' X(id 1), Y, X(id 2), X(id 2) is kept and flagged Multiple, and X(id 1) is removed.
            ' The last occurrence of a name always survives.
            For i As Integer = dtb.Rows.Count - 1 To 0 Step -1
                row = dtb.Rows(i)
                row.Item("Multiple") = False

                If dict.ContainsKey(row.Item("NAME")) Then
                    dict(row.Item("NAME")).Item("Multiple") = True

                    dtb.Rows.Remove(row)
                Else
                    dict.Add(row.Item("NAME"), row)

                    ' Real departments get "<BR>" removed and the short name appended. For
                    ' example, "Finance<BR>" with NAME_KURZ "FI" becomes "Finance (FI)". The
                    ' placeholder is recognised by ID -1.
                    If row.Item("ID").ToString <> "-1" Then row.Item("NAME_LANG") = row.Item("NAME_LANG").ToString.Replace("<BR>", "") & " (" & row.Item("NAME_KURZ") & ")"
                End If
            Next

            cmbAbteilung.ValueMember = "ID"
            cmbAbteilung.DisplayMember = "NAME_LANG"
            cmbAbteilung.DataSource = dtb

            If Sel > -1 Then
                cmbAbteilung.SelectedValue = Sel
            End If

        Catch exc As Exception
            ' A fill error is reported, with the selected parking space's RKV id when there is one.
            If Not m_SelectedParkplatz Is Nothing Then
                MsgBox("Fehler beim füllem der Abteilungsliste!  RKVIDs: " & m_SelectedParkplatz.RKVId & " Fehlertext: " & exc.ToString, MsgBoxStyle.Critical, "")
            Else
                MsgBox("Fehler beim füllem der Abteilungsliste!  Fehlertext: " & exc.ToString, MsgBoxStyle.Critical, "")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' VersionExists starts True and becomes False only once versions were loaded. True therefore
    ''' means the "no version" placeholder branch below runs.
    ''' </summary>
    Private Sub FillVersCombo()

        Dim VersionExists As Boolean = True

        If Not m_LiegId Is Nothing AndAlso m_LiegId <> String.Empty Then
            Dim dtb As DataTable = FMVersionLayer.GetVersionsByBerIdAndRKVId(Me.m_datasource, 6, m_LiegId, False)

            If Not dtb Is Nothing AndAlso dtb.Rows.Count > 0 Then
                ' Shows stock versions with a suffix. For example, NAME "V1" with Bestand true
                ' displays "V1 (Bestand)".
                dtb.Columns.Add("Display", GetType(String), "NAME + iif(Bestand,' (Bestand)','')")
                ' The current version is saved before rebinding, so it can be selected again
                ' afterwards.
                My.Settings.FVersion = VersionID

                cmbVersion.DataSource = Nothing
                cmbVersion.ValueMember = "ID"
                cmbVersion.DisplayMember = "Display"
                cmbVersion.DataSource = dtb

                ' With planning read access, the saved version is restored. An invalid value is
                ' ignored, and an empty result falls back to the property's stock version. Without
                ' that access, the first row flagged BESTAND is chosen.
                If m_SecPolicyPlan.AllowRead Then
                    Try
                        cmbVersion.SelectedValue = My.Settings.FVersion
                    Catch ex As Exception

                    End Try

                    If cmbVersion.Text = String.Empty Then
                        Dim bestversion As DataTable = FMVersionLayer.ExitsBestandversionByRKVID(m_datasource, 6, m_LiegId)
                        If bestversion.Rows.Count > 0 Then cmbVersion.SelectedValue = bestversion.Rows(0).Item("id")
                    End If

                Else
                    For Each dRow As DataRow In dtb.Rows
                        If dRow.Item("BESTAND") = True Then
                            cmbVersion.SelectedValue = dRow.Item("ID")
                            Exit For
                        End If
                    Next
                End If

                ' On the first load only, the stock version overrides whatever was selected above.
                ' The flag is then cleared, so later refreshes keep the user's choice.
                If m_LoadBestandsVersionFirstLoad = True Then
                    For Each dRow As DataRow In dtb.Rows
                        If dRow.Item("BESTAND") = True Then
                            cmbVersion.SelectedValue = dRow.Item("ID")
                            m_LoadBestandsVersionFirstLoad = False
                            Exit For
                        End If
                    Next
                End If
                cmbVersion.Enabled = m_SecPolicyPlan.AllowRead
                VersionExists = False
            End If
        End If

        ' No versions: a single ID -1 row is shown, and the version combo, user grid, department
        ' combo, room tools and parking grid are all disabled.
        If VersionExists Then

            Dim dtb As New DataTable("FM")

            dtb.Columns.Add("ID", GetType(Integer))
            dtb.Columns.Add("NAME", GetType(String))
            Dim Row As DataRow = dtb.NewRow()

            Row.Item("ID") = -1
            Row.Item("NAME") = "keine Version vorhanden!"

            dtb.Rows.Add(Row)

            cmbVersion.DataSource = Nothing
            cmbVersion.ValueMember = "ID"
            cmbVersion.DisplayMember = "NAME"
            cmbVersion.DataSource = dtb
            cmbVersion.Enabled = False

            dgParkUser.Enabled = False
            cmbAbteilung.Enabled = False
            toolRaum.Enabled = False
            dgParkplatz.Enabled = False

        Else
            dgParkUser.Enabled = True
            cmbAbteilung.Enabled = True
            toolRaum.Enabled = True
            dgParkplatz.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Lists the distinct, non-empty sub-departments of the chosen department, property and
    ''' version. An AllUAbts entry is added at the top. Quotes in the property id are doubled before
    ''' they go into the SQL text.
    ''' </summary>
    Private Sub FillUAbteilungCombo()

        Try

            Me.m_datasource.OpenConnection()

            cmbUAbtParkUser.ValueMember = "UABTEILUNG"
            cmbUAbtParkUser.DisplayMember = "UABTEILUNG"

            ' LEN(UABTEILUNG + '') > 0 filters out empty strings, and IS NOT NULL filters out
            ' nulls.
            Dim dtbl As DataTable = Me.m_datasource.RunQuery("SELECT DISTINCT UABTEILUNG FROM T_FM_PARKPLATZ WHERE ABT_ID=" & CStr(AbtID) & " AND RKV_ID='" & Replace(m_LiegId, "'", "''") & "' AND VERSION_ID=" & CStr(VersionID) & " AND LEN(UABTEILUNG + '') > 0 AND UABTEILUNG IS NOT NULL ORDER BY UABTEILUNG")
            Dim dRow As DataRow = dtbl.NewRow()
            dRow.Item("UAbteilung") = AllUAbts
            dtbl.Rows.InsertAt(dRow, 0)

            cmbUAbtParkUser.DataSource = dtbl

            Me.m_datasource.CloseConnection()

        Catch exc As Exception

            ' The connection is closed on the error path as well, before the error is shown.
            If Not m_datasource Is Nothing Then m_datasource.CloseConnection()
            ISH.LogHandler.ShowError(GetType(ParkMain), "Fehler beim Laden der Unterabteilungen " & vbCrLf & exc.Message, exc)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the parking-user grid from a query resource whose placeholders are replaced with the
    ''' current department, version, property, department filters and sub-department. Coloured rows
    ''' with tooltips mark users already assigned to a department.
    ''' </summary>
    Private Sub FillDGParkUser()

        Try

            Dim MyDataRow As DataRow

            Dim DSTNRZK As String
            Dim DSTNRK As String
            Dim SQL As String
            Dim dt As Date

            '[03.06.2013]  Abfrage: "SELECT * FROM V_FM_PARKPLATZPERSONENBELEGUNG" wurde über Query gesamt gelöst.

            '[19.08.2013] Filter nach Fristen UTs suchen und dann Suche der Personen
            m_datasource.OpenConnection()

            ' *************** Zeitfenster ********************

            Dim datarowAbtSelect As DataRow
            ' Throws if no department row is selected. The outer handler then closes the
            ' connection and swallows the error.
            datarowAbtSelect = CType(cmbAbteilung.SelectedItem, System.Data.DataRowView).Row

            DSTNRK = datarowAbtSelect.Item("FILTER_DSTNRK").ToString()
            DSTNRZK = datarowAbtSelect.Item("FILTER_DSTNRZK").ToString()


            ' An empty filter becomes the literal '' so the replaced SQL remains valid.
            If DSTNRK = String.Empty Then DSTNRK = "''"
            If DSTNRZK = String.Empty Then DSTNRZK = "''"

            SQL = My.Resources.sqlFMPersList
            SQL = SQL.Replace("@onlyzugew", IIf(Me.chkOnlyZugew.Checked = True, " AND T_FM_PARKPLATZ.ABT_ID is not null", ""))
            SQL = SQL.Replace("@abtid", AbtID)
            SQL = SQL.Replace("@dvers", VersionID)
            SQL = SQL.Replace("@rkvid", Replace(Me.m_LiegId, "'", "''"))
            SQL = SQL.Replace("@dstnrzk", DSTNRZK)
            SQL = SQL.Replace("@dstnrk", DSTNRK)

            ' Choosing all sub-departments substitutes the "%" wildcard. Otherwise the selected
            ' name is used with its quotes doubled.
            SQL = SQL.Replace("@uabt", IIf(cmbUAbtParkUser.Text = AllUAbts, "%", Replace(cmbUAbtParkUser.Text, "'", "''")))

            ' The cut-off date is 180 days before now, written as dd.MM.yyyy into @ausdt.
            dt = Now - New TimeSpan(180, 0, 0, 0)

            SQL = SQL.Replace("@ausdt", dt.ToString("dd.MM.yyyy"))

            Dim dtb As DataTable = Me.m_datasource.RunQuery(SQL)

            ' Users whose DSTNRK differs from DSTNRZK are prefixed "POOL: ".
            dtb.Columns.Add("MNAME", GetType(String), "iif(DSTNRK<>DSTNRZK,'POOL: ' + Trim(IDENT),Trim(IDENT))")

            dgParkUser.DataSource = dtb

            ' With write access, the ZustNutzer row goes in first and the count row is inserted
            ' above it. The final order is count, ZustNutzer, users. For 12 users the table holds
            ' 13 rows, minus 1 gives "Anz. Nutzer: 12".
            MyDataRow = dtb.NewRow()

            If Me.AllowWrite Then
                MyDataRow.Item("IDENT") = ParkMain.ZustNutzer
                dtb.Rows.InsertAt(MyDataRow, 0)

                MyDataRow = dtb.NewRow()
            End If

            MyDataRow.Item("IDENT") = "Anz. Nutzer: " & (dtb.Rows.Count - IIf(Me.AllowWrite, 1, 0))
            dtb.Rows.InsertAt(MyDataRow, 0)

            For Each GridRow As DataGridViewRow In dgParkUser.Rows

                Dim MyBoundRow As DataRow = CType(GridRow.DataBoundItem, DataRowView).Row

                ' Only with write access are the first two rows, count and ZustNutzer, shown in
                ' bold.
                If Me.AllowWrite AndAlso GridRow.Index < 2 Then GridRow.DefaultCellStyle.Font = New Font(GridRow.InheritedStyle.Font, FontStyle.Bold)

                GridRow.DefaultCellStyle.BackColor = Color.FromArgb(253, 255, 223)

                If Not IsDBNull(MyBoundRow.Item("ABT_ID")) Then
                    ' Rows with a department turn PeachPuff when PNUM is 0 and LightGreen
                    ' otherwise. Unassigned and header rows keep the pale yellow default.
                    GridRow.DefaultCellStyle.BackColor = CType(IIf(MyBoundRow.Item("PNUM") = 0, Color.PeachPuff, Color.LightGreen), Color)
                    GridRow.Cells(colPL_ParkUser.Name).ToolTipText = "Abteilung: " & MyBoundRow.Item("NAME_LANG") & ControlChars.NewLine
                    GridRow.Cells(colPL_ParkUser.Name).ToolTipText += "Unterabteilung: " & MyBoundRow.Item("UABTEILUNG") & ControlChars.NewLine
                    GridRow.Cells(colPL_ParkUser.Name).ToolTipText += "Bemerkung: " & MyBoundRow.Item("BEMERKUNG") & ControlChars.NewLine
                    GridRow.Cells(colPL_ParkUser.Name).ToolTipText += "Parkplatz-Id: " & MyBoundRow.Item("PNUM")
                End If


                GridRow.Tag = MyBoundRow

            Next

            ' Header rows lose their Tag, so only real user rows carry a bound DataRow. Row 1 is a
            ' header only when writing is allowed.
            If dgParkUser.Rows.Count > 0 Then
                dgParkUser.Rows(0).Tag = Nothing

                If Me.AllowWrite Then
                    dgParkUser.Rows(1).Tag = Nothing
                End If
            End If

            m_datasource.CloseConnection()

        Catch ex As Exception
            If Not m_datasource Is Nothing Then m_datasource.CloseConnection()
        End Try

    End Sub

    ''' <summary>
    ''' CheckChanges runs before m_dtParkplatz is replaced by freshly loaded data. Department ID -1,
    ''' the placeholder, clears the grid instead of loading.
    ''' </summary>
    Private Sub FillDGParkplatz(Optional ByVal ApplyFilterAndFillGrid As Boolean = True)

        CheckChanges()

        If AbtID <> -1 Then

            colPP_Parktyp.DisplayMember = "BEZ"
            colPP_Parktyp.ValueMember = "ID"

            colPP_Parktyp.DataSource = FMParkplatzLayer.GetParkplatztypenByRkvId(Me.m_datasource, Me.m_LiegId)

            Dim dtb As DataTable = FMParkplatzLayer.GetParkplatzeList(Me.m_datasource, VersionID, AbtID)
            ' Marks the loaded rows as unchanged, so only later edits show up as changes.
            dtb.AcceptChanges()

            m_dtParkplatz = dtb
            ' All loaded rows are published, independent of the grid filter applied afterwards.
            m_DataProvider.PublishData(dtb.Select(), AbtID)

            If ApplyFilterAndFillGrid Then
                ApplyDGParkplatzFilter()
            End If
        Else
            dgParkplatz.DataSource = Nothing
        End If

    End Sub


#End Region


End Class
