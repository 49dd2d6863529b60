' Stand-in for the host: the version management dialog (ISH.BLL). It lists the versions of a property
' for one BerId from T_FM_VERSION and lets one add, rename, delete a version and set its Bestand flag,
' each only as far as the Allow* rights set on it permit.
Imports System.Data.Common
Imports ISH.XMLStructure

Namespace ISH.BLL

    Public Interface IFMVersionView
        Property AllowNew As Boolean
        Property AllowDelete As Boolean
        Property AllowCopy As Boolean
        Property AllowBestand As Boolean
        Property AllowEdit As Boolean
        Property BerIdSelectable As Boolean
        Property RKVIdSelectable As Boolean
    End Interface

    ''' <summary>Version grid (dgVersions: ID, NAME, BESTAND, RKV_ID, VERSION, BER_ID) with cmdNew, cmdDelete.</summary>
    Public Class ucVersionAdmin
        Inherits UserControl
        Implements IFMVersionView

        Public ReadOnly dgVersions As New DataGridView() With {.Name = "dgVersions", .Dock = DockStyle.Fill,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        Public ReadOnly cmdNew As New Button() With {.Name = "cmdNew", .Text = "Neu"}
        Public ReadOnly cmdDelete As New Button() With {.Name = "cmdDelete", .Text = "Löschen"}

        Private ReadOnly m_ds As ISHDataSource
        Private ReadOnly m_BerId As Integer
        Private ReadOnly m_RkvId As String
        Private m_Versions As DataTable
        Private m_AllowNew, m_AllowDelete, m_AllowBestand, m_AllowEdit As Boolean

        Public Sub New(ds As ISHDataSource, berId As Integer, rkvId As String)
            m_ds = ds
            m_BerId = berId
            m_RkvId = rkvId
            Dim bar As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 34}
            bar.Controls.AddRange(New Control() {cmdNew, cmdDelete})
            Controls.Add(dgVersions)
            Controls.Add(bar)
            AddHandler cmdNew.Click, Sub(s, e) AddVersion()
            AddHandler cmdDelete.Click, Sub(s, e) DeleteSelected()
            AddHandler dgVersions.DataBindingComplete, Sub(s, e) ApplyRights()
            LoadVersions()
        End Sub

        Public ReadOnly Property Versions As DataTable
            Get
                Return m_Versions
            End Get
        End Property

        Public Sub LoadVersions()
            m_Versions = m_ds.RunQuery("SELECT ID, NAME, BESTAND, RKV_ID, VERSION, BER_ID FROM T_FM_VERSION WHERE BER_ID = @ber AND RKV_ID = @rkv ORDER BY VERSION",
                New DbParameter() {m_ds.GetNewParameter("@ber", m_BerId), m_ds.GetNewParameter("@rkv", m_RkvId)})
            dgVersions.DataSource = m_Versions
            ApplyRights()
        End Sub

        ''' <summary>A new version row "Neue Version" with the next version number (saved with Save).</summary>
        Public Sub AddVersion()
            If Not m_AllowNew Then Return
            Dim maxVersion As Integer = 0
            For Each r As DataRow In m_Versions.Rows
                If r.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(r("VERSION")) Then maxVersion = Math.Max(maxVersion, CInt(r("VERSION")))
            Next
            Dim row As DataRow = m_Versions.NewRow()
            row("NAME") = "Neue Version"
            row("BESTAND") = False
            row("RKV_ID") = m_RkvId
            row("VERSION") = maxVersion + 1
            row("BER_ID") = m_BerId
            m_Versions.Rows.Add(row)
        End Sub

        Public Sub DeleteSelected()
            If Not m_AllowDelete OrElse dgVersions.CurrentRow Is Nothing Then Return
            Dim view As DataRowView = TryCast(dgVersions.CurrentRow.DataBoundItem, DataRowView)
            If view IsNot Nothing Then view.Row.Delete()
        End Sub

        ''' <summary>Writes the added, changed and deleted rows to T_FM_VERSION.</summary>
        Public Sub Save()
            dgVersions.EndEdit()
            For Each r As DataRow In m_Versions.Rows
                Select Case r.RowState
                    Case DataRowState.Added
                        m_ds.RunQuery("INSERT INTO T_FM_VERSION (NAME, BESTAND, RKV_ID, VERSION, BER_ID) VALUES (@name, @bestand, @rkv, @version, @ber)",
                            New DbParameter() {P("@name", r("NAME")), P("@bestand", CBool(r("BESTAND"))), P("@rkv", m_RkvId), P("@version", CInt(r("VERSION"))), P("@ber", m_BerId)})
                    Case DataRowState.Modified
                        m_ds.RunQuery("UPDATE T_FM_VERSION SET NAME = @name, BESTAND = @bestand WHERE ID = @id",
                            New DbParameter() {P("@name", r("NAME")), P("@bestand", CBool(r("BESTAND"))), P("@id", CInt(r("ID")))})
                    Case DataRowState.Deleted
                        m_ds.RunQuery("DELETE FROM T_FM_VERSION WHERE ID = @id", New DbParameter() {P("@id", CInt(r("ID", DataRowVersion.Original)))})
                End Select
            Next
            LoadVersions()
        End Sub

        Private Function P(name As String, value As Object) As DbParameter
            Return m_ds.GetNewParameter(name, value)
        End Function

        Private Sub ApplyRights()
            cmdNew.Enabled = m_AllowNew
            cmdDelete.Enabled = m_AllowDelete
            For Each c As DataGridViewColumn In dgVersions.Columns
                Select Case c.DataPropertyName.ToUpperInvariant()
                    Case "NAME" : c.ReadOnly = Not m_AllowEdit
                    Case "BESTAND" : c.ReadOnly = Not m_AllowBestand
                    Case Else : c.ReadOnly = True
                End Select
            Next
        End Sub

        Private Sub SetRight(ByRef field As Boolean, value As Boolean)
            field = value
            ApplyRights()
        End Sub

        Public Property AllowNew As Boolean Implements IFMVersionView.AllowNew
            Get
                Return m_AllowNew
            End Get
            Set(value As Boolean)
                SetRight(m_AllowNew, value)
            End Set
        End Property

        Public Property AllowDelete As Boolean Implements IFMVersionView.AllowDelete
            Get
                Return m_AllowDelete
            End Get
            Set(value As Boolean)
                SetRight(m_AllowDelete, value)
            End Set
        End Property

        Public Property AllowCopy As Boolean Implements IFMVersionView.AllowCopy

        Public Property AllowBestand As Boolean Implements IFMVersionView.AllowBestand
            Get
                Return m_AllowBestand
            End Get
            Set(value As Boolean)
                SetRight(m_AllowBestand, value)
            End Set
        End Property

        Public Property AllowEdit As Boolean Implements IFMVersionView.AllowEdit
            Get
                Return m_AllowEdit
            End Get
            Set(value As Boolean)
                SetRight(m_AllowEdit, value)
            End Set
        End Property

        Public Property BerIdSelectable As Boolean Implements IFMVersionView.BerIdSelectable

        Public Property RKVIdSelectable As Boolean Implements IFMVersionView.RKVIdSelectable

    End Class

    ''' <summary>Version management window: the version grid, OK (saves, cmdOK) and Cancel (cmdCancel).</summary>
    Public Class FVersionAdmin
        Inherits Form

        Public ReadOnly Property VersionAdmin As ucVersionAdmin
        Public ReadOnly cmdOK As New Button() With {.Name = "cmdOK", .Text = "OK"}
        Public ReadOnly cmdCancel As New Button() With {.Name = "cmdCancel", .Text = "Abbrechen", .DialogResult = DialogResult.Cancel}

        Public Sub New(ds As ISHDataSource, berId As Integer, rkvId As String, userId As Integer, berIds As Integer())
            Text = "Versionsverwaltung " & rkvId
            Size = New Size(650, 350)
            StartPosition = FormStartPosition.CenterParent
            VersionAdmin = New ucVersionAdmin(ds, berId, rkvId) With {.Dock = DockStyle.Fill, .Name = "ucVersionAdmin"}
            Dim bar As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            bar.Controls.AddRange(New Control() {cmdCancel, cmdOK})
            Controls.Add(VersionAdmin)
            Controls.Add(bar)
            CancelButton = cmdCancel
            AddHandler cmdOK.Click, AddressOf OK_Click
        End Sub

        Private Sub OK_Click(sender As Object, e As EventArgs)
            Try
                VersionAdmin.Save()
                DialogResult = DialogResult.OK
            Catch ex As Exception
                ISH.LogHandler.ShowError(GetType(FVersionAdmin), "Die Versionen konnten nicht gespeichert werden.", ex)
            End Try
        End Sub

    End Class

End Namespace
