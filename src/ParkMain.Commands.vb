' Event handlers of the parking plug-in's user control. The import handler reads every row of
' z_parkplatz and writes one survey record per row. It reads back the new record's identity and
' adds up to six numbered fee rows that hang off that ID. The other handlers open the survey form
' and the IPA update dialog, refill the department combo when its checkbox changes, and tint grid
' rows that have a value in AbwBis. Dispose closes the open report windows before the designer
' components are released.
#Region "Imports"

Option Explicit On


Imports ISH.XMLStructure
Imports ISH.PlugInLib


#End Region

Partial Public Class ParkMain
    Inherits ISH.PlugInLib.AbstractPlugInUC


#Region "Properties"

    'Wird vom Windows Form-Designer benötigt.

#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Makes a value usable inside a single-quoted SQL literal by doubling each apostrophe, so it's
    ''' becomes it''s. A DBNull value yields an empty string through ToString.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return value.ToString.Replace("'", "''")
    End Function

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Dim sqlStr As String
        sqlStr = "select * from z_parkplatz"
        ' Loads the whole source table at once. Each row is then copied by separate statements
        ' against the same data source.
        Dim tablePark As DataTable = ISH.BLL.FMParkplatzLayer.SelectStatement(m_datasource, "", "", sqlStr)
        For Each row As DataRow In tablePark.Rows
            Dim dst_id As String
            ' A null department is written as 0, because the column is put into the statement
            ' unquoted and an empty value would break the SQL.
            If IsDBNull(row("dst_id")) Then dst_id = 0 Else dst_id = CStr(row("dst_id"))
            sqlStr = "insert into t_fm_parkplatzerhebung (liegid,objekt_id,bw_id,dst_id,anmerkung,vnam,fnam,telnr,email,pnr,dvernr,cruid,crdat,chuid,chdat)"
            ' Text columns are quoted and escaped with SqlText. bw_id and dst_id are concatenated
            ' as bare numbers.
            sqlStr += " values ('" & SqlText(row("liegid")) & "','" & SqlText(row("objekt_id")) & "'," & row("bw_id") & "," & dst_id & ",'" & SqlText(row("Anmerkung")) & "','"
            sqlStr += SqlText(row("per_vname")) & "','" & SqlText(row("per_fname")) & "','" & SqlText(row("per_tel")) & "','" & SqlText(row("per_email")) & "','" & SqlText(row("per_pnr")) & "','"
            ' m_UID fills both the creator and changer columns. GetDate() stamps both dates with
            ' the server time.
            sqlStr += SqlText(row("per_dvernr")) & "'," & m_UID & ",GetDate()," & m_UID & ",GetDate())"
            ' The ID of the row just inserted is read in the same batch, so the fee rows below are
            ' tied to this survey record even while other users insert records.
            sqlStr += "; select @@identity as newid"
            Dim tableNewID As DataTable = ISH.BLL.FMParkplatzLayer.SelectStatement(m_datasource, "", "", sqlStr)
            ' The batch returns one row whose newid column holds the identity, and that value
            ' becomes erhebungsID for the fee rows.
            Dim newID As Integer = CInt(tableNewID.Rows(0)("newid"))

            ' Vergebührungen eintragen
            If Not row("anzahl") = 0 OrElse Not row("kosten") = 0 OrElse Not row("kosten_beschr").ToString = String.Empty Then
                ' A fee slot is written only if its count or cost is nonzero or its description is
                ' non-empty. A slot with 0, 0 and no text is skipped.
                sqlStr = "insert into t_fm_parkplatzerhebung_vergebuehrungen(erhebungsID,QID,anzahl,kosten,beschreibung,cruid,crdat,chuid,chdat) "
                ' QID is the slot number, 1 to 6. The cost is turned to text with CStr, so a comma
                ' decimal separator is swapped for a point. For example, 12,5 becomes 12.5 and SQL
                ' reads it as a decimal rather than as two values.
                sqlStr += " values(" & newID & ",1," & row("anzahl") & "," & Replace(CStr(row("kosten")), ",", ".") & ",'" & SqlText(row("kosten_beschr")) & "'," & m_UID & ",GetDate()," & m_UID & ",GetDate())"
                ISH.BLL.FMParkplatzLayer.ExecuteStatement(m_datasource, "", "", sqlStr)
            End If

            If Not row("anzahl2") = 0 OrElse Not row("kosten2") = 0 OrElse Not row("kosten_beschr2").ToString = String.Empty Then
                sqlStr = "insert into t_fm_parkplatzerhebung_vergebuehrungen(erhebungsID,QID,anzahl,kosten,beschreibung,cruid,crdat,chuid,chdat) "
                ' Same pattern as slot 1, using the columns with suffix 2 and QID 2.
                sqlStr += " values(" & newID & ",2," & row("anzahl2") & "," & Replace(CStr(row("kosten2")), ",", ".") & ",'" & SqlText(row("kosten_beschr2")) & "'," & m_UID & ",GetDate()," & m_UID & ",GetDate())"
                ISH.BLL.FMParkplatzLayer.ExecuteStatement(m_datasource, "", "", sqlStr)
            End If

            If Not row("anzahl3") = 0 OrElse Not row("kosten3") = 0 OrElse Not row("kosten_beschr3").ToString = String.Empty Then
                sqlStr = "insert into t_fm_parkplatzerhebung_vergebuehrungen(erhebungsID,QID,anzahl,kosten,beschreibung,cruid,crdat,chuid,chdat) "
                ' Slot 3 reads anzahl3, kosten3 and kosten_beschr3.
                sqlStr += " values(" & newID & ",3," & row("anzahl3") & "," & Replace(CStr(row("kosten3")), ",", ".") & ",'" & SqlText(row("kosten_beschr3")) & "'," & m_UID & ",GetDate()," & m_UID & ",GetDate())"
                ISH.BLL.FMParkplatzLayer.ExecuteStatement(m_datasource, "", "", sqlStr)
            End If

            If Not row("anzahl4") = 0 OrElse Not row("kosten4") = 0 OrElse Not row("kosten_beschr4").ToString = String.Empty Then
                sqlStr = "insert into t_fm_parkplatzerhebung_vergebuehrungen(erhebungsID,QID,anzahl,kosten,beschreibung,cruid,crdat,chuid,chdat) "
                ' Slot 4 follows the same rule with its own suffix.
                sqlStr += " values(" & newID & ",4," & row("anzahl4") & "," & Replace(CStr(row("kosten4")), ",", ".") & ",'" & SqlText(row("kosten_beschr4")) & "'," & m_UID & ",GetDate()," & m_UID & ",GetDate())"
                ISH.BLL.FMParkplatzLayer.ExecuteStatement(m_datasource, "", "", sqlStr)
            End If

            If Not row("anzahl5") = 0 OrElse Not row("kosten5") = 0 OrElse Not row("kosten_beschr5").ToString = String.Empty Then
                sqlStr = "insert into t_fm_parkplatzerhebung_vergebuehrungen(erhebungsID,QID,anzahl,kosten,beschreibung,cruid,crdat,chuid,chdat) "
                ' Slot 5 follows the same rule with its own suffix.
                sqlStr += " values(" & newID & ",5," & row("anzahl5") & "," & Replace(CStr(row("kosten5")), ",", ".") & ",'" & SqlText(row("kosten_beschr5")) & "'," & m_UID & ",GetDate()," & m_UID & ",GetDate())"
                ISH.BLL.FMParkplatzLayer.ExecuteStatement(m_datasource, "", "", sqlStr)
            End If

            If Not row("anzahl6") = 0 OrElse Not row("kosten6") = 0 OrElse Not row("kosten_beschr6").ToString = String.Empty Then
                sqlStr = "insert into t_fm_parkplatzerhebung_vergebuehrungen(erhebungsID,QID,anzahl,kosten,beschreibung,cruid,crdat,chuid,chdat) "
                ' Slot 6 is the last fee slot the import reads per source row.
                sqlStr += " values(" & newID & ",6," & row("anzahl6") & "," & Replace(CStr(row("kosten6")), ",", ".") & ",'" & SqlText(row("kosten_beschr6")) & "'," & m_UID & ",GetDate()," & m_UID & ",GetDate())"
                ISH.BLL.FMParkplatzLayer.ExecuteStatement(m_datasource, "", "", sqlStr)
            End If


        Next
        ' Shown once, after all rows have been copied.
        MsgBox("import durch")
    End Sub

#End Region

    ''' <summary>
    ''' Hosts a new ucParkBogen, sharing this control's data source and user ID, in a separate
    ''' non-modal window.
    ''' </summary>
    Private Sub cmdParkplatzerhebung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' neues Usercontrol mit Parkplatzerhebung erzeugen
        '***************************************************
        Dim ctlParkEH As New ucParkBogen(m_datasource, m_UID)
        Dim frmParkEH As New Form
        ' in neuem Form anzeigen
        frmParkEH.Height = ParentForm.ParentForm.Height - 30
        frmParkEH.Width = ParentForm.ParentForm.Width - 30
        frmParkEH.StartPosition = FormStartPosition.CenterParent
        frmParkEH.Text = "Parkplatzerhebung"
        ' The window icon is built from the handle of the plug-in's resource bitmap.
        frmParkEH.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
        frmParkEH.Controls.Add(ctlParkEH)
        ctlParkEH.Dock = DockStyle.Fill
        frmParkEH.Show()

    End Sub

    Private Sub cmdUpdateIPA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateIPA.Click
        ' The dialog receives the current version ID and stock, along with the table behind
        ' cmbVersion.
        Dim f As New FUpdateIPA(m_datasource, Me.VersionID, Me.VersionBestand, CType(cmbVersion.DataSource, DataTable))
        f.ShowDialog(Me)
    End Sub

    Private Sub chkAbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAbt.CheckedChanged
        ' IIf returns Object, so the chosen color is cast back to Color. A checked box shows
        ' khaki.
        chkAbt.BackColor = CType(IIf(chkAbt.Checked, Color.Khaki, Color.Transparent), Color)
        ' The department combo is refilled only once m_datasource is set, so a change before the
        ' data source exists updates just the color.
        If m_datasource IsNot Nothing Then Me.FillComboAbt()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ISH.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Parkplatzmanagement.chm::/Parkplatzmanagement.htm#ParkUeberschrift")
    End Sub

    ''' <summary>
    ''' Row tinting is driven from the colKZ2 cell, so it runs once per row as that cell is
    ''' formatted.
    ''' </summary>
    Private Sub dgParkplatz_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgParkplatz.CellFormatting
        Try
            If dgParkplatz.Columns(e.ColumnIndex).Name = "colKZ2" Then
                ' Spaces are stripped before the emptiness test, so an AbwBis value made only of
                ' blanks does not tint the row.
                If Not IsDBNull(dgParkplatz.Rows(e.RowIndex).Cells("AbwBis").Value) AndAlso Not dgParkplatz.Rows(e.RowIndex).Cells("AbwBis").Value.ToString.Replace(" ", "") = String.Empty Then
                    dgParkplatz.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightBlue
                End If
            End If
        Catch ex As Exception
            ' Formatting errors are logged and shown instead of propagating out of the grid's
            ' paint cycle.
            ISH.LogHandler.ShowError(GetType(ParkMain), "Fehler beim Formatieren der Zeilen" & ex.Message, ex)
        End Try

    End Sub

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Report windows opened from the plug-in close with it.
        If disposing Then CloseAllReportWindows()
        ' components is Nothing when the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        ' The base class is always disposed, whatever the value of disposing.
        MyBase.Dispose(disposing)

    End Sub
End Class
