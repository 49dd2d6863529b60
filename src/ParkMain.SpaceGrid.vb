' Handles the parking-space grid: drag-and-drop between rows with a tooltip preview, right-click
' menus, column search and saving of edits made in the grid. A left-button press in dgParkplatz
' starts a drag that carries the row's DataRow. For a drag event, DragParkAttachToolTip describes
' the pending action and DragParkAttach carries it out through the FMParkplatzLayer functions,
' then reloads both grids. Both drag handlers use DragGetHitTest to map screen coordinates to a
' cell and read the Ctrl and Alt bits of KeyState the same way, so their branches must stay in
' step. m_EnableEvents is cleared while tables are changed in code and set again afterwards.
Imports ISH.BLL.FMParkplatzLayer
Imports ISH.PlugInLib

Imports System.Security.Permissions
Imports System.Resources

Partial Public Class ParkMain
    Inherits ISH.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Builds the preview text for the action DragParkAttach would take at the current mouse
    ''' position, following the same branch order. It only reads data and never writes.
    ''' </summary>
    Private Sub DragParkAttachToolTip(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Try
            Dim Msg As String = ""
            ' With no tooltip object there is nothing to show. Skipping repeated positions avoids
            ' recomputing and redrawing the tip for every drag event that arrives at the same
            ' point.
            If m_MitTip Is Nothing Then Exit Sub
            If m_OldPoint.X = e.X And m_OldPoint.Y = e.Y Then Exit Sub

            Dim HI As DataGridView.HitTestInfo = DragGetHitTest(dgParkplatz, e)
            Dim mouseRow As Integer = HI.RowIndex

            ' The drag payload is the DataRow put in by dgParkplatz_MouseDown.
            Dim SourceRow As New FM_ParkRow(CType(e.Data.GetData(GetType(System.Data.DataRow)), System.Data.DataRow))

            If e.Effect = DragDropEffects.Link Then
                ' KeyState bit 8 is the Ctrl key. With Ctrl held, the drop creates a new space for
                ' the dragged user, wherever the mouse is.
                If (e.KeyState And 8) = 8 Then
                    Msg = String.Concat("Es wird ein neuer Parkplatz mit dem Nutzer ", SourceRow.IDENT, " angelegt.")
                ElseIf mouseRow >= 0 Then

                    Dim c As DataGridViewColumn = dgParkplatz.Columns(HI.ColumnIndex)

                    Dim DestinationRow As New FM_ParkRow(CType(dgParkplatz.Rows(mouseRow).DataBoundItem, DataRowView).Row)

                    Dim SourceShare As Boolean = IsParkplatzSharing(m_datasource, SourceRow.PNum, SourceRow.VersionId)
                    Dim DestinationShare As Boolean = IsParkplatzSharing(m_datasource, DestinationRow.PNum, DestinationRow.VersionId)

                    ' KeyState bit 32 is the Alt key, which selects the sharing branch of
                    ' DragParkAttach.
                    If (e.KeyState And 32) = 32 Then
                        Msg = "Es wird ein neuer Sharing Parkplatz angelegt."
                    ElseIf SourceRow.PNum = DestinationRow.PNum Then
                        Msg = "Quellparkplatz und Zielparkplatz sind Ident! Es werden keine Änderungen vorgenommen."
                    Else
                        ' An occupied destination means its current user is pushed to space 0,
                        ' which the second part of the message announces.
                        If DestinationRow.PFrei Then
                            Msg = String.Concat("Nutzer ", _
                                                SourceRow.IDENT, " wird auf Parkplatz ", CStr(DestinationRow.PNum), " zugewiesen.")
                        Else
                            Msg = String.Concat("Nutzer ", _
                                                SourceRow.IDENT, " wird auf Parkplatz ", CStr(DestinationRow.PNum), _
                                                " zugewiesen.", vbNewLine)
                            Msg = String.Concat(Msg, "Ehemaliger Nutzer (", _
                                                DestinationRow.IDENT, ") ", _
                                                "wird auf Parkplatz 0 verschoben.")
                        End If
                    End If
                End If
            ElseIf e.Effect = DragDropEffects.Move Then
                If mouseRow >= 0 Then

                    Dim DestinationRow As New FM_ParkRow(CType(dgParkplatz.Rows(mouseRow).DataBoundItem, DataRowView).Row)

                    If SourceRow.RowId = DestinationRow.RowId Then
                        Msg = "Parkplatz kann nicht auf sich selbst verschoben werden!"
                    Else
                        ' An empty IDENT would give " ()". Replace turns that into a single space
                        ' and TrimEnd removes it. For example, source 12 with user ABC and an
                        ' empty destination 15 give "Parkplatz 12 (ABC) tauscht mit 15".
                        Dim v1, v2 As String
                        v1 = " (" & SourceRow.IDENT.ToString & ")"
                        v2 = " (" & DestinationRow.IDENT.ToString & ")"
                        v1 = v1.Replace("()", "").TrimEnd()
                        v2 = v2.Replace("()", "").TrimEnd()
                        Msg = String.Format("Parkplatz {0}{1} tauscht mit {2}{3}", SourceRow.PNum, v1, DestinationRow.PNum, v2)
                    End If
                Else
                    Msg = "Maus befindet sich über keinen Parkplatz!"
                End If
            Else
                Msg = "Maus befindet sich über keinen Parkplatz!"
            End If

            ' The message is measured in dgParkUser's font and placed relative to dgParkUser,
            ' although the hit test is done on dgParkplatz.
            DragShowToolTip(Msg, dgParkUser, e)
            ' This records the position used by the early exit above. DragShowToolTip also sets
            ' it.
            m_OldPoint = New Point(e.X, e.Y)
        Catch ex As Exception
            If m_datasource IsNot Nothing Then m_datasource.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Carries out the drop. A Link effect assigns a user to a space, and a Move effect swaps two
    ''' spaces. Failures are raised as InvalidOperationException and shown as a message box. Both
    ''' grids are reloaded afterwards unless a row was dropped on itself.
    ''' </summary>
    Private Sub DragParkAttach(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim ParkListChanged As Boolean = True
        Try
            Dim HI As DataGridView.HitTestInfo = DragGetHitTest(dgParkplatz, e)
            Dim mouseRow As Integer = HI.RowIndex

            Dim SourceRow As New FM_ParkRow(CType(e.Data.GetData(GetType(System.Data.DataRow)), System.Data.DataRow))

            If e.Effect = DragDropEffects.Link Then
                If (e.KeyState And 8) = 8 Then
                    ' CreateNewPark returns the new space number. Zero or less counts as failure.
                    Dim NewPNum As Integer = ISH.BLL.FMParkplatzLayer.CreateNewPark(m_datasource, VersionID, m_UID, -1)
                    If NewPNum > 0 Then
                        ' Space 0 holds unassigned users, so such a row is moved. A row on a real
                        ' space is copied and its old space is freed, which keeps the source space
                        ' in place.
                        If SourceRow.PNum = 0 Then
                            If Not ISH.BLL.FMParkplatzLayer.Move2Park(m_datasource, SourceRow.RowId, NewPNum, m_UID) Then
                                Throw New InvalidOperationException("Fehler beim Anlegen des neuen Parkplatzes mit der Nummer" & CStr(NewPNum) & "!")
                            End If
                        Else
                            If Not ISH.BLL.FMParkplatzLayer.Copy2Park(m_datasource, SourceRow.RowId, NewPNum, m_UID) Then
                                Throw New InvalidOperationException("Fehler beim Anlegen des neuen Parkplatzes mit der Nummer" & CStr(NewPNum) & "!")
                            End If
                            If Not ISH.BLL.FMParkplatzLayer.ParkMakeFree(m_datasource, SourceRow.RowId, m_UID) Then
                                Throw New InvalidOperationException("Fehler beim Anlegen des neuen Parkplatzes mit der Nummer" & CStr(NewPNum) & "!")
                            End If
                        End If
                    Else
                        Throw New InvalidOperationException("Fehler beim Anlegen des neuen Parkplatzes!")
                    End If
                ElseIf mouseRow >= 0 Then

                    Dim c As DataGridViewColumn = dgParkplatz.Columns(HI.ColumnIndex)
                    Dim DestinationRow As New FM_ParkRow(CType(dgParkplatz.Rows(mouseRow).DataBoundItem, DataRowView).Row)

                    Dim SourceShare As Boolean = IsParkplatzSharing(m_datasource, SourceRow.PNum, SourceRow.VersionId)
                    Dim DestinationShare As Boolean = IsParkplatzSharing(m_datasource, DestinationRow.PNum, DestinationRow.VersionId)

                    ' With Alt held, only the assignment is copied. When source and destination
                    ' share a number, nothing happens.
                    If (e.KeyState And 32) = 32 Then
                        'Nur Kopieren der Zuweisung, auf Parkplatz 0 (außer man kopiert auf 0) 
                        'wird die Zuweisung und die restlichen parkplatzdaten bearbeitet

                        If SourceRow.PNum <> DestinationRow.PNum Then
                            If SourceRow.PNum = 0 Then
                                Move2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID)
                            Else
                                If Not Copy2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID) Then
                                    Throw New InvalidOperationException("Fehler beim Zuweisen des Nutzers!")
                                End If
                                ParkMakeFree(m_datasource, SourceRow.RowId, m_UID)
                            End If
                        End If
                    Else
                        ' The destination is emptied first. A free placeholder row is deleted. An
                        ' occupied row has its user pushed to space 0, so the source row can take
                        ' the number without a second occupant.
                        If SourceRow.PNum <> DestinationRow.PNum Then
                            If DestinationRow.PFrei Then
                                If Not DeletePark(m_datasource, DestinationRow.RowId) Then
                                    Throw New InvalidOperationException("Fehler beim Zuweisen des Nutzers!")
                                End If
                            Else
                                Move2Park(m_datasource, DestinationRow.RowId, 0, m_UID)
                            End If

                            ' A row on a sharing space is moved rather than copied, which leaves
                            ' the shared space's other rows untouched.
                            If SourceShare Then
                                Move2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID)
                            Else
                                If SourceRow.PNum = 0 Then
                                    Move2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID)
                                Else
                                    ' The old space is freed only after the copy succeeded.
                                    If Not Copy2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID) Then
                                        Throw New InvalidOperationException("Fehler beim Zuweisen des Nutzers!")
                                    End If
                                    ParkMakeFree(m_datasource, SourceRow.RowId, m_UID)
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf e.Effect = DragDropEffects.Move Then
                ' A Move drop with the mouse outside any row does nothing, but ParkListChanged
                ' stays True, so the grids are still reloaded.
                If mouseRow >= 0 Then

                    Dim DestinationRow As New FM_ParkRow(CType(dgParkplatz.Rows(mouseRow).DataBoundItem, DataRowView).Row)
                    Dim SourceShare As Boolean = IsParkplatzSharing(m_datasource, SourceRow.PNum, SourceRow.VersionId)
                    Dim DestinationShare As Boolean = IsParkplatzSharing(m_datasource, DestinationRow.PNum, DestinationRow.VersionId)

                    If SourceRow.RowId <> DestinationRow.RowId Then
                        ' The question is asked only when chkAskMove is checked. Answering No
                        ' skips the change, but the grids are still reloaded.
                        If (chkAskMove.Checked AndAlso MsgBox("Wollen Sie diesen Nutzer wirklich verschieben?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Verschieben...") = MsgBoxResult.Yes) OrElse Not chkAskMove.Checked Then

                            ' For a sharing destination and a free source, the source placeholder
                            ' is deleted and the destination row takes the source number before
                            ' the source row is moved.
                            If DestinationShare AndAlso SourceRow.PFrei Then
                                'Sharing Parkplatz kann nicht verschoben werden
                                DeletePark(m_datasource, SourceRow.RowId)
                                Move2Park(m_datasource, DestinationRow.RowId, SourceRow.PNum, m_UID)
                                Move2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID)
                            ElseIf SourceShare AndAlso DestinationRow.PFrei Then
                                ' For a sharing source and a free destination, the destination
                                ' placeholder is deleted so the source row can take its number.
                                DeletePark(m_datasource, DestinationRow.RowId)
                                Move2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID)
                            Else
                                'Normaler Parkplatz tausch
                                Move2Park(m_datasource, SourceRow.RowId, -SourceRow.PNum, m_UID)
                                ' The source is first parked on the negative of its own number, so
                                ' no step leaves two rows on the same positive number. For
                                ' example, with source 12 and destination 15, the source goes to
                                ' -12, the destination to 12, and then the source to 15.
                                Move2Park(m_datasource, DestinationRow.RowId, SourceRow.PNum, m_UID)
                                Move2Park(m_datasource, SourceRow.RowId, DestinationRow.PNum, m_UID)
                            End If
                        End If
                    Else
                        ' Dropping a row on itself changes nothing, so the reload is skipped.
                        ParkListChanged = False
                    End If
                End If
            End If
            If ParkListChanged Then
                FillDGParkUser()
                FillDGParkplatz(True)
            End If
        Catch eI As InvalidOperationException
            MsgBox(eI.Message, MsgBoxStyle.Exclamation, "Parkplatzbearbeitung...")
        Catch ex As Exception
            MsgBox("Unerwarteter Fehler bei der Parkplatzbearbeitung!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Parkplatzbearbeitung...")

        End Try
        ' This runs after every drop, whether or not it succeeded.
        If m_MitTip IsNot Nothing Then m_MitTip.Dispose()
    End Sub

    ''' <summary>
    ''' Shows Msg near the mouse, shifted left by width/2.2 and up by height/1.4 of the measured
    ''' text, so the tip sits roughly centred over the cursor. For example, text 220 px wide moves
    ''' the tip 100 px left.
    ''' </summary>
    Private Sub DragShowToolTip(ByVal Msg As String, ByVal dg As DataGridView, ByVal e As System.Windows.Forms.DragEventArgs)
        ' The Graphics object is only needed to measure the text and is disposed of at once.
        Dim gr As Drawing.Graphics = dg.CreateGraphics
        Dim siz As SizeF = gr.MeasureString(Msg, dg.DefaultCellStyle.Font)
        gr.Dispose()
        Dim screenPoint As Point = Me.PointToScreen(dg.Location)
        screenPoint.X = e.X - screenPoint.X
        screenPoint.Y = e.Y - screenPoint.Y
        If m_MitTip IsNot Nothing Then m_MitTip.Show(Msg, Me, CInt(screenPoint.X - siz.Width / 2.2), CInt(screenPoint.Y - siz.Height / 1.4))
        m_OldPoint = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Drag event coordinates are screen coordinates, but HitTest expects grid client coordinates.
    ''' The grid's top-left corner is converted to screen space through its parent and subtracted.
    ''' For example, a grid at screen (300,200) with the mouse at (350,260) is tested at (50,60).
    ''' </summary>
    Private Function DragGetHitTest(ByVal dg As DataGridView, ByVal e As System.Windows.Forms.DragEventArgs) As DataGridView.HitTestInfo
        Dim clientPoint As Point = dg.Parent.PointToScreen(dg.Location)
        clientPoint.X = e.X - clientPoint.X
        clientPoint.Y = e.Y - clientPoint.Y
        Return dg.HitTest(clientPoint.X, clientPoint.Y)
    End Function

#Region "Parkplatz Tab"
    ''' <summary>
    ''' A right click opens one of three menus. In attach mode it opens the space menu for the
    ''' clicked row. Otherwise, on the IDENT column it opens department management, and on other
    ''' columns it opens multi-edit.
    ''' </summary>
    Private Sub dgParkplatz_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgParkplatz.MouseClick
        If e.Button = MouseButtons.Right Then
            If tsbParkAttach.Checked = True Then
                Dim hti As DataGridView.HitTestInfo = dgParkplatz.HitTest(e.X, e.Y)
                Dim RowIndex As Integer
                RowIndex = hti.RowIndex

                ' The clicked column index is remembered so that the search box in this menu
                ' searches that column.
                cmsParkplatzSuchen.Tag = hti.ColumnIndex

                ' These defaults cover a click outside any row. For a real row they are
                ' overwritten below from the row's data.
                cmsParkMainUserDel.Enabled = RowIndex <> -1 And AllowWrite
                cmsRkvDel.Enabled = RowIndex <> -1 And AllowWrite
                cmsRkvAdd.Visible = RowIndex <> -1 And AllowWrite
                cmsParkplatzShow.Enabled = RowIndex <> -1
                mnuChangeAbt.Visible = RowIndex <> -1 And AllowWrite

                If RowIndex <> -1 Then
                    Dim dr As DataRow = CType(dgParkplatz.Rows(RowIndex).DataBoundItem, DataRowView).Row
                    Dim r As New ISH.BLL.FMParkplatzLayer.FM_ParkRow(dr)
                    cmsParkMainUserDel.Enabled = r.PFrei = False And AllowWrite
                    cmsParkMainUserDel.Text = CStr(IIf(r.PFrei, "Freier Parkplatz kann nicht gelöscht werden!", r.IDENT))
                    cmsRkvDel.Enabled = (r.RKV_ID <> String.Empty) And AllowWrite
                    cmsRkvDel.Text = "Parkplatzuweisung löschen " & IIf(r.RKV_ID <> String.Empty, " (" & r.RKV_ID & ")", "")
                    cmsParkplatzShow.Enabled = (r.RKV_ID <> String.Empty)
                    cmsParkplatzShow.Text = "Parkplatz anzeigen " & IIf(r.RKV_ID <> String.Empty, " (" & r.RKV_ID & ")", "")

                    Me.mnuSharingUser.DropDownItems.Clear()
                    ' Every column whose name starts with DSH but not DSHI and has a value becomes
                    ' a sharing-user menu item. Its tag comes from the matching DSHI column; for
                    ' example, DSH2 takes its tag from DSHI2.
                    For Index As Integer = 0 To dr.Table.Columns.Count - 1
                        If dr.Table.Columns(Index).ColumnName Like "DSH*" Then
                            If dr.Table.Columns(Index).ColumnName.Substring(0, 4) <> "DSHI" Then
                                If dr(Index).ToString <> String.Empty Then
                                    mnuSharingUser.DropDownItems.Add(dr(Index)).Tag = dr("DSHI" & Mid(dr.Table.Columns(Index).ColumnName, 4))
                                End If
                            End If
                        End If
                    Next
                    mnuSharingUser.Visible = (mnuSharingUser.DropDownItems.Count > 0) And AllowWrite
                    Me.mnuClearAll.Visible = (mnuSharingUser.DropDownItems.Count > 0) And AllowWrite

                    cmsRkvAdd.Visible = m_SelectedParkplatz IsNot Nothing And AllowWrite
                    cmsRkvAdd.Text = "Aktuell ausgew. Parkplatz zuweisen"
                    If m_SelectedParkplatz IsNot Nothing Then
                        With cmsRkvAdd
                            .Text += (" (" & m_SelectedParkplatz.RKVId & ")")
                        End With
                    End If
                    ' Deleting a whole space is offered only for a group level of 100 or lower.
                    cmsDeleteParkplatz.Visible = AllowWrite AndAlso m_SecPolicy.GroupLevel <= 100
                    cmsSepDeleteParkplatz.Visible = AllowWrite AndAlso m_SecPolicy.GroupLevel <= 100

                    ' The parsed row travels in each item's Tag so the menu handlers know which
                    ' row was clicked.
                    cmsParkMainUserDel.Tag = r
                    cmsRkvDel.Tag = r
                    cmsRkvAdd.Tag = r
                    mnuChangeAbt.Tag = r
                    cmsDeleteParkplatz.Tag = r

                    cmsParkplatz.Show(dgParkplatz, e.X, e.Y + 5)
                End If
            Else ' Bereich Parkplatz bzw., wenn die Spalten ausgeblendet sind, Bereich User
                Dim hti As DataGridView.HitTestInfo = dgParkplatz.HitTest(e.X, e.Y)
                Dim RowIndex As Integer = hti.RowIndex
                ' Outside attach mode, the menus need write permission and a real row.
                If RowIndex >= 0 AndAlso AllowWrite Then
                    If dgParkplatz.Columns(hti.ColumnIndex).Name = colPP_IDENT.Name Then
                        ' Department management is offered only for a single selected cell on an
                        ' occupied row.
                        If dgParkplatz.SelectedCells.Count = 1 Then
                            Dim mndr As DataRow = CType(dgParkplatz.Rows(RowIndex).DataBoundItem, DataRowView).Row
                            Dim r As New ISH.BLL.FMParkplatzLayer.FM_ParkRow(mndr)
                            If Not r.PFrei Then
                                cmnuAbtVerwalten.Tag = r
                                cmnuAbtVerwalten.Show(dgParkplatz, e.X, e.Y + 5)
                            End If
                        End If
                    Else
                        FillTextMenus()
                        cmnuMultiEdit.Show(dgParkplatz, e.X, e.Y + 5)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a Move drag carrying the row's DataRow, which DragParkAttachToolTip and
    ''' DragParkAttach read back. The drag needs write permission and attach mode.
    ''' </summary>
    Private Sub dgParkplatz_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgParkplatz.MouseDown
        If AllowWrite AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            Dim HTI As DataGridView.HitTestInfo = dgParkplatz.HitTest(e.X, e.Y)
            ' Column 0 is excluded while colSelected is visible, so a click there does not start a
            ' drag.
            If HTI.RowIndex >= 0 AndAlso _
                (HTI.ColumnIndex > 0 Or Not colSelected.Visible) AndAlso tsbParkAttach.Checked = True Then
                Dim c As String = dgParkplatz.Columns(HTI.ColumnIndex).Name
                ' The type, sub-department, remark and label columns are edited in place, so a
                ' press on them must not start a drag.
                If c <> colPP_Parktyp.Name And c <> colPP_UAbt.Name AndAlso c <> colPP_Bemerk.Name AndAlso c <> colPP_ParkBez.Name Then
                    dgParkplatz.Rows(HTI.RowIndex).Selected = True
                    Dim dr As System.Data.DataRow
                    dr = CType(dgParkplatz.Rows(HTI.RowIndex).DataBoundItem, DataRowView).Row
                    ' DoDragDrop does not return until the drag ends.
                    Me.DoDragDrop(dr, DragDropEffects.Move)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the search on the column stored in the Tag and then clears the box and closes the
    ''' menu. Marking the key as handled keeps the Enter from being processed further.
    ''' </summary>
    Private Sub SuchenInhaltDgParkplatz(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmsParkplatzSuchen.KeyPress
        If e.KeyChar = vbCr Then
            ' Concatenating with an empty string turns the Tag into a string, which is then
            ' converted to the Integer column index.
            SearchInColumnKey(cmsParkplatzSuchen.Tag & "", cmsParkplatzSuchen.Text)
            cmsParkplatzSuchen.Text = ""
            e.Handled = True
            cmsParkplatz.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Selects the first row whose cell matches Pattern with VB Like wildcards. Both sides are
    ''' lower-cased, so the match ignores case.
    ''' </summary>
    Private Sub SearchInColumnKey(ByVal ColIndex As Integer, ByVal Pattern As String)
        Dim Row As DataGridViewRow
        For Each Row In dgParkplatz.Rows
            If Row.Cells(ColIndex).Value.ToString.ToLower Like Pattern.ToLower Then
                ' Scrolls so the match sits mid-screen. For example, row 50 with 20 visible rows
                ' gives a first displayed row of 40. Results below zero are clamped for rows near
                ' the top.
                Dim y As Integer = Row.Index - dgParkplatz.DisplayedRowCount(True) / 2
                If y < 0 Then y = 0
                dgParkplatz.FirstDisplayedScrollingRowIndex = y
                Row.Cells(ColIndex).Selected = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' An edit enables Save and Cancel, except on the type column, which CellValidated saves at
    ''' once. Column 0 counts only while colSelected is hidden.
    ''' </summary>
    Private Sub dgParkplatz_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgParkplatz.CellValueChanged
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If e.ColumnIndex > 0 OrElse Not colSelected.Visible Then
                If dgParkplatz.Columns(e.ColumnIndex).Name <> colPP_Parktyp.Name Then
                    cmdSaveParkGridChanges.Enabled = True
                    cmdCancelParkGridChanges.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A type change is written straight to the database for the whole space number. It is then
    ''' copied into every m_dtParkplatz row with that PNUM and published through m_DataProvider.
    ''' </summary>
    Private Sub dgParkplatz_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgParkplatz.CellValidated
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If dgParkplatz.Columns(e.ColumnIndex).Name = colPP_Parktyp.Name Then
                m_EnableEvents = False
                Dim dataCell = CType(dgParkplatz.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell)
                Dim dr = CType(dgParkplatz.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
                If Not IsDBNull(dr.Item("Typ")) And Not IsDBNull(dr.Item("PNUM")) Then
                    ' The type is stored per space number, so all rows sharing that number get the
                    ' new type.
                    ISH.BLL.FMParkplatzLayer.ChangeParkTypFromParkplatz(m_datasource, CInt(dr.Item("Typ")), CInt(dr.Item("PNUM")), VersionID, m_UID)
                    For Each r As DataRow In m_dtParkplatz.Rows
                        If r.Item("PNUM") = dr.Item("PNUM") Then
                            r.Item("TYP") = dr.Item("TYP")
                            ' TYPBEZ takes the text shown in the combo box, so the local rows
                            ' match the chosen entry without a reload.
                            r.Item("TYPBEZ") = dataCell.FormattedValue
                        End If
                    Next
                    ' AcceptChanges stops these in-code updates from showing as unsaved edits.
                    m_dtParkplatz.AcceptChanges()
                    m_DataProvider.PublishData(m_dtParkplatz.Select, Me.AbtID)
                Else
                    ' Without a type or a space number, nothing is written and only a warning is
                    ' logged.
                    ISH.LogHandler.LogWarn(GetType(ParkMain), "dgParkplatz_CellValidated - Typ: " & dr.Item("Typ").ToString & " , PNUM: " & dr.Item("PNUM").ToString)
                End If
                m_EnableEvents = True
            End If
        End If
    End Sub

    Private Sub dtParkplatzRowChanging(sender As Object, e As DataRowChangeEventArgs)
    End Sub

    Private Sub dtParkplatzRowChanged(sender As Object, e As DataRowChangeEventArgs)
    End Sub


    ''' <summary>
    ''' Writes every Modified row: user fields by ROW_ID and the label by PNUM and VERSION_ID.
    ''' An error is shown. Rows written before a failure stay Modified, and the buttons stay
    ''' enabled.
    ''' </summary>
    Private Sub cmdSaveParkGridChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveParkGridChanges.Click
        Try
            ' With events off, the writes and the reload below do not retrigger the grid's change
            ' handlers.
            m_EnableEvents = False

            Dim dt As DataTable = Nothing
            ' The grid may be bound either to a DataView or straight to a DataTable, and both lead
            ' to the same table.
            If TypeOf dgParkplatz.DataSource Is DataView Then
                dt = CType(dgParkplatz.DataSource, DataView).Table
            End If
            If TypeOf dgParkplatz.DataSource Is DataTable Then
                dt = CType(dgParkplatz.DataSource, DataTable)
            End If

            If dt IsNot Nothing Then
                For Each r As DataRow In dt.Rows
                    If r.RowState = DataRowState.Modified Then
                        ' User fields are written per row through ROW_ID.
                        UpdateParkplatzNutzerFields(m_datasource, r("UABTEILUNG").ToString, r("BEMERKUNG").ToString, CInt(r("ROW_ID")), m_UID, r("kennz01").ToString, r("kennz02").ToString, r("kennz03").ToString)
                        ' The label is written per space through PNUM and VERSION_ID, so a label
                        ' change reaches every row on that space.
                        UpdateParkplatzBezeichnung(m_datasource, r("BEZ").ToString, CInt(r("PNUM")), CInt(r("VERSION_ID")), m_UID)
                    End If
                Next
                ' Only after every row has been written are the row states reset to Unchanged.
                dt.AcceptChanges()

                cmdSaveParkGridChanges.Enabled = False
                cmdCancelParkGridChanges.Enabled = False
                FillDGParkplatz(False)
                ' The sub-department filter is refilled because saved rows may hold new
                ' sub-department values.
                FillUAbtFilter()
            End If
        Catch ex As Exception
            ISH.LogHandler.ShowError(GetType(ParkMain), "Fehler beim Speichern der Änderungen!", ex)
        End Try
        ' Events are switched back on whether or not the save failed.
        m_EnableEvents = True
    End Sub

    ''' <summary>
    ''' Undoes every grid edit made since the last AcceptChanges and disables both buttons.
    ''' </summary>
    Private Sub cmdCancelParkGridChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelParkGridChanges.Click
        m_EnableEvents = False
        Dim dt As DataTable = Nothing
        If TypeOf dgParkplatz.DataSource Is DataView Then
            dt = CType(dgParkplatz.DataSource, DataView).Table
        End If
        If TypeOf dgParkplatz.DataSource Is DataTable Then
            dt = CType(dgParkplatz.DataSource, DataTable)
        End If
        If dt IsNot Nothing Then
            ' RejectChanges restores each modified row to its last accepted values.
            dt.RejectChanges()
        End If
        cmdSaveParkGridChanges.Enabled = False
        cmdCancelParkGridChanges.Enabled = False
        m_EnableEvents = True
    End Sub

#End Region

End Class
