' Lets a user create or edit one survey record with its contact details, a Dienststelle and a grid
' of quality rows (count, cost, description), all read and written through FMParkplatzLayer on the
' shared ISHDataSource. The constructor fixes the mode. The Load handler fills the lists and the
' grid, then either loads the stored record in bearbeiten mode or starts from the given LiegID in
' neu mode. Grid changes stay in m_datatable as DataRow states until Save turns Added, Modified
' and Deleted rows into inserts, updates and deletes. Saving in neu mode inserts the record, takes
' its new ID into m_bogenID and switches the form to bearbeiten.
Imports ISH.BLL

Public Class BogenEdit

    ''' <summary>
    ''' ID of the record being edited; in neu mode it holds the constructor value until
    ''' SaveParkplatzerhebung replaces it with the inserted ID.
    ''' </summary>
    Dim m_bogenID As Integer
    Dim m_datasource As ISH.XMLStructure.ISHDataSource
    Dim m_uid As Integer
    ''' <summary>
    ''' The same DataTable the grid is bound to, so grid edits, additions and removals show up here
    ''' as row states that the save methods read.
    ''' </summary>
    Dim m_datatable As DataTable
    ''' <summary>
    ''' Chooses between neu and bearbeiten in Load, Save and cmdAnmerkung; the code only ever
    ''' changes it from neu to bearbeiten.
    ''' </summary>
    Dim m_ModeEnum As ModeEnumErhebung
    Dim m_LiegID As String

    ''' <summary>
    ''' Loaded in Load under ProvidedName; AllowWrite gates row deletion in the grid and, in
    ''' bearbeiten mode, the field locking in Berechtigung.
    ''' </summary>
    Dim m_SecPolicy As LROOESecurityPolicy 'Rechte
    Public Const ProvidedName As String = "Parkplatzmanagement" ' sec pol name
    Dim m_chuid As Integer
    Dim m_cruid As Integer


    Public Sub New(ByVal DataSource As ISH.XMLStructure.ISHDataSource, ByVal BogenID As Integer, ByVal UID As Integer, ByVal ModeEnum As ModeEnumErhebung, ByVal LiegID As String)
        InitializeComponent()
        m_datasource = DataSource
        m_uid = UID
        m_bogenID = BogenID

        m_ModeEnum = ModeEnum
        m_LiegID = LiegID

        DirectCast(hlp, ISH.BLL.ISHHelpProvider).InitializeHelpNamespaceFromType(GetType(ParkMain))

    End Sub

    Private Sub BogenEdit_Onload(sender As Object, e As System.EventArgs) Handles MyBase.Load

        dgQualitaeten.AutoGenerateColumns = False

        m_SecPolicy = LROOESecurityProvider.GetInheritedSecPolicy(ProvidedName)
        FillDgQuality()
        FillCBQuality()
        FillCBDienststellen()

        If m_ModeEnum = ModeEnumErhebung.bearbeiten Then
            ' Fills the fields from the first row of the stored record for m_bogenID.
            Dim dr As DataRow = FMParkplatzLayer.GetAllParkplatzerhebungsdaten(m_datasource, m_bogenID).Rows(0)
            tbLiegID.Text = dr("Liegid").ToString
            tbObjID.Text = dr("Objekt_id").ToString
            cbDienststellen.SelectedValue = dr("DST_ID").ToString
            tbVname.Text = dr("VNAM").ToString
            tbFName.Text = dr("FNAM").ToString
            tbTel.Text = dr("TELNR").ToString
            tbEmail.Text = dr("EMAIL").ToString
            tbPnr.Text = dr("PNR").ToString
            tbDVNR.Text = dr("DVERNR").ToString
            tbAnmerkung.Text = dr("anmerkung").ToString

            m_chuid = dr("chuid")
            m_cruid = dr("cruid")

            'Übergangslösung, wenn Namen immer vorhanden sind
            If dr("VNAM").ToString = String.Empty AndAlso dr("FNAM").ToString = String.Empty AndAlso dr("PNR").ToString <> String.Empty Then
                ' Fallback for a record that has a PNR but neither name: the names are read from
                ' T_FMS_PERSON, with single quotes in the PNR doubled so the value stays inside
                ' the SQL literal.
                Dim sqlstr As String = "select rtrim(fnam) as fnam,vnam from t_fms_person where pnr='" & Replace(dr("PNR").ToString, "'", "''") & "'"
                Dim dt As DataTable = FMParkplatzLayer.SelectStatement(m_datasource, "", "", sqlstr)
                If dt.Rows.Count > 0 Then
                    Dim row1 As DataRow
                    row1 = dt.Rows(0)
                    tbVname.Text = row1("VNAM").ToString
                    tbFName.Text = row1("FNAM").ToString
                End If
            End If

            ' Both lookups read tbLiegID and tbObjID, so they must come after the text box
            ' assignments above.
            LoadLiegenschaftInfo()
            LoadObjektInfo()

            ' Write restrictions are applied here, in bearbeiten mode only.
            Berechtigung()

        ElseIf m_ModeEnum = ModeEnumErhebung.neu Then
            tbLiegID.Text = m_LiegID
            ' Only a new record lets the user type the Objekt-ID; it is checked on Save and in
            ' cmdAnmerkung.
            tbObjID.ReadOnly = False
            LoadLiegenschaftInfo()

        End If

    End Sub

    ''' <summary>
    ''' Offers the qualities for this record; with an empty list the combo box and the Add button
    ''' are disabled, so no row without a qid can be added.
    ''' </summary>
    Private Sub FillCBQuality()

        Try
            cbQualitaeten.ValueMember = "ID"
            cbQualitaeten.DisplayMember = "Qname"


            Dim myDataTable As DataTable = FMParkplatzLayer.GetAllQualites(m_datasource, m_bogenID)

            If myDataTable.Rows.Count > 0 Then


                cbQualitaeten.DataSource = myDataTable
                cbQualitaeten.Enabled = True
                cmdAdd.Enabled = True
            Else
                cbQualitaeten.Enabled = False
                cmdAdd.Enabled = False
            End If

        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub FillCBDienststellen()

        Try
            cbDienststellen.ValueMember = "ID"
            cbDienststellen.DisplayMember = "Dname"
            cbDienststellen.DataSource = FMParkplatzLayer.GetAllDienststellen(m_datasource)

        Catch ex As System.Exception

        End Try
    End Sub


    ''' <summary>
    ''' Rebinds the grid and m_datatable to a fresh read, which discards any pending row states; the
    ''' save methods call it only after those states are written.
    ''' </summary>
    Private Sub FillDgQuality()
        Try
            Dim myDataTable As DataTable = FMParkplatzLayer.GetAllQualitesByParkplatz(m_datasource, m_bogenID)
            m_datatable = myDataTable
            dgQualitaeten.DataSource = myDataTable

        Catch ex As System.Exception
            MsgBox("Fehler beim Laden der Qualitäten!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub LoadLiegenschaftInfo()

        Try
            Dim myDataTable As DataTable = FMParkplatzLayer.GetLiegenschaftsInfoByLiegId(m_datasource, tbLiegID.Text)
            If myDataTable.Rows.Count > 0 Then

                Dim row1 As DataRow
                row1 = myDataTable.Rows(0)
                ' Joins the address parts, e.g. Wirtschaftskoerper W, Strasse S, Hausnr 5, PLZ
                ' 1234, Ort O give "W, S 5, 1234 O".
                tbLiegText.Text = row1("Wirtschaftskoerper").ToString & ", " & row1("Strasse").ToString & " " & row1("Hausnr").ToString & ", " & row1("PLZ").ToString & " " & row1("Ort").ToString
            End If

        Catch ex As System.Exception

        End Try

    End Sub
    Private Sub LoadObjektInfo()

        Try
            Dim myDataTable As DataTable = FMParkplatzLayer.GetObjektInfoByLiegIDandObjektID(m_datasource, tbLiegID.Text, tbObjID.Text)
            If myDataTable.Rows.Count > 0 Then

                Dim row1 As DataRow
                row1 = myDataTable.Rows(0)
                tbObjText.Text = row1("bez").ToString
            End If
            ' The ID 000 always shows the text for all objects of the Liegenschaft and replaces
            ' any looked-up name.
            If tbObjID.Text = "000" Then
                tbObjText.Text = "Alle Objekte der Liegenschaft"
            End If


        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub dgQualitaeten_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgQualitaeten.MouseClick

        Dim hti As System.Windows.Forms.DataGridView.HitTestInfo
        Try
            Dim col As Integer

            ' HitTest gives -1 for headers and empty space, so the checks below limit deletion to
            ' a data cell in the delete column, and only with write permission.
            hti = dgQualitaeten.HitTest(e.X, e.Y)
            Dim row As Integer = hti.RowIndex
            col = hti.ColumnIndex
            Dim result As MsgBoxResult

            If col >= 0 AndAlso row >= 0 AndAlso dgQualitaeten.Columns(col).Name = colDel.Name AndAlso m_SecPolicy.AllowWrite Then
                result = MsgBox("Wollen Sie den Datensatz wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If result = MsgBoxResult.Yes Then
                    Dim gridRow As DataGridViewRow = dgQualitaeten.Rows(row)
                    ' Removing a bound row marks its DataRow Deleted, or drops it if it was only
                    ' Added, so the database delete waits for Save.
                    dgQualitaeten.Rows.Remove(gridRow)
                End If
            End If

        Catch ex As System.Exception

        End Try


    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click

        ' Returns OK whether or not anything was saved.
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        Try

            Dim row As DataRow
            If m_ModeEnum = ModeEnumErhebung.bearbeiten Then

                ' The header fields are written first; the row loops follow.
                FMParkplatzLayer.UpdateParkplatzbogen(m_datasource, CInt(cbDienststellen.SelectedValue), tbVname.Text, tbFName.Text, tbTel.Text, tbEmail.Text, tbDVNR.Text, tbPnr.Text, m_uid, tbAnmerkung.Text, m_bogenID)

                'PhysischesLoeschen
                For Each row In m_datatable.Rows
                    Select Case row.RowState
                        Case DataRowState.Deleted
                            ' A Deleted row keeps only its original values, so the id is read with
                            ' DataRowVersion.Original.
                            FMParkplatzLayer.DeleteParkplatzbogenVergebuehrung(m_datasource, row.Item("id", DataRowVersion.Original))

                    End Select
                Next row
                For Each row In m_datatable.Rows
                    Select Case row.RowState
                        Case DataRowState.Added
                            ' m_bogenID, not erhebungsid: rows added before a new survey existed are
                            ' sent here when its first save stopped partway.
                            FMParkplatzLayer.InsertParkplatzbogenDatatable(m_datasource, m_bogenID, row("qid"), row("anzahl"), row("kosten"), row("beschreibung"), m_uid)
                            ' Accepted at once, so a retry after an error does not insert it again.
                            row.AcceptChanges()
                        Case DataRowState.Modified
                            ' The cost is sent with a dot as the decimal separator, e.g. 12,50
                            ' becomes 12.50.
                            FMParkplatzLayer.UpdateParkplatzbogenDatatable(m_datasource, row("anzahl"), Replace(CStr(row("kosten")), ",", "."), row("beschreibung").ToString, m_uid, row("id"))
                    End Select
                Next row

                MsgBox("Speicherung erfolgreich.", MsgBoxStyle.Information)
                ' Removes the Deleted rows from the table and marks the Modified ones unchanged.
                m_datatable.AcceptChanges()
                ' Reloaded so that the rows inserted above carry their IDs for a later change or
                ' delete.
                FillDgQuality()

            ElseIf m_ModeEnum = ModeEnumErhebung.neu Then
                ' The Objekt-ID must be a positive number, e.g. 12 passes, while 0, -3 or abc show
                ' the warning.
                If IsNumeric(tbObjID.Text) AndAlso CDbl(tbObjID.Text) > 0 Then
                    SaveParkplatzerhebung()
                    MsgBox("Speicherung erfolgreich.", MsgBoxStyle.Information)
                Else
                    MsgBox("Objekt-ID muß eine Zahl sein!", MsgBoxStyle.Exclamation)
                End If


            End If
        Catch ex As System.Exception
            MsgBox("Fehler beim Speichern der Parkplatzerhebung!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    Private Sub cmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim myAnzahl As String
            ' With a comma as the decimal separator, 2 passes the check, while 2.5 becomes 2,5 and
            ' fails because CInt rounds it to 2; a non-number throws and ends in the Catch with no
            ' message.
            myAnzahl = Replace(tbAnzahl.Text, ".", ",")
            If CDbl(myAnzahl) > 0 AndAlso CDbl(myAnzahl) = CInt(myAnzahl) AndAlso IsNumeric(tbKosten.Text) Then
                Dim dt As DataTable
                ' The grid's source is m_datatable, so the new row is an Added row that Save will
                ' insert.
                dt = dgQualitaeten.DataSource
                Dim dr As DataRow
                dr = dt.NewRow()
                ' qid carries the selected quality ID; Qname is set for display in the grid.
                dr("erhebungsid") = m_bogenID
                dr("anzahl") = tbAnzahl.Text
                dr("kosten") = tbKosten.Text
                dr("beschreibung") = tbBeschreibung.Text
                dr("qid") = cbQualitaeten.SelectedValue
                dr("Qname") = cbQualitaeten.Text
                dt.Rows.Add(dr)
                dgQualitaeten.DataSource = dt
                tbAnzahl.Text = ""
                tbKosten.Text = ""
                tbBeschreibung.Text = ""
            Else
                MsgBox("Anzahl und Kosten müssen eine Zahl sein", MsgBoxStyle.Exclamation)
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub cmdAnmerkung_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnmerkung.Click
        If m_ModeEnum = ModeEnumErhebung.neu Then
            ' The same Objekt-ID check as on saving comes before the insert.
            If Not (IsNumeric(tbObjID.Text) AndAlso CDbl(tbObjID.Text) > 0) Then
                MsgBox("Objekt-ID muß eine Zahl sein!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Try
                ' Saving first gives the note form a real m_bogenID and switches to bearbeiten, so
                ' a second click skips this insert.
                SaveParkplatzerhebung()
            Catch ex As System.Exception
                MsgBox("Fehler beim Speichern der Parkplatzerhebung!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
                Exit Sub
            End Try
        End If

        ' The Save button's state is passed on; in bearbeiten mode without write permission it is
        ' false.
        Dim Form As New Anmerkung(m_datasource, m_bogenID, cmdSave.Enabled)
        With Form
            .Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
            .Text = "Parkplatzerhebung Anmerkung"
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Private Sub cmdIpa_click(sender As Object, e As EventArgs) Handles cmdIpa.Click
        Dim pselect As New ISH.BLL.Persons.PersonSelector(tbPnr.Text, 1, m_datasource, "T_FMS_PERSON")
        If pselect.ShowSelector(Me) = DialogResult.OK Then
            tbPnr.Text = pselect.PNRs
            ' Names is split at spaces: for A B C the first name is A and the last name is B, and
            ' C is dropped.
            tbVname.Text = pselect.Names.Split(" "c)(0)
            ' A single name has no second part and leaves Nachname empty.
            tbFName.Text = If(pselect.Names.Contains(" "), pselect.Names.Split(" "c)(1), "")
            ' The picked values stay locked until loesen unlocks the names.
            tbVname.ReadOnly = True
            tbFName.ReadOnly = True
            tbPnr.ReadOnly = True
        End If
    End Sub

    Private Sub loesen_click(sender As Object, e As EventArgs) Handles cmdloesen.Click
        tbVname.ReadOnly = False
        tbFName.ReadOnly = False
        ' Clears the person number and unlocks the name fields for manual entry.
        tbPnr.Text = ""
        tbPnr.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Runs only in neu mode, from Save or cmdAnmerkung; an exception from the insert leaves
    ''' m_bogenID and the mode unchanged.
    ''' </summary>
    Private Sub SaveParkplatzerhebung()

        Dim myid As Integer
        ' The insert and the query for its ID share one open connection, so @@IDENTITY is the ID
        ' this insert produced, even when another user inserts a survey at the same moment.
        m_datasource.OpenConnection()
        Try
            FMParkplatzLayer.InsertParkplatzbogen(m_datasource, tbLiegID.Text, tbObjID.Text, CInt(cbDienststellen.SelectedValue), tbVname.Text, tbFName.Text, tbTel.Text, tbEmail.Text, tbPnr.Text, tbDVNR.Text, tbAnmerkung.Text, m_uid)
            ' Rows(0)(0) is the identity value, converted by CInt from the query's numeric result.
            myid = CInt(m_datasource.RunQuery("SELECT @@IDENTITY").Rows(0)(0))
        Finally
            m_datasource.CloseConnection()
        End Try
        ' From here on, m_bogenID refers to the new survey.
        m_bogenID = myid
        ' Switching to edit mode as soon as the survey exists makes a second save, or a retry
        ' after an error below, update this survey instead of inserting it again.
        m_ModeEnum = ModeEnumErhebung.bearbeiten

        Dim row As DataRow
        For Each row In m_datatable.Rows
            Select Case row.RowState
                Case DataRowState.Added
                    ' Each Added grid row is inserted under the new ID myid, not the erhebungsid
                    ' stored in the row.
                    FMParkplatzLayer.InsertParkplatzbogenVergebuehrung(m_datasource, myid, row("qid"), row("anzahl"), row("kosten"), row("beschreibung"), m_uid)
                    ' Accepted at once, so a retry after an error does not insert it again.
                    row.AcceptChanges()

            End Select
        Next row

        m_datatable.AcceptChanges()
        ' Reloaded so that the rows inserted above carry their IDs for a later change or delete.
        FillDgQuality()
    End Sub

    ''' <summary>
    ''' Locks input when the policy denies writing; with write permission the controls keep their
    ''' designer state.
    ''' </summary>
    Private Sub Berechtigung()

        Try
            If Not m_SecPolicy.AllowWrite Then
                cmdSave.Enabled = False
                cbDienststellen.Enabled = False
                cbQualitaeten.Enabled = False
                tbVname.ReadOnly = True
                tbFName.ReadOnly = True
                tbAnzahl.ReadOnly = True
                tbBeschreibung.ReadOnly = True
                tbEmail.ReadOnly = True
                tbKosten.ReadOnly = True
                tbTel.ReadOnly = True
                dgQualitaeten.ReadOnly = True
                cmdAdd.Enabled = False
                cmdIpa.Enabled = False
                cmdloesen.Enabled = False
            End If

        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub dgQualitaeten_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgQualitaeten.DataError
        ' Stops the grid's default error dialog for values that cannot be put into the bound
        ' column.
        e.ThrowException = False
    End Sub

    Private Sub dgQualitaeten_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgQualitaeten.CellValidating

        Try
            Select Case dgQualitaeten.Columns(e.ColumnIndex).Name
                Case colAnzahl.Name
                    If Not (e.FormattedValue > 0 And (e.FormattedValue = CInt(e.FormattedValue))) Then
                        MsgBox("Feld muss eine ganze Zahl enthalten!" & vbCrLf & "Drücken(Sie) 'ESC' um ihre Änderung rückgängig zu machen!", MsgBoxStyle.Exclamation)
                    End If
                Case colKosten.Name
                    If Not (IsNumeric(e.FormattedValue)) Then
                        MsgBox("Feld muss einen Zahl enthalten!" & vbCrLf & "Drücken(Sie) 'ESC' um ihre Änderung rückgängig zu machen!", MsgBoxStyle.Exclamation)
                        ' Cancelling keeps the cell in edit mode until the value is numeric or ESC
                        ' restores the old one.
                        e.Cancel = True
                    End If
            End Select
        Catch ex As System.Exception

        End Try


    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ' Opens the help topic for this form inside the compiled help file.
        ISH.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkBogenEdit")
    End Sub

End Class
