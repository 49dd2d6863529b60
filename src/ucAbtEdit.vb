' A WinForms user control edits the rows of T_FM_ABTEILUNG. It loads every row into a grid and
' fills two combo boxes with value lists from T_FMS_PERSON. It shows the selected row in text
' boxes and two list boxes, and writes changes back as an INSERT or an UPDATE, chosen by m_New. On
' save the list boxes are joined into a quoted, comma-separated string, and on selection they are
' split back apart. Each database action opens the shared data source's connection and closes it
' again, including in the error paths, while cmdSave.Enabled serves as the unsaved-changes flag.
Imports ISH.XMLStructure
Imports System.Windows.Forms
Imports System.Data

Public Class ucAbtEdit

    ''' <summary>
    ''' Data source passed in by the caller; this control opens and closes its connection around
    ''' each operation but never creates it.
    ''' </summary>
    Private m_dsixfms As ISHDataSource
    Private m_Abteilung As String
    Private m_RKVId As String
    ''' <summary>
    ''' User id concatenated directly into the CRUID and CHUID columns on insert and into CHUID on
    ''' update.
    ''' </summary>
    Private m_UID As Int32
    Private m_ParentSplitter As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Chooses INSERT over UPDATE in cmdSave_Click; set by the new and copy buttons, cleared
    ''' whenever a grid row is selected.
    ''' </summary>
    Private m_New As Boolean = False

    Public Sub New(ByVal dsixfms As ISHDataSource, ByVal Abteilung As String, ByVal RKVId As String, ByVal ParentSplitter As System.Windows.Forms.SplitContainer, ByVal UID As Int32)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_dsixfms = dsixfms
        m_Abteilung = Abteilung
        m_RKVId = RKVId
        m_UID = UID
        ' Without this the grid would add a column for every field of the SELECT * query instead
        ' of only the designer-defined columns.
        dgAbt.AutoGenerateColumns = False
        m_ParentSplitter = ParentSplitter
        ' Hides the first panel of the caller's splitter as soon as the control is constructed.
        m_ParentSplitter.Panel1Collapsed = True
    End Sub

    Private Sub ucAbtEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgAbt.AutoGenerateColumns = False

        FillAbtList()
    End Sub

    ''' <summary>
    ''' Rebinds the grid and both combo boxes; runs at load and again after each successful save or
    ''' delete so new or changed rows appear.
    ''' </summary>
    Private Sub FillAbtList()
        Try
            If Not m_dsixfms Is Nothing Then
                m_dsixfms.OpenConnection()

                ' The grid's items are later cast to DataRowView, so RunQuery's result must be a
                ' bindable table whose rows surface as DataRowView.
                dgAbt.DataSource = m_dsixfms.RunQuery("SELECT * FROM T_FM_ABTEILUNG ORDER BY NAME_KURZ")

                cmbNRK.DisplayMember = "DSTNRK"
                cmbNRK.ValueMember = "DSTNRK"
                ' RTrim plus Len skips values that are blank or contain only spaces, so the combo
                ' offers only real codes.
                cmbNRK.DataSource = m_dsixfms.RunQuery("SELECT DISTINCT DSTNRK FROM T_FMS_PERSON WHERE DSTNRK is not NULL AND Len(RTrim(DSTNRK))>0 ORDER BY DSTNRK")

                cmbNRZK.DisplayMember = "DSTNRZK"
                cmbNRZK.ValueMember = "DSTNRZK"
                cmbNRZK.DataSource = m_dsixfms.RunQuery("SELECT DISTINCT DSTNRZK FROM T_FMS_PERSON WHERE DSTNRZK is not NULL AND Len(RTrim(DSTNRZK))>0 ORDER BY DSTNRZK")

                m_dsixfms.CloseConnection()
            End If
        Catch ex As Exception
            If Not m_dsixfms Is Nothing Then
                m_dsixfms.CloseConnection()
            End If
            ' This message shows ex.ToString(), including the stack trace, while the save and
            ' delete handlers show only ex.Message.
            MsgBox("Fehler beim Laden der Abteilungsliste!" & vbCrLf & ex.ToString() _
                  , MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected row into the detail fields and puts the control into edit mode. The
    ''' name, short-name and Kopf boxes are locked because the UPDATE never writes them, while
    ''' Stockwerk and Direktion stay editable.
    ''' </summary>
    Private Sub dgAbt_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgAbt.SelectionChanged
        Try
            If dgAbt.SelectedRows.Count > 0 Then

                m_New = False
                cmdSave.Enabled = False

                Dim row As DataRow = CType(dgAbt.SelectedRows(0).DataBoundItem, DataRowView).Row

                txtNameKurz.Text = row("NAME_KURZ").ToString()
                txtName.Text = row("NAME_LANG").ToString()
                txtKopf.Text = row("Kopf").ToString()
                txtStockwerk.Text = row("RKV_ID").ToString()
                txtDirektion.Text = row("Direktion").ToString()

                ' Reverses the save format, for example "'A1','B2'" becomes "A1,B2" and then
                ' {"A1","B2"}. A DBNull or empty field gives "" and Split then yields one empty
                ' string, so the list shows one blank entry.
                Dim arrNRK As String() = row("FILTER_DSTNRK").ToString().Replace("'", "").Split(","c)
                Dim arrNRZK As String() = row("FILTER_DSTNRZK").ToString().Replace("'", "").Split(","c)

                lstNRK.Items.Clear()
                lstNRZK.Items.Clear()

                For Each nrk As String In arrNRK
                    lstNRK.Items.Add(nrk)
                Next
                For Each nrzk As String In arrNRZK
                    lstNRZK.Items.Add(nrzk)
                Next

                txtName.ReadOnly = True
                txtName.BackColor = System.Drawing.SystemColors.Info
                txtNameKurz.ReadOnly = True
                txtNameKurz.BackColor = System.Drawing.SystemColors.Info
                txtKopf.ReadOnly = True
                txtKopf.BackColor = System.Drawing.SystemColors.Info
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private ReadOnly Property RowID() As Integer
        Get
            If dgAbt.SelectedRows.Count > 0 Then
                Return CType(CType(dgAbt.SelectedRows(0).DataBoundItem, DataRowView).Item("ID"), Integer)
            Else
                Return -1
            End If
        End Get
    End Property

    Private Sub cmdNRK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNRK.Click
        cmdSave.Enabled = True
        ' No duplicate check is made, so adding the same code twice stores it twice in the filter
        ' string.
        lstNRK.Items.Add(cmbNRK.SelectedValue)
    End Sub

    Private Sub cmdAddNRZK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNRZK.Click
        cmdSave.Enabled = True
        lstNRZK.Items.Add(cmbNRZK.SelectedValue)
    End Sub

    Private Sub lstNRK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstNRK.KeyDown
        ' Delete removes only the highlighted entry; SelectedIndex is -1 when nothing is
        ' highlighted, which the guard skips.
        If e.KeyCode = Keys.Delete AndAlso lstNRK.SelectedIndex >= 0 Then
            cmdSave.Enabled = True
            lstNRK.Items.RemoveAt(lstNRK.SelectedIndex)
        End If
    End Sub

    Private Sub lstNRZK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstNRZK.KeyDown
        If e.KeyCode = Keys.Delete AndAlso lstNRZK.SelectedIndex >= 0 Then
            cmdSave.Enabled = True
            lstNRZK.Items.RemoveAt(lstNRZK.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Runs only after CheckFields passes. It builds both filter strings, then inserts or updates
    ''' depending on m_New, reloads the list and disables the save button.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If CheckFields() Then
            Try
                m_dsixfms.OpenConnection()
                Dim cmd As IDbCommand = m_dsixfms.Connection.CreateCommand()
                Dim dstnrk As String = String.Empty
                Dim dstnrzk As String = String.Empty

                ' Each item is trimmed, quoted and followed by a comma, for example items "A1 "
                ' and "B2" give "'A1','B2',".
                For Each nrk As String In lstNRK.Items
                    dstnrk &= "'" & nrk.Trim() & "',"
                Next
                ' Strips the trailing comma, turning "'A1','B2'," into "'A1','B2'"; the guard
                ' keeps Substring from receiving length -1 on an empty list.
                If dstnrk <> String.Empty Then
                    dstnrk = dstnrk.Substring(0, dstnrk.Length - 1)
                End If

                For Each nrzk As String In lstNRZK.Items
                    dstnrzk &= "'" & nrzk.Trim() & "',"
                Next
                If dstnrzk <> String.Empty Then
                    dstnrzk = dstnrzk.Substring(0, dstnrzk.Length - 1)
                End If

                If m_New Then
                    ' NAME and NAME_KURZ both receive the short name. The user id is concatenated
                    ' as an integer, and both timestamps come from the server's GetDate().
                    cmd.CommandText = "INSERT INTO T_FM_ABTEILUNG (" _
                                   & "NAME,NAME_KURZ,NAME_LANG,KOPF,RKV_ID,FILTER_DSTNRK" _
                                   & ",FILTER_DSTNRZK,Direktion,CRUID,CRDAT,CHUID,CHDAT) " _
                                   & "VALUES (" _
                                   & "@name" _
                                   & ",@namekurz" _
                                   & ",@namelang" _
                                   & ",@kopf" _
                                   & ",@rkvid" _
                                   & ",@dstnrk" _
                                   & ",@dstnrzk" _
                                   & ",@direktion" _
                                   & "," & m_UID.ToString() _
                                   & ",GetDate()" _
                                   & "," & m_UID.ToString() _
                                   & ",GetDate()" _
                                   & ")"
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("name", txtNameKurz.Text))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("namekurz", txtNameKurz.Text))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("namelang", txtName.Text))
                    ' Short.Parse cannot fail here because CheckFields has already accepted the
                    ' same text with Int16.TryParse.
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("kopf", Short.Parse(txtKopf.Text)))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("rkvid", txtStockwerk.Text))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("dstnrk", dstnrk))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("dstnrzk", dstnrzk))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("direktion", txtDirektion.Text))
                    cmd.ExecuteNonQuery()
                    MsgBox("Abteilung wurde erfolgreich angelegt!", MsgBoxStyle.Information, "Abteilung anlegen...")
                Else
                    ' Writes only the two filters, RKV_ID, Direktion and the change stamp; name
                    ' fields and Kopf keep their stored values.
                    cmd.CommandText = "UPDATE T_FM_ABTEILUNG SET " _
                                    & "FILTER_DSTNRK=@dstnrk" _
                                    & ", FILTER_DSTNRZK=@dstnrzk" _
                                    & ", RKV_ID=@rkvid" _
                                    & ",Direktion=@direktion" _
                                    & ",CHUID=" & m_UID.ToString() _
                                    & ",CHDAT=GetDate() " _
                                    & "WHERE ID=@id"
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("dstnrk", dstnrk))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("dstnrzk", dstnrzk))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("rkvid", txtStockwerk.Text))
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("direktion", txtDirektion.Text))
                    ' With no row selected RowID is -1, so the WHERE clause then matches no row.
                    cmd.Parameters.Add(m_dsixfms.GetNewParameter("id", RowID))
                    cmd.ExecuteNonQuery()
                    MsgBox("Abteilung wurde erfolgreich geändert!", MsgBoxStyle.Information, "Abteilung ändern...")
                End If

                FillAbtList()

                cmd.Dispose()
                m_dsixfms.CloseConnection()

                ' Reached only on success; after an error the button stays enabled so the user can
                ' retry.
                cmdSave.Enabled = False

            Catch ex As Exception
                If Not m_dsixfms Is Nothing Then
                    m_dsixfms.CloseConnection()
                End If
                MsgBox("Fehler beim Speicher der Abteilungsdaten!" & vbCrLf & ex.Message _
                , MsgBoxStyle.Critical, "Fehler...")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears and unlocks every field for a fresh insert. txtDirektion is only cleared because no
    ''' handler ever locks it.
    ''' </summary>
    Private Sub cmdNewAbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewAbt.Click
        m_New = True

        txtNameKurz.Text = String.Empty
        txtNameKurz.BackColor = System.Drawing.SystemColors.Window
        txtNameKurz.ReadOnly = False

        txtName.Text = String.Empty
        txtName.BackColor = System.Drawing.SystemColors.Window
        txtName.ReadOnly = False

        txtKopf.Text = String.Empty
        txtKopf.BackColor = System.Drawing.SystemColors.Window
        txtKopf.ReadOnly = False

        txtStockwerk.Text = String.Empty
        txtStockwerk.BackColor = System.Drawing.SystemColors.Window
        txtStockwerk.ReadOnly = False

        txtDirektion.Text = String.Empty

        lstNRK.Items.Clear()
        lstNRZK.Items.Clear()

        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the selected row's current values and list entries but unlocks the identity fields, so
    ''' the next save inserts a new row built from them.
    ''' </summary>
    Private Sub cmdCopyAbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyAbt.Click
        m_New = True

        txtName.BackColor = System.Drawing.SystemColors.Window
        txtName.ReadOnly = False

        txtNameKurz.BackColor = System.Drawing.SystemColors.Window
        txtNameKurz.ReadOnly = False

        txtKopf.BackColor = System.Drawing.SystemColors.Window
        txtKopf.ReadOnly = False

        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletes the selected department only when neither T_FM_BELEGPERS nor T_FM_BELEGFLAECHE (with
    ''' BER_ID=1) still references its ID.
    ''' </summary>
    Private Sub cmdDeleteAbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteAbt.Click
        Try
            m_dsixfms.OpenConnection()
            ' With no row selected, SelectedRows(0) throws and the Catch block reports the
            ' failure.
            Dim row As DataRow = CType(dgAbt.SelectedRows(0).DataBoundItem, DataRowView).Row
            Dim inUse As Boolean = True

            Dim cmd As IDbCommand = m_dsixfms.Connection.CreateCommand()
            cmd.CommandText = "SELECT ABT_ID FROM T_FM_BELEGPERS WHERE ABT_ID=" & row("ID")
            ' ExecuteScalar returns Nothing only when the query yields no row, so any matching
            ' row, even one with a NULL value, counts as in use.
            If cmd.ExecuteScalar() Is Nothing Then
                cmd.CommandText = "SELECT BELEG_ID FROM T_FM_BELEGFLAECHE WHERE BER_ID=1 AND BELEG_ID=" _
                                & row("ID")
                If cmd.ExecuteScalar() Is Nothing Then
                    inUse = False
                End If
            End If

            If Not inUse Then
                cmd.CommandText = "DELETE FROM T_FM_ABTEILUNG WHERE ID=" & row("ID")
                cmd.ExecuteNonQuery()

                MsgBox("Abteilung erfolgreich gelöscht!", MsgBoxStyle.Information, "Abteilung löschen...")

                FillAbtList()
            Else
                MsgBox("Die Abteilung kann nicht gelöscht werden, da sie noch in der Belegungsplanung verwendet wird!", MsgBoxStyle.Exclamation, "Abteilung löschen...")
            End If

            ' Runs in both the deleted and the in-use branch, so the connection is closed either
            ' way.
            m_dsixfms.CloseConnection()
        Catch ex As Exception
            If Not m_dsixfms Is Nothing Then
                m_dsixfms.CloseConnection()
            End If
            MsgBox("Fehler beim Löschen der Abteilung!" & vbCrLf & ex.Message _
                   , MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    ''' <summary>
    ''' Validates before saving: first that Kopf parses as Int16, then that all text fields and both
    ''' lists are filled. An empty Kopf therefore fails the number check, and a value such as
    ''' "40000" exceeds 32767 and fails as well.
    ''' </summary>
    Private Function CheckFields() As Boolean
        Try
            Dim nKopf As Short
            If Not Int16.TryParse(txtKopf.Text, nKopf) Then
                MsgBox("Feld Kopf muss eine Zahl sein!", MsgBoxStyle.Information, "Speichern...")
                Return False
            End If

            ' Or evaluates every operand without short-circuiting, which is harmless here because
            ' each test is a simple read.
            If txtName.Text = String.Empty Or txtNameKurz.Text = String.Empty _
                Or txtKopf.Text = String.Empty Or txtStockwerk.Text = String.Empty _
                Or lstNRK.Items.Count = 0 Or lstNRZK.Items.Count = 0 Then
                MsgBox("Es wurden noch nicht alle Felder und Listen ausgefüllt!", MsgBoxStyle.Exclamation, "Speichern...")
                Return False
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shared by txtStockwerk and txtDirektion; any key press in either box marks the data as
    ''' changed.
    ''' </summary>
    Private Sub txtStockwerk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStockwerk.KeyPress, txtDirektion.KeyPress
        cmdSave.Enabled = True
    End Sub

End Class
