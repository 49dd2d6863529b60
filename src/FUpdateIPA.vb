' Lets the user choose, per project, which parking version gets its person data refreshed, then
' copies names, ident and department fields from T_FMS_PERSON into T_FM_PARKPLATZ in one
' transaction. FillVersionList lists only projects where the user may write Bestand or Planung
' data, and marks each row Ja or Nein in its third column. Selecting a row rebinds cmbVersion to
' the versions the rights allow, and a choice there rewrites the row's Tag, which is the version
' ID the update uses. Check4Update keeps the update button enabled only while some row reads Ja.
Imports ISH.XMLStructure
Imports ISH
Imports System.ComponentModel
Imports ISH.BLL
Imports ISH.BLL.Common
Imports LROOESecure

Public Class FUpdateIPA

#Region "Member"
    Private m_DataSource As ISHDataSource
    Private m_Version As Integer
    Private m_Bestand As Boolean
    Private m_Versions As DataTable
    ''' <summary>
    ''' Cleared while lstVersion_SelectedIndexChanged rebinds cmbVersion, so
    ''' cmbVersion_SelectedValueChanged ignores the value changes that rebinding raises.
    ''' </summary>
    Private m_EnableEvents As Boolean = True
#End Region

#Region "Methods"


    Private Sub cmdUpdate_Click(sender As System.Object, e As System.EventArgs) Handles cmdUpdate.Click
        ' The form stays disabled while the statements run synchronously; the re-enable at the end
        ' is always reached because the Catch handles every exception and does not rethrow.
        Me.Enabled = False

        'zuerst eintragen...
        Dim trans As System.Data.Common.DbTransaction = Nothing
        Dim cmd As System.Data.Common.DbCommand = Nothing
        Try
            cmdClose.Enabled = False
            cmdUpdate.Enabled = False
            Me.m_DataSource.OpenConnection()
            cmd = Me.m_DataSource.Connection.CreateCommand
            Dim lRowsAffected As Integer = 0
            ' One transaction covers all marked rows, so a failure in any statement rolls back the
            ' rows already updated and nothing is written.
            trans = Me.m_DataSource.Connection.BeginTransaction()

            For Each li As ListViewItem In Me.lstVersion.Items
                ' Column 2 holds the Ja/Nein mark set by FillVersionList or chkUpdate_Click; only
                ' marked rows are updated.
                If li.SubItems(2).Text = "Ja" Then
                    ' Copies trimmed fields from the person row matching on PNR and DVERNR into
                    ' every parking row of the version held in the item's Tag. CInt forces the Tag
                    ' to an integer before it is concatenated into the SQL, so a non-numeric Tag
                    ' throws and the whole batch rolls back.
                    Dim strSQL As String = "UPDATE T_FM_PARKPLATZ SET " &
                        "T_FM_PARKPLATZ.FNAM = RTrim(T_FMS_PERSON.FNAM), " &
                        "T_FM_PARKPLATZ.VNAM = RTrim(T_FMS_PERSON.VNAM), " &
                        "T_FM_PARKPLATZ.IDENT = Replace(RTrim(T_FMS_PERSON.IDENT),',',','), " &
                        "T_FM_PARKPLATZ.DSTNRK = RTrim(T_FMS_PERSON.DSTNRK), " &
                        "T_FM_PARKPLATZ.DSTNRZK = RTrim(T_FMS_PERSON.DSTNRZK) " &
                        "FROM T_FM_PARKPLATZ INNER JOIN T_FMS_PERSON ON (T_FM_PARKPLATZ.PNR = T_FMS_PERSON.PNR AND T_FM_PARKPLATZ.DVERNR = T_FMS_PERSON.DVERNR)" &
                        "WHERE T_FM_PARKPLATZ.VERSION_ID=" & CInt(li.Tag)
                    cmd.CommandText = strSQL
                    cmd.Transaction = trans
                    ' Counts add up over all statements; e.g. 3 rows in one version and 5 in
                    ' another report 8.
                    lRowsAffected = lRowsAffected + cmd.ExecuteNonQuery
                End If
            Next
            trans.Commit()

            MsgBox("Update erfolgreich durchgeführt!" & vbCrLf & "Es wurden " & lRowsAffected & " Einträge aktualisiert!", MsgBoxStyle.Information, "Update...")
        Catch ex As Exception
            If trans IsNot Nothing Then
                trans.Rollback()
            End If
            MsgBox("Fehler beim Update der Daten!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try

        ' Cleanup runs after both commit and rollback.
        If trans IsNot Nothing Then
            trans.Dispose()
        End If
        If cmd IsNot Nothing Then
            cmd.Dispose()
        End If
        If Me.m_DataSource IsNot Nothing Then
            Me.m_DataSource.CloseConnection()
        End If
        cmdClose.Enabled = True
        cmdUpdate.Enabled = True
        Me.Enabled = True
    End Sub

#End Region

#Region "Construction"

    ''' <summary>
    ''' FillVersionList works on the list view and buttons, so it must run after InitializeComponent
    ''' has created them.
    ''' </summary>
    Public Sub New(DataSource As ISHDataSource, VersionId As Integer, Bestand As Boolean, Versions As DataTable)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Initialisierung
        m_DataSource = DataSource
        m_Version = VersionId
        m_Bestand = Bestand
        m_Versions = Versions

        'Liste befüllen
        FillVersionList()
    End Sub

    Private Sub FillVersionList()
        If m_Versions IsNot Nothing AndAlso m_Versions.Rows.Count > 0 Then
            ' Each row of the passed table becomes at most one list item, keyed and labelled by
            ' its RKV_ID; a DBNull RKV_ID becomes an empty string through the concatenation.
            For Each drVersion As DataRow In m_Versions.Rows
                'Rechte zum Schreiben prüfen
                Dim RKV_ID As String = drVersion.Item("RKV_ID") & ""
                ' The versions of the row's own project.
                Dim dtVersionBerId As DataTable = FMVersionLayer.GetVersionsByBerIdAndRKVId(Me.m_DataSource, 6, RKV_ID, False)

                'Rechte rausholen und Einstagsfliege dafür aufmachen...
                Dim secPolBestand As LROOESecurityPolicy
                Dim secPolPlanung As LROOESecurityPolicy
                secPolBestand = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend("Parkplatzmanagement_Bestand", RKV_ID)
                secPolPlanung = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend("Parkplatzmanagement_Planung", RKV_ID)

                'Die Rechte abfragen
                If secPolBestand.AllowWrite OrElse secPolPlanung.AllowWrite Then
                    ' The item text is the RKV_ID and its Tag the version ID from the passed row;
                    ' SubItems(1) gets the version name and SubItems(2) the Ja/Nein mark.
                    Dim liTemp As ListViewItem = Me.lstVersion.Items.Add(RKV_ID, RKV_ID)
                    liTemp.Tag = drVersion.Item("ID")
                    Dim dvVersion As New DataView(dtVersionBerId, "ID=" & drVersion.Item("ID"), "", DataViewRowState.CurrentRows)
                    If dvVersion.Count > 0 Then
                        liTemp.SubItems.Add(dvVersion(0).Item("NAME") & IIf(dvVersion(0).Item("BESTAND") = True, " (Bestand)", ""))

                        ' A row is marked only when the right matches the version's kind; e.g. a
                        ' Bestand version with only Planung write rights stays listed but is
                        ' greyed and set to Nein.
                        If (dvVersion(0).Item("BESTAND") = True AndAlso secPolBestand.AllowWrite) OrElse _
                            (dvVersion(0).Item("BESTAND") = False AndAlso secPolPlanung.AllowWrite) Then
                            'Selected..
                            liTemp.SubItems.Add("Ja")
                        Else
                            'Disabled
                            liTemp.BackColor = Color.Gainsboro
                            liTemp.SubItems.Add("Nein")
                        End If
                    Else
                        ' A version no longer found keeps its cells, greyed and not marked.
                        liTemp.BackColor = Color.Gainsboro
                        liTemp.SubItems.Add("")
                        liTemp.SubItems.Add("Nein")
                    End If
                End If
            Next
            ' Selecting the first item raises SelectedIndexChanged, which fills cmbVersion for it. Without
            ' write rights on any version the list stays empty.
            If Me.lstVersion.Items.Count > 0 Then Me.lstVersion.Items(0).Selected = True
            Check4Update()
        Else
            ' With no versions passed, every input and the update button are disabled, so the form
            ' can only be closed.
            MsgBox("Es wurden noch keine Versionen angelegt!", MsgBoxStyle.Exclamation, "Versionen...")
            Me.lstVersion.Enabled = False
            Me.cmbVersion.Enabled = False
            Me.chkUpdate.Enabled = False
            Me.cmdUpdate.Enabled = False
        End If
    End Sub

    
    Private Sub lstVersion_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstVersion.SelectedIndexChanged
        ' Suppressing events keeps the clearing and rebinding of the combo below from overwriting
        ' the item's Tag and name.
        m_EnableEvents = False
        Try
            If Me.lstVersion.SelectedItems.Count > 0 Then
                Dim li As ListViewItem = Me.lstVersion.SelectedItems(0)
                chkUpdate.Checked = IIf(li.SubItems(2).Text = "Ja", True, False)

                'Sichtbarkeit der Versionen eines Bestandes prüfen
                'Bestand oder Planung
                Me.cmbVersion.DataSource = Nothing
                Dim dtVersion As DataTable = FMVersionLayer.GetVersionsByBerIdAndRKVId(Me.m_DataSource, 6, li.Text, False)
                Dim secPolBestand As LROOESecurityPolicy = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend("Parkplatzmanagement_Bestand", li.Text)
                Dim secPolPlanung As LROOESecurityPolicy = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend("Parkplatzmanagement_Planung", li.Text)
                Dim dvTemp As DataView = Nothing
                ' Both rights show every version of the project; a single right limits the combo
                ' to Bestand (BESTAND<>0) or Planung (BESTAND=0) versions sorted by Version; no
                ' right leaves dvTemp Nothing and the combo disabled.
                If secPolBestand.AllowWrite AndAlso secPolPlanung.AllowWrite Then
                    dvTemp = dtVersion.DefaultView
                ElseIf secPolBestand.AllowWrite Then
                    dvTemp = New DataView(dtVersion, "BESTAND<>0", "Version", DataViewRowState.CurrentRows)
                ElseIf secPolPlanung.AllowWrite Then
                    dvTemp = New DataView(dtVersion, "BESTAND=0", "Version", DataViewRowState.CurrentRows)
                End If
                Me.cmbVersion.ValueMember = "ID"
                Me.cmbVersion.DisplayMember = "Name"
                If dvTemp IsNot Nothing AndAlso dvTemp.Count > 0 Then
                    Me.cmbVersion.Enabled = True
                    Me.cmbVersion.DataSource = dvTemp
                    ' The combo shows the item's own version, the one the update will use.
                    Me.cmbVersion.SelectedValue = li.Tag

                Else
                    Me.cmbVersion.Text = "keine Version vorhanden!"
                    Me.cmbVersion.Enabled = False
                End If
                Dim bBestand As Boolean = FMVersionLayer.IsVersionBestand(li.Tag, Me.m_DataSource)

                ' The checkbox follows the kind of the version in the Tag, not the combo's filter;
                ' e.g. a Planung version with only Bestand write rights cannot be marked.
                Me.chkUpdate.Enabled = (bBestand And secPolBestand.AllowWrite) Or (Not bBestand And secPolPlanung.AllowWrite)
            End If
        Catch ex As Exception
        End Try
        ' Restored after the Try, so a swallowed exception never leaves combo events switched off.
        m_EnableEvents = True
    End Sub

    ''' <summary>
    ''' A CheckBox toggles Checked before raising Click, so the new state is what gets written to
    ''' the selected item's mark column.
    ''' </summary>
    Private Sub chkUpdate_Click(sender As Object, e As System.EventArgs) Handles chkUpdate.Click
        If Me.lstVersion.SelectedItems.Count > 0 Then
            Me.lstVersion.SelectedItems(0).SubItems(2).Text = IIf(Me.chkUpdate.Checked, "Ja", "Nein")
            Me.Check4Update()
        End If
    End Sub

    Private Sub cmbVersion_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cmbVersion.SelectedValueChanged
        ' Only user selections pass the m_EnableEvents check; Nothing and DBNull values from an
        ' empty or unbound combo are ignored.
        If m_EnableEvents AndAlso Me.lstVersion.SelectedItems.Count > 0 AndAlso Me.cmbVersion.SelectedValue IsNot Nothing AndAlso Not IsDBNull(Me.cmbVersion.SelectedValue) Then
            ' The new Tag becomes the version ID that cmdUpdate_Click puts into its WHERE clause,
            ' and the name cell takes the combo text, which lacks the Bestand suffix.
            Me.lstVersion.SelectedItems(0).Tag = Me.cmbVersion.SelectedValue
            Me.lstVersion.SelectedItems(0).SubItems(1).Text = Me.cmbVersion.Text
            ' The Ja/Nein mark itself is left unchanged, so the user must still tick the checkbox
            ' to include the row.
            Me.chkUpdate.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enables cmdUpdate as soon as one item is marked Ja; an empty list or no marked item leaves
    ''' it disabled.
    ''' </summary>
    Private Sub Check4Update()
        Me.cmdUpdate.Enabled = False
        For Each li As ListViewItem In Me.lstVersion.Items
            If li.SubItems(2).Text = "Ja" Then
                Me.cmdUpdate.Enabled = True
                Exit Sub
            End If
        Next
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

#End Region

End Class
