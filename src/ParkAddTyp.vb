' Implements a WinForms dialog for the parking space types of one RKV_ID (m_LiegId). On load, the
' combo box gets type names that exist in T_FM_PARKPLATZTYP but not yet for this RKV_ID, and the
' grid gets this RKV_ID's own types. Editing a grid row raises RowChanged, which enables Save.
' Save writes the modified rows back. Add, Close and the grid's delete column first call AskSave
' to offer saving pending renames, and they stop if that save fails.
Imports ISH.XMLStructure
Imports ISH.BLL
Imports ISH.PlugInLib
Imports System.Windows.Forms

Public Class ParkAddTyp
    Private m_DataSource As ISHDataSource
    Private m_SecPolicy As LROOESecurityPolicy
    Private m_PluginManager As PlugInManager
    ''' <summary>
    ''' Table bound to dgTyp. FillTypeDG replaces it on every reload, and cmdSave_Click reads its
    ''' row states to find pending renames.
    ''' </summary>
    Private m_datatable As DataTable
    Private m_LiegId As String
    ''' <summary>
    ''' User ID passed with every rename that Save writes.
    ''' </summary>
    Private m_UID As Integer

    Public Sub New(DataSource As ISHDataSource, LiegId As String, UID As Integer)
        InitializeComponent()
        m_DataSource = DataSource
        m_LiegId = LiegId
        m_UID = UID
        CType(hlp, ISHHelpProvider).InitializeHelpNamespaceFromType(GetType(ParkMain))
    End Sub

    Private Sub ParkAddTyp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the columns defined on the form appear, so colID, colTyp and colDelete are the
        ' names the handlers below rely on.
        dgTyp.AutoGenerateColumns = False

        FillTypCombo()
        FillTypeDG()
    End Sub

    Private Sub FillTypCombo()
        Try
            m_DataSource.OpenConnection()

            ' GROUP BY gives each name once, even if several RKV_IDs use it. Apostrophes in the ID
            ' are doubled for the SQL literal, so A'B becomes 'A''B'.
            Dim Table As DataTable = m_DataSource.RunQuery("SELECT BEZ FROM T_FM_PARKPLATZTYP " _
                & "WHERE BEZ NOT IN (SELECT BEZ FROM T_FM_PARKPLATZTYP " _
                & "WHERE RKV_ID='" & Replace(m_LiegId, "'", "''") & "') " _
                & "GROUP BY BEZ ORDER BY BEZ")

            cmbPTyp.DisplayMember = "BEZ"
            cmbPTyp.DataSource = Table

            ' The connection is closed on both the success path and the error path.
            m_DataSource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Parkplatztypen!", MsgBoxStyle.Critical)
            m_DataSource.CloseConnection()
        End Try
    End Sub

    Private Sub FillTypeDG()
        Try
            m_DataSource.OpenConnection()

            Dim Table As DataTable = FMParkplatzLayer.GetParkplatztypenByRkvId(m_DataSource, m_LiegId)
            dgTyp.DataSource = Table
            m_datatable = Table

            ' Each reload attaches the handler to the new table, so edits to the current grid
            ' always enable Save.
            AddHandler m_datatable.RowChanged, AddressOf TypeDataChanged

            m_DataSource.CloseConnection()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Parkplatztypen!", MsgBoxStyle.Critical)
            m_DataSource.CloseConnection()
        End Try
    End Sub

    Private Sub TypeDataChanged(sender As Object, e As DataRowChangeEventArgs)
        cmdSave.Enabled = True
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            ' Only Modified rows are written. New types are added through cmdAdd, and deletions go
            ' through the grid's delete column.
            For Each Row As DataRow In m_datatable.Rows
                Select Case Row.RowState
                    Case DataRowState.Modified
                        FMParkplatzLayer.UpdateParkplatztyp(m_DataSource, CInt(Row.Item("ID")), Row.Item("BEZ").ToString, m_UID)
                End Select
            Next

            ' AcceptChanges runs only after every update has succeeded. If an update throws, all
            ' rows stay Modified and Save stays enabled, which is how callers detect a failed save
            ' through GetChanges.
            m_datatable.AcceptChanges()
            ' AcceptChanges raises RowChanged, which enables Save again; nothing is pending now.
            cmdSave.Enabled = False

            MsgBox("Änderungen wurden erfolgreich gespeichert!", MsgBoxStyle.Information, "Speichern...")
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Änderungen!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try

            ' Continues only when TextboxEintrag returns True for the combo text.
            If FMParkplatzLayer.TextboxEintrag(cmbPTyp.Text, "Parkplatztyp ") Then
                ' If nothing is pending, AskSave returns Ignore and the type is added without a
                ' prompt.
                Dim Result As MsgBoxResult = AskSave()

                Select Case Result
                    Case (MsgBoxResult.Yes)
                        cmdSave_Click(Nothing, Nothing)
                        ' A failed save keeps the renames pending; they are not reloaded away.
                        If m_datatable.GetChanges() IsNot Nothing Then Exit Sub
                End Select

                Select Case Result
                    Case Is <> MsgBoxResult.Cancel
                        ' The insert happens only when no type with this name exists yet for this
                        ' RKV_ID. Otherwise the user gets a warning instead of a duplicate.
                        If FMParkplatzLayer.GetParkplatztypenIDByBezeichnungAndRkvId(m_DataSource, cmbPTyp.Text, m_LiegId).Rows.Count = 0 Then
                            FMParkplatzLayer.AddParkplatztyp(m_DataSource, cmbPTyp.Text, m_LiegId)

                            MsgBox("Parkplatztyp erfolgreich angelegt!", MsgBoxStyle.Information, "Parkplatztyp anlegen...")

                            ' After the reload, the new name drops out of the combo and appears in
                            ' the grid.
                            FillTypCombo()
                            FillTypeDG()

                            cmbPTyp.Text = ""
                        Else
                            MsgBox("Parkplatztyp bereits vorhanden.", MsgBoxStyle.Exclamation)
                        End If
                    Case MsgBoxResult.Cancel
                        CancelProcess()
                End Select
            End If
        Catch ex As Exception
            m_DataSource.CloseConnection()
            MsgBox("Fehler beim Anlegen des Parkplatztyps!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Dim Result As MsgBoxResult = AskSave()

        Select Case Result
            Case (MsgBoxResult.Yes)
                cmdSave_Click(Nothing, Nothing)
                ' A failed save keeps the renames pending, and the dialog open with them.
                If m_datatable.GetChanges() IsNot Nothing Then Exit Sub
        End Select

        ' Cancel keeps the dialog open. No and Ignore close it without saving.
        Select Case Result
            Case Is <> MsgBoxResult.Cancel
                Close()
        End Select
    End Sub

    ''' <summary>
    ''' cmdSave.Enabled serves as the "unsaved changes" flag. It is set by TypeDataChanged and
    ''' cleared after a successful save.
    ''' </summary>
    Private Function AskSave() As MsgBoxResult
        If cmdSave.Enabled Then
            Return MsgBox("Achtung die Änderungen wurden noch nicht gespeichert, und gehen verloren wenn Sie den Vorgang fortsetzten!" & vbNewLine & _
                          "Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Änderungen speichern...")
        Else
            ' Ignore means "nothing to save". Callers treat it like No and continue.
            Return MsgBoxResult.Ignore
        End If
    End Function

    Private Sub CancelProcess()
        MsgBox("Der Vorgang wurde abgebrochen!", MsgBoxStyle.Exclamation, "Abbruch...")
    End Sub

    Private Sub dgTyp_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTyp.CellContentClick
        Try
            m_DataSource.OpenConnection()
            ' Header clicks (RowIndex -1) and row-header clicks (ColumnIndex -1) are ignored.
            If e.RowIndex <> -1 AndAlso e.ColumnIndex >= 0 Then
                Dim row As DataGridViewRow = dgTyp.Rows(e.RowIndex)
                If dgTyp.Columns(e.ColumnIndex).Name = colDelete.Name Then
                    ' A type still assigned to a parking space is never deleted.
                    If FMParkplatzLayer.IsParkplatzTypUsed(m_DataSource, CInt(row.Cells(colID.Name).Value)) Then
                        MsgBox("Der Parkplatztyp ist noch einem Parkplatz zugeordnet.", MsgBoxStyle.Information)
                    Else
                        If MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                            ' The grid is reloaded after deleting, which drops unsaved renames, so the
                            ' user is asked first. A failed save keeps the renames and the type. The ID is
                            ' read before saving, which may rebuild the grid's rows.
                            Dim ID As Integer = CInt(row.Cells(colID.Name).Value)
                            Dim Result As MsgBoxResult = AskSave()
                            If Result = MsgBoxResult.Yes Then cmdSave_Click(Nothing, Nothing)
                            If Result = MsgBoxResult.Cancel Then
                                CancelProcess()
                            ElseIf Result <> MsgBoxResult.Yes OrElse m_datatable.GetChanges() Is Nothing Then
                                FMParkplatzLayer.DeleteParkplatztyp(m_DataSource, ID)
                                FillTypeDG()
                            End If
                        End If
                    End If
                End If
            End If
            m_DataSource.CloseConnection()
        Catch ex As Exception
            m_DataSource.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' e.Cancel keeps the user in the cell until a non-empty name is typed, so an empty name never
    ''' reaches the table or Save.
    ''' </summary>
    Private Sub dgTyp_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgTyp.CellValidating
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' The typed text (FormattedValue) is checked: the cell's Value still holds the old name
            ' here. Appending "" lets Nothing compare equal to String.Empty.
            If dgTyp.Columns(e.ColumnIndex).Name = colTyp.Name AndAlso e.FormattedValue & "" = String.Empty Then
                MsgBox("Typ darf nicht leer sein!", MsgBoxStyle.Exclamation, "Typ...")
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ' Opens the ParkTypEdit section of the parking management help file through the plug-in
        ' manager.
        ISH.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkTypEdit")
    End Sub
End Class
