' Handles the context-menu actions of the parking-space view and manages the report windows it
' opens. Most menu handlers read an FM_ParkRow from the Tag of a menu item, call FMParkplatzLayer
' to change the data source, and then reload both grids with FillDGParkUser and
' FillDGParkplatz(True). The two text menus are built by FillTextMenus from distinct column
' values. Picking an entry writes its text into the bound rows of dgParkplatz and enables the save
' and cancel buttons, so the edit stays pending in the grid. Open report windows live in
' m_ReportWindows, keyed by their ID, and the closing, arrange, minimize and restore handlers all
' work on that shared dictionary.
Imports ISH
Imports ISH.XMLStructure
Imports ISH.ISH2DEngine
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.BLL
Imports ISH.BLL.Common
Imports ISH.BLL.LROOE
Imports ISH.PlugInLib


Partial Public Class ParkMain
    Inherits ISH.PlugInLib.AbstractPlugInUC

#Region "Member"

#End Region

#Region "Event"
    '--------------------------------------------------------------------------------------------
    '   Abteilung ändern
    '
    '--------------------------------------------------------------------------------------------
    Private Sub mnuChangeAbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeAbt.Click
        'Get all Selectet Parkplatz in VersionID
        Dim liSelected As New Dictionary(Of Int32, Int32)
        ' EndEdit commits a checkbox the user has just clicked, so that the loop below sees it as
        ' ticked.
        dgParkplatz.EndEdit()
        For Each orow As DataGridViewRow In dgParkplatz.Rows
            ' Checked rows are gathered by PNum, and the key check drops duplicates, so each
            ' parking space is updated once even when several of its rows are ticked.
            If CBool(orow.Cells(colSelected.Name).Value) Then
                Dim piNum As Int32 = CInt(orow.Cells(colPP_Pnum.Name).Value)
                If liSelected.ContainsKey(piNum) = False Then
                    liSelected.Add(piNum, piNum)
                End If
            End If
        Next

        ' The dialog offers the department table already bound to cmbAbteilung and starts from the
        ' current AbtID.
        Dim fAbt As New FChangeAbt(CType(Me.cmbAbteilung.DataSource, DataTable), Me.AbtID)
        Dim iRes As MsgBoxResult = fAbt.ShowDialog(Me)
        ' A SelectedAbt below zero means no department was picked, so OK alone is not enough to
        ' update.
        If iRes = MsgBoxResult.Ok AndAlso fAbt.SelectedAbt > -1 Then
            ' With no ticked rows, the change applies only to the single row held in the menu
            ' item's Tag.
            If liSelected.Count = 0 Then
                Dim drPark As FMParkplatzLayer.FM_ParkRow = mnuChangeAbt.Tag
                FMParkplatzLayer.UpdateParkplatzAbteilung(m_datasource, drPark.PNum, fAbt.SelectedAbt, VersionID)
            Else
                For Each ipNum As Int32 In liSelected.Keys
                    FMParkplatzLayer.UpdateParkplatzAbteilung(m_datasource, ipNum, fAbt.SelectedAbt, VersionID)
                Next
            End If
            'And refresh Parkplatzlist
            FillDGParkUser()
            ' Both grids are reloaded because changing the department affects the user list and
            ' the parking list.
            FillDGParkplatz(True)
        Else
            ' Only OK without a valid department shows the warning; Cancel closes silently.
            If iRes = MsgBoxResult.Ok AndAlso fAbt.SelectedAbt < 0 Then
                MsgBox("Keine gültige Zielabteilung gewählt!", MsgBoxStyle.Exclamation, "Abteilung ändern...")
            End If

        End If


    End Sub

    Private Sub cmsParkMainUserDel_Click(sender As System.Object, e As System.EventArgs) Handles cmsParkMainUserDel.Click
        If MsgBox("Wollen Sie die Parkplatzuweisung wirklich l" & ChrW(246) & "schen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Nutzerzuweisung l" & ChrW(246) & "schen...") = MsgBoxResult.Yes Then
            Dim drPark As FMParkplatzLayer.FM_ParkRow = cmsParkMainUserDel.Tag
            ' A shared space has its user row passed to Move2Park with 0 as target. Otherwise the
            ' row is first copied with Copy2Park to 0 and only then freed with ParkMakeFree, so
            ' the copy is taken before the row changes.
            If FMParkplatzLayer.IsParkplatzSharing(m_datasource, drPark.PNum, drPark.VersionId) Then
                FMParkplatzLayer.Move2Park(m_datasource, drPark.RowId, 0, m_UID)
            Else
                FMParkplatzLayer.Copy2Park(m_datasource, drPark.RowId, 0, m_UID)
                FMParkplatzLayer.ParkMakeFree(m_datasource, drPark.RowId, m_UID)
            End If
            FillDGParkUser()
            FillDGParkplatz(True)
        End If
    End Sub

    Private Sub cmsRkvAdd_Click(sender As Object, e As EventArgs) Handles cmsRkvAdd.Click
        Try
            Dim drPark As FMParkplatzLayer.FM_ParkRow = cmsRkvAdd.Tag
            Dim bIsOK As Boolean = True
            Dim sOldPark As String = String.Empty
            ' bIsOK starts True, so if neither check below applies, the attachment goes ahead
            ' without any question. Declining here also skips the second check, because it is
            ' guarded by bIsOK.
            If FMParkplatzLayer.IsParkPlatzAttached(m_datasource, drPark.PNum, drPark.VersionId) Then
                If MsgBox("Parkplatz ist bereits einem echten Parkplatz zugewiesen." & vbCrLf &
                          "Wollen Sie dennoch zuweisen - die vorhergehende Zuweisung wird gelöscht!", MsgBoxStyle.YesNo Or MsgBoxStyle.Question,
                          "Zuweisen...") = MsgBoxResult.Yes Then
                    bIsOK = True
                Else
                    bIsOK = False
                End If
            End If

            If bIsOK AndAlso FMParkplatzLayer.IsRkvIdAttached(m_datasource, m_SelectedParkplatz.RKVId, drPark.VersionId) Then
                If MsgBox("Der aktuell ausgw. Parkplatz ist bereits zugewiesen, wollen Sie den Parkplatz neu Zuweisen?" & vbCrLf &
                          "Die vorhergehende Zuweisung wird gelöscht!", MsgBoxStyle.YesNo Or MsgBoxStyle.Question,
                          "Zuweisen...") = MsgBoxResult.Yes Then
                    bIsOK = True
                    ' A non-empty sOldPark marks that the existing assignment of the selected
                    ' RKVId must be deleted before the new one is attached.
                    sOldPark = m_SelectedParkplatz.RKVId
                Else
                    bIsOK = False
                End If
            End If

            If bIsOK Then
                If sOldPark <> String.Empty Then
                    ' DeleteParkByRKVId removes the earlier link of this RKVId before
                    ' AttachPark2RKVId adds the new one.
                    FMParkplatzLayer.DeleteParkByRKVId(m_datasource, m_SelectedParkplatz.RKVId, m_UID, drPark.VersionId)
                End If
                FMParkplatzLayer.AttachPark2RKVId(m_datasource, drPark.PNum, m_SelectedParkplatz.RKVId, CStr(m_SelectedParkplatz.GewerkID), m_UID, drPark.VersionId)
            End If
            ' The grid is reloaded even when the user declined and nothing was changed.
            FillDGParkplatz(True)
        Catch ex As Exception
            ' Any exception from the checks or the layer calls ends in this generic message.
            MsgBox("Fehler beim Parkplatzuweisen!", MsgBoxStyle.Exclamation, "")
        End Try
    End Sub

    Private Sub cmsRkvDel_Click(sender As Object, e As EventArgs) Handles cmsRkvDel.Click
        Try
            ' The row is read from the Tag of cmsRkvAdd, so that Tag must hold the current row
            ' when this item is clicked.
            Dim drPark As FMParkplatzLayer.FM_ParkRow = Me.cmsRkvAdd.Tag
            FMParkplatzLayer.DeletePark2RKVId(m_datasource, drPark.PNum, m_UID, drPark.VersionId)
            FillDGParkplatz(True)
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Parkplatzuweisung!", MsgBoxStyle.Exclamation, "")
        End Try
    End Sub

    Private Sub cmsParkplatzShow_Click(sender As Object, e As EventArgs) Handles cmsParkplatzShow.Click
        Try
            Dim drPark As FMParkplatzLayer.FM_ParkRow = Me.cmsRkvAdd.Tag
            ' Zooms the graphic view to the element whose id is the row's RKV_ID, looked up under
            ' the "Parkplatz" category.
            FMCommon.ZoomToElement(drPark.RKV_ID, m_PluginManager, "Parkplatz")
        Catch ex As Exception
            LogHandler.ShowError(GetType(ParkMain), "Fehler beim Anzeigen des Parkplatzes", ex)
        End Try
    End Sub

    Private Sub mnuClearAll_Click(sender As Object, e As EventArgs) Handles mnuClearAll.Click
        If MsgBox("Wollen Sie alle Parkplatzuweisungen wirklich l" & ChrW(246) & "schen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Nutzerzuweisung l" & ChrW(246) & "schen...") = MsgBoxResult.Yes Then
            ' The row in the Tag is copied and freed, as in the single delete. Then every entry of
            ' the sharing-user drop-down, whose Tag holds a row id, is copied and deleted
            ' outright.
            Dim drPark As FMParkplatzLayer.FM_ParkRow = cmsParkMainUserDel.Tag
            FMParkplatzLayer.Copy2Park(m_datasource, drPark.RowId, 0, m_UID)
            FMParkplatzLayer.ParkMakeFree(m_datasource, drPark.RowId, m_UID)
            For Each item As ToolStripItem In mnuSharingUser.DropDownItems
                Dim PlpId As Integer = item.Tag
                FMParkplatzLayer.Copy2Park(m_datasource, PlpId, 0, m_UID)
                FMParkplatzLayer.DeletePark(m_datasource, PlpId)
            Next
            FillDGParkUser()
            FillDGParkplatz(True)
        End If
    End Sub

    Private Sub mnuSharingUser_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mnuSharingUser.DropDownItemClicked
        ' The context menu is hidden first so it does not stay open behind the confirmation box.
        cmsParkplatz.Hide()
        If MsgBox("Wollen Sie die Parkplatzuweisung wirklich l" & ChrW(246) & "schen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Nutzerzuweisung l" & ChrW(246) & "schen...") = MsgBoxResult.Yes Then
            ' The Tag of each sharing-user entry holds the row id that is copied and then deleted.
            Dim plpid As Int32 = e.ClickedItem.Tag
            FMParkplatzLayer.Copy2Park(m_datasource, plpid, 0, m_UID)
            FMParkplatzLayer.DeletePark(m_datasource, plpid)
            FillDGParkUser()
            FillDGParkplatz(True)
        End If
    End Sub

    Private Sub cmsDeleteParkplatz_Click(sender As Object, e As EventArgs) Handles cmsDeleteParkplatz.Click
        Try
            If MsgBox("Wollen Sie diesen Parkplatz wirklichen l" & ChrW(246) & "schen?" & vbCrLf &
                      "Alle verbundenen Benutzer und Zuweisen werden ebenfalls gelöscht!", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question,
                      "Parkplatz löschen...") = MsgBoxResult.Yes Then
                Dim drPark As FMParkplatzLayer.FM_ParkRow = cmsDeleteParkplatz.Tag
                ' The whole parking space is deleted by version and PNum rather than by row id.
                FMParkplatzLayer.DeleteParkplatz(m_datasource, drPark.VersionId, drPark.PNum)
                FillDGParkplatz(True)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ParkMain), "Fehler beim Löschen des Parkplatzes.", "Löschen...", ex)
        End Try
    End Sub

    Private Sub mnuRemoveUser_Click(sender As Object, e As EventArgs) Handles mnuRemoveUser.Click
        Dim IsOK As Boolean = False
        Dim drUser As FMParkplatzLayer.FM_ParkRow = (cmnuAbtVerwalten.Tag)
        ' PNum above 0 means the user already holds a space, and a different question is asked in
        ' that case. A negative PNum matches neither branch, so IsOK stays False and nothing is
        ' removed.
        If drUser.PNum > 0 AndAlso MsgBox("Nutzer ist bereits einem Parkplatz zugewiesen, wollen Sie den Nutzer dennoch entfernen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Abteilung verwalten...") = MsgBoxResult.Yes Then
            IsOK = True
        ElseIf drUser.PNum = 0 AndAlso MsgBox("Wollen Sie den Nutzer wirklich entfernen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Abteilung verwalten...") = MsgBoxResult.Yes Then
            IsOK = True
        End If

        If IsOK Then

            ' For a user with a shared space, only that user's row is deleted. For a sole user,
            ' the row is kept and freed with ParkMakeFree. A user without a space has the row
            ' deleted.
            If drUser.PNum > 0 Then
                If FMParkplatzLayer.IsParkplatzSharing(m_datasource, drUser.PNum, drUser.VersionId) Then
                    FMParkplatzLayer.DeletePark(m_datasource, drUser.RowId)
                Else
                    FMParkplatzLayer.ParkMakeFree(m_datasource, drUser.RowId, m_UID)
                End If
            Else
                FMParkplatzLayer.DeletePark(m_datasource, drUser.RowId)
            End If

            FillDGParkUser()
            FillDGParkplatz(True)
        End If
    End Sub

