''' <summary>
''' Dialog "Abteilung ändern": chooses the department that the selected parking spaces move to.
''' The list holds every department of the given table except the current one.
''' </summary>
Public Class FChangeAbt
    Inherits System.Windows.Forms.Form

    Private WithEvents lstAbt As New ListBox
    Private WithEvents cmdOK As New Button
    Private cmdCancel As New Button

    Public Sub New(abteilungen As DataTable, currentAbtId As Integer)
        Text = "Abteilung ändern..."
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(360, 330)

        Dim lbl As New Label With {.Text = "Zielabteilung:", .AutoSize = True, .Location = New Point(10, 10)}
        lstAbt.SetBounds(10, 30, 340, 250)
        cmdOK.SetBounds(170, 292, 85, 26)
        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        cmdOK.Enabled = False
        cmdCancel.SetBounds(265, 292, 85, 26)
        cmdCancel.Text = "Abbrechen"
        cmdCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lbl, lstAbt, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel

        ' The placeholder row (ID -1) and the current department are left out.
        If abteilungen IsNot Nothing Then
            Dim dv As New DataView(abteilungen, "ID <> -1 AND ID <> " & currentAbtId, "", DataViewRowState.CurrentRows)
            lstAbt.DisplayMember = "NAME_LANG"
            lstAbt.ValueMember = "ID"
            lstAbt.DataSource = dv
        End If
        lstAbt.SelectedIndex = -1
    End Sub

    ' Binding selects the first row when the form is shown; nothing is preselected.
    Private Sub FChangeAbt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        lstAbt.SelectedIndex = -1
        cmdOK.Enabled = False
    End Sub

    ''' <summary>ID of the chosen department, -1 while none is chosen.</summary>
    Public ReadOnly Property SelectedAbt As Integer
        Get
            If lstAbt.SelectedIndex < 0 OrElse lstAbt.SelectedValue Is Nothing OrElse IsDBNull(lstAbt.SelectedValue) Then Return -1
            Return CInt(lstAbt.SelectedValue)
        End Get
    End Property

    Private Sub lstAbt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAbt.SelectedIndexChanged
        cmdOK.Enabled = SelectedAbt > -1
    End Sub

    Private Sub lstAbt_DoubleClick(sender As Object, e As EventArgs) Handles lstAbt.DoubleClick
        If SelectedAbt > -1 Then cmdOK.PerformClick()
    End Sub

End Class
