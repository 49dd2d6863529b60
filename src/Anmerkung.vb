' Shows the remark stored on one parking survey record and, when allowed, saves it: the
' constructor sets the data source, record id and save flag, loading fills the text box, and the
' save button writes the text back.
Imports ISH.XMLStructure
Imports ISH.BLL

Public Class Anmerkung
    Private m_datasource As ISHDataSource
    Private m_ErhebungsID As Integer
    Private m_save As Boolean

    Public Sub New(ByVal ds As ISHDataSource, _
                   ByVal ErhebungsID As Integer, ByVal save As Boolean)
        InitializeComponent()

        m_datasource = ds
        m_ErhebungsID = ErhebungsID
        m_save = save
    End Sub

    Private Sub Anmerkung_onload(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without save permission the button is disabled and the text box is read-only, so the
        ' remark can only be viewed.
        cmdSave.Enabled = m_save
        If Not m_save Then
            tbAnmerkung.ReadOnly = True
        End If
        Dim SQL As String = "select anmerkung from t_fm_parkplatzerhebung where id=" & m_ErhebungsID
        Dim myDt As DataTable = FMParkplatzLayer.SelectStatement(m_datasource, "", "", SQL)
        If myDt.Rows.Count > 0 Then
            Dim drow As DataRow = myDt.Rows(0)
            tbAnmerkung.Text = drow("anmerkung").ToString
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Single quotes are doubled so the text stays inside the SQL string literal, e.g. it's
        ' becomes it''s.
        Dim SQL As String = "update t_fm_parkplatzerhebung set anmerkung='" & tbAnmerkung.Text.Replace("'", "''") & "' where id=" & m_ErhebungsID
        FMParkplatzLayer.ExecuteStatement(m_datasource, "", "", SQL)
    End Sub
End Class