#End Region

#Region "private Function"

    Private Sub FillTextMenus()
        Dim ssql As String
        Try
            m_datasource.OpenConnection()
            ssql = "SELECT DISTINCT @field FROM T_FM_PARKPLATZ WHERE @field is not null and len(@field)>0 and ABT_ID='" & AbtID & "' AND VERSION_ID=" & VersionID
            Dim dtUAbt As DataTable = m_datasource.RunQuery(ssql.Replace("@field", "UABTEILUNG"))
            Dim dtBemerkung As DataTable = m_datasource.RunQuery(ssql.Replace("@field", "BEMERKUNG"))
            mnuTextUAbt.DropDownItems.Clear()
            mnuTextBemerkung.DropDownItems.Clear()
            mnuTextUAbt.DropDownItems.Add("(leer)").Name = "empty"
            mnuTextUAbt.DropDownItems.Add(New ToolStripSeparator)
            mnuTextBemerkung.DropDownItems.Add("(leer)").Name = "empty"
            mnuTextBemerkung.DropDownItems.Add(New ToolStripSeparator)
            For Each row As DataRow In dtUAbt.Rows
                mnuTextUAbt.DropDownItems.Add(row(0))
            Next
            For Each row As DataRow In dtBemerkung.Rows
                mnuTextBemerkung.DropDownItems.Add(row(0).ToString)
            Next
        Catch ex As Exception
        End Try
        ' The connection is closed after the Try block, so it is closed on the error path as well.
        m_datasource.CloseConnection()
    End Sub

    Private Sub mnuTextUAbt_DropDownItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuTextUAbt.DropDownItemClicked
        ' The loop runs over selected cells, not rows, so a row with several selected cells gets
        ' the same value several times. Values go into the bound DataRow only and are stored later
        ' through cmdSaveParkGridChanges.
        For i As Integer = 0 To dgParkplatz.SelectedCells.Count - 1
            Dim iRow As Integer = dgParkplatz.SelectedCells(i).RowIndex
            Dim dRow As DataRow = CType(dgParkplatz.Rows(iRow).DataBoundItem, DataRowView).Row
            ' The "empty" entry writes an empty string, not the visible "(leer)" text.
            If e.ClickedItem.Name = "empty" Then
                dRow("UABTEILUNG") = ""
            Else
                dRow("UABTEILUNG") = e.ClickedItem.Text
            End If

        Next
        ' Save and cancel are enabled only if at least one cell was selected.
        Me.cmdSaveParkGridChanges.Enabled = dgParkplatz.SelectedCells.Count > 0
        Me.cmdCancelParkGridChanges.Enabled = dgParkplatz.SelectedCells.Count > 0
    End Sub

    Private Sub mnuTextBemerkung_DropDownItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuTextBemerkung.DropDownItemClicked
        ' Same scheme as the UABTEILUNG menu, but for the BEMERKUNG column.
        For i As Integer = 0 To dgParkplatz.SelectedCells.Count - 1
            Dim iRow As Integer = dgParkplatz.SelectedCells(i).RowIndex
            Dim dRow As DataRow = CType(dgParkplatz.Rows(iRow).DataBoundItem, DataRowView).Row
            If e.ClickedItem.Name = "empty" Then
                dRow("BEMERKUNG") = ""
            Else
                dRow("BEMERKUNG") = e.ClickedItem.Text
            End If

        Next
        Me.cmdSaveParkGridChanges.Enabled = dgParkplatz.SelectedCells.Count > 0
        Me.cmdCancelParkGridChanges.Enabled = dgParkplatz.SelectedCells.Count > 0
    End Sub

    Private Sub cmdReports_Click(sender As Object, e As EventArgs)
        Try
            ' The selected graphic objects of two Gewerk ids are collected; each id is given as a
            ' string and converted to the GewerkIds enum.
            Dim aliste1 As ArrayList = ObjectKeyProvider.GetFromSelectionByGewerkId(CType("120", ObjectKeyProvider.GewerkIds))
            Dim aliste2 As ArrayList = ObjectKeyProvider.GetFromSelectionByGewerkId(CType("188", ObjectKeyProvider.GewerkIds))

            Dim alRkvIds As New ArrayList

            If aliste1 IsNot Nothing Then alRkvIds.AddRange(aliste1)
            If aliste2 IsNot Nothing Then alRkvIds.AddRange(aliste2)
            Dim strRkvIdListe As String = ""
            If alRkvIds.Count > 0 Then
                For Each item As ISHGBase In alRkvIds
                    ' Builds a quoted, comma-separated list, for example ids R1 and R2 give
                    ' "'R1','R2'," and then "'R1','R2'" after the trim.
                    strRkvIdListe &= "'" & item.RKVId & "',"
                Next
                strRkvIdListe = strRkvIdListe.TrimEnd(","c) 'Remove last comma
            End If

            ' The report window opens only when m_GeschossId is set; the RKV list may still be
            ' empty.
            If m_GeschossId <> String.Empty Then
                Dim strTemplatepath As String = ISH.PlugInLib.PlugInManager.ReportsPath
                Dim oRepWin As New FReports(strTemplatepath, "PM", New String() {m_GeschossId}, m_datasource.Connection, strRkvIdListe, LROOESecurityProvider.CurrentUser.Name)
                ' These handlers tie the window to the shared m_ReportWindows dictionary for
                ' closing, tiling, minimizing and restoring.
                AddHandler oRepWin.FormClosing, AddressOf ReportFormClosing
                AddHandler oRepWin.ArrangeReportWindows, AddressOf ArrangeReportWindows
                AddHandler oRepWin.MinimizeReportWindows, AddressOf MinimizeWindows
                AddHandler oRepWin.RestoreReportWindows, AddressOf RestoreWindows
                'Set VersionId
                oRepWin.SQLParameters.Add("@pversid", VersionID.ToString)

                ' The window is registered under its ID so that ReportFormClosing can remove it
                ' again.
                m_ReportWindows.Add(oRepWin.ID, oRepWin)
                oRepWin.StartPosition = FormStartPosition.CenterScreen
                oRepWin.Show()
            Else
                MsgBox("Es wurden keine RKV Informationen im aktuellen Plan gefunden! Das Berichtsfenster kann nicht angezeigt werden.", MsgBoxStyle.Exclamation, "Berichte...")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Berichtsfensters!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Berichte...")
        End Try
    End Sub

    Private Sub ReportFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim orep As FReports = CType(sender, FReports)
            Dim gid As Guid = orep.ID
            ' Windows closed by CloseAllReportWindows carry the Tag "IGNORE" and are skipped here,
            ' so the dictionary is not changed while that method loops over it.
            If m_ReportWindows.ContainsKey(gid) AndAlso orep.Tag <> "IGNORE" Then
                m_ReportWindows.Remove(gid)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Get the related versions or actual
    ''' </summary>
    Private Function GetRelatedVersionsOrActual(ByVal ds As ISHDataSource, ByVal SrcVersions As String, ByVal BerId As Integer, ByVal RKVId As String) As String
        ' Returns a comma list of destination version ids from the version relations, for example
        ' relations to 4 and 7 give "4,7". If there are no relations, it falls back to the
        ' versions for BerId and the first six characters of RKVId whose BESTAND flag is True. If
        ' neither source yields a row, it returns "". RKVId must have at least six characters.
        Dim DestVersIDs As String = ""
        Dim dtR As DataTable = FMVersionLayer.GetVersionRealtionsDestinations(ds, SrcVersions, BerId)
        If Not dtR Is Nothing AndAlso dtR.Rows.Count > 0 Then
            For Each drRel As DataRow In dtR.Rows
                DestVersIDs &= drRel("DEST_VERS_ID") & ","
            Next
            DestVersIDs = DestVersIDs.TrimEnd(",")
        Else
            Dim dtVersions As DataTable = FMVersionLayer.GetVersionsByBerIdAndRKVId(ds, BerId, RKVId.Substring(0, 6), False)
            If Not dtVersions Is Nothing AndAlso dtVersions.Rows.Count > 0 Then
                For Each drVers As DataRow In dtVersions.Rows
                    If drVers("BESTAND") = True Then
                        DestVersIDs &= drVers("ID") & ","
                    End If
                Next
                DestVersIDs = DestVersIDs.TrimEnd(",")
            End If
        End If

        Return DestVersIDs
    End Function

    Private Sub CloseAllReportWindows()
        Try
            For Each Report As FReports In m_ReportWindows.Values
                ' The Tag is set before Close so ReportFormClosing leaves the dictionary alone; it
                ' is cleared once after the loop.
                Report.Tag = "IGNORE"
                Report.Close()
                Report.Dispose()
            Next
            m_ReportWindows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ArrangeReportWindows(ByVal sender As Object, ByVal e As EventArgs)
        ' Uses the screen of the report window that raised the event.
        Dim ThisScreen As Screen = Screen.FromHandle(CType(sender, FReports).Handle)

        ' The working width is split evenly, for example 1920 pixels and 3 windows give 640 each,
        ' placed at x 0, 640 and 1280, each at full working height.
        Dim width As Integer = CInt(ThisScreen.WorkingArea.Width / m_ReportWindows.Count)
        Dim iCount As Integer = 0

        For Each Report As Form In m_ReportWindows.Values
            Report.WindowState = FormWindowState.Normal
            Report.Location = New Point(width * iCount, 0)
            Report.Size = New Size(width, ThisScreen.WorkingArea.Height)
            iCount += 1
        Next
    End Sub

    Private Sub MinimizeWindows(ByVal sender As Object, ByVal e As EventArgs)
        ' Minimizes every registered report window, not just the sender.
        For Each Report As Form In m_ReportWindows.Values
            Report.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RestoreWindows(ByVal sender As Object, ByVal e As EventArgs)
        ' Restores every registered report window to normal state, without changing its position
        ' or size.
        For Each Report As Form In m_ReportWindows.Values
            Report.WindowState = FormWindowState.Normal
        Next
    End Sub

#End Region

End Class
