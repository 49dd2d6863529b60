' Stand-in for the host: the person dialogs of the host's personnel module - the person selector
' (ISH.BLL.Persons) and the "find a person" form (ISH.BLL.Forms). Both read T_FMS_PERSON (or the
' table named) through the data source; the selector also adds and renames external persons.
Imports System.Data.Common
Imports ISH.XMLStructure

Namespace ISH.BLL.Persons

    ''' <summary>Plain person list: name filter (txtName, cmdSearch), grid (dgPersons), OK / Cancel (cmdOK, cmdCancel).</summary>
    Public Class PersonSearchForm
        Inherits Form

        Public ReadOnly txtName As New TextBox() With {.Name = "txtName", .Width = 250}
        Public ReadOnly cmdSearch As New Button() With {.Name = "cmdSearch", .Text = "Suchen"}
        Public ReadOnly dgPersons As New DataGridView() With {.Name = "dgPersons", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        Public ReadOnly cmdOK As New Button() With {.Name = "cmdOK", .Text = "OK", .DialogResult = DialogResult.OK}
        Public ReadOnly cmdCancel As New Button() With {.Name = "cmdCancel", .Text = "Abbrechen", .DialogResult = DialogResult.Cancel}

        Private ReadOnly m_ds As ISHDataSource
        Private ReadOnly m_Table As String
        Private Const Columns As String = "PNR, DVERNR, FNAM, VNAM, IDENT, DSTNRK, DSTNRZK"

        ''' <summary>Name searches list only external users (T_FMS_PERSON.EXTERN).</summary>
        Public Property ExternOnly As Boolean
        ''' <summary>The listed names (FNAM, VNAM) can be changed in the grid.</summary>
        Public Property EditNames As Boolean

        Public Sub New(ds As ISHDataSource, tableName As String, maxCount As Integer, withButtons As Boolean)
            If Not System.Text.RegularExpressions.Regex.IsMatch(tableName, "^\w+$") Then Throw New ArgumentException("Ungültiger Tabellenname: " & tableName)
            m_ds = ds
            m_Table = tableName
            Me.Text = "Personen suchen"
            Size = New Size(700, 450)
            StartPosition = FormStartPosition.CenterParent
            dgPersons.MultiSelect = maxCount <> 1
            Dim top As New FlowLayoutPanel() With {.Dock = DockStyle.Top, .Height = 32}
            top.Controls.AddRange(New Control() {New Label() With {.Text = "Name:", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}, txtName, cmdSearch})
            Controls.Add(dgPersons)
            Controls.Add(top)
            If withButtons Then
                Dim bottom As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
                bottom.Controls.AddRange(New Control() {cmdCancel, cmdOK})
                Controls.Add(bottom)
                CancelButton = cmdCancel
            Else
                cmdCancel.Text = "Schließen"
                cmdCancel.Dock = DockStyle.Bottom
                AddHandler cmdCancel.Click, Sub(s, e) Close()
                Controls.Add(cmdCancel)
            End If
            AcceptButton = cmdSearch
            AddHandler cmdSearch.Click, Sub(s, e) SearchByName(txtName.Text)
        End Sub

        ''' <summary>Lists the persons whose surname or first name contains the text (any case).</summary>
        Public Sub SearchByName(name As String)
            Dim params As New List(Of DbParameter) From {m_ds.GetNewParameter("@name", "%" & If(name, "").Trim().ToUpper() & "%")}
            If ExternOnly Then params.Add(m_ds.GetNewParameter("@ext", True))
            ShowRows(m_ds.RunQuery("SELECT " & Columns & " FROM " & m_Table & " WHERE (UPPER(FNAM) LIKE @name OR UPPER(VNAM) LIKE @name)" &
                                   If(ExternOnly, " AND EXTERN = @ext", "") & " ORDER BY FNAM, VNAM", params.ToArray()))
        End Sub

        ''' <summary>Lists the persons with these personnel numbers.</summary>
        Public Sub ShowPnrs(pnrs As IEnumerable(Of String))
            Dim names As New List(Of String)
            Dim params As New List(Of DbParameter)
            For Each p As String In pnrs
                names.Add("@p" & params.Count)
                params.Add(m_ds.GetNewParameter("@p" & params.Count, p.Trim()))
            Next
            If params.Count = 0 Then Return
            ShowRows(m_ds.RunQuery("SELECT " & Columns & " FROM " & m_Table & " WHERE PNR IN (" & String.Join(", ", names) & ") ORDER BY FNAM, VNAM", params.ToArray()))
        End Sub

        Private Sub ShowRows(dt As DataTable)
            dgPersons.DataSource = dt
            If EditNames Then
                dgPersons.ReadOnly = False
                For Each c As DataGridViewColumn In dgPersons.Columns
                    c.ReadOnly = c.Name.ToUpper() <> "FNAM" AndAlso c.Name.ToUpper() <> "VNAM"
                Next
            End If
            dgPersons.ClearSelection()
            If dt.Rows.Count > 0 Then dgPersons.Rows(0).Selected = True
        End Sub

        ''' <summary>The selected rows of the list.</summary>
        Public Function SelectedPersons() As List(Of DataRow)
            Dim rows As New List(Of DataRow)
            For Each r As DataGridViewRow In dgPersons.SelectedRows
                rows.Add(DirectCast(r.DataBoundItem, DataRowView).Row)
            Next
            rows.Reverse()
            Return rows
        End Function

    End Class

    Public Class PersonSelector

        Public Enum FormContent
            All
            RestrictToExternal
        End Enum

        Public Enum FormInitialState
            Edit_User
            Add_User
        End Enum

        Public Enum ExternalActions
            None
            Edit
        End Enum

        Private ReadOnly m_ds As ISHDataSource
        Private ReadOnly m_Table As String
        Private ReadOnly m_MaxCount As Integer
        Private ReadOnly m_InitialPnrs As String()
        Private ReadOnly m_ExternOnly As Boolean
        Private ReadOnly m_EditExternals As Boolean

        ''' <summary>The picked persons' numbers, ";"-joined.</summary>
        Public ReadOnly Property PNRs As String = ""
        ''' <summary>The picked persons' names "Vorname Nachname", ";"-joined.</summary>
        Public ReadOnly Property Names As String = ""
        Public ReadOnly Property InitialState As FormInitialState = FormInitialState.Add_User

        Public Sub New(pnrs As String, maxCount As Integer, ds As ISHDataSource, tableName As String)
            m_ds = ds
            m_Table = tableName
            m_MaxCount = maxCount
            m_InitialPnrs = If(pnrs, "").Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
        End Sub

        Public Sub New(pnrs As String, maxCount As Integer, ds As ISHDataSource, content As FormContent,
                       initialState As FormInitialState, actions As ExternalActions, unused As Object)
            Me.New(pnrs, maxCount, ds, "T_FMS_PERSON")
            Me.InitialState = initialState
            m_ExternOnly = content = FormContent.RestrictToExternal
            m_EditExternals = actions = ExternalActions.Edit
        End Sub

        ''' <summary>Shows the list (the persons handed in when editing users or when numbers were given,
        ''' else empty until a name is searched); OK takes the selected persons. With ExternalActions.Edit
        ''' adding asks for the name of a new external person and creates it, editing saves the changed names.</summary>
        Public Function ShowSelector(owner As IWin32Window) As DialogResult
            If m_EditExternals AndAlso InitialState = FormInitialState.Add_User Then
                Using f As New ExternalPersonForm()
                    If f.ShowDialog(owner) <> DialogResult.OK OrElse f.txtFNAM.Text.Trim() = "" Then Return DialogResult.Cancel
                    Dim fnam As String = f.txtFNAM.Text.Trim(), vnam As String = f.txtVNAM.Text.Trim()
                    _PNRs = CStr(m_ds.RunQuery("INSERT INTO " & m_Table & " (PNR, DVERNR, FNAM, VNAM, IDENT, EXTERN) SELECT CAST(COALESCE(MAX(CAST(PNR AS integer)), 0) + 1 AS varchar), " &
                        "'00', @f, @v, @i, true FROM " & m_Table & " RETURNING PNR", New DbParameter() {m_ds.GetNewParameter("@f", fnam),
                        m_ds.GetNewParameter("@v", vnam), m_ds.GetNewParameter("@i", fnam & ", " & vnam)}).Rows(0)(0))
                    _Names = vnam & " " & fnam
                    Return DialogResult.OK
                End Using
            End If
            Using f As New PersonSearchForm(m_ds, m_Table, m_MaxCount, True) With {.ExternOnly = m_ExternOnly, .EditNames = m_EditExternals}
                f.Text = If(InitialState = FormInitialState.Edit_User AndAlso m_InitialPnrs.Length > 0, "Externe Nutzer", "Person auswählen")
                If m_InitialPnrs.Length > 0 Then f.ShowPnrs(m_InitialPnrs)
                Dim result As DialogResult = f.ShowDialog(owner)
                If result = DialogResult.OK Then
                    Dim rows As List(Of DataRow) = f.SelectedPersons()
                    If rows.Count = 0 Then Return DialogResult.Cancel
                    Dim dt As DataTable = CType(f.dgPersons.DataSource, DataTable)
                    f.BindingContext(dt).EndCurrentEdit()
                    For Each r As DataRow In dt.Rows
                        If r.RowState = DataRowState.Modified Then m_ds.RunQuery("UPDATE " & m_Table & " SET FNAM = @f, VNAM = @v, IDENT = @i WHERE PNR = @p AND DVERNR = @d",
                            New DbParameter() {m_ds.GetNewParameter("@f", r("FNAM")), m_ds.GetNewParameter("@v", r("VNAM")), m_ds.GetNewParameter("@i", r("FNAM") & ", " & r("VNAM")),
                            m_ds.GetNewParameter("@p", r("PNR")), m_ds.GetNewParameter("@d", r("DVERNR"))})
                    Next
                    If m_MaxCount > 0 AndAlso rows.Count > m_MaxCount Then rows = rows.GetRange(0, m_MaxCount)
                    Dim p As New List(Of String), n As New List(Of String)
                    For Each r As DataRow In rows
                        p.Add(Convert.ToString(r("PNR")).Trim())
                        n.Add(Convert.ToString(r("VNAM")).Trim() & " " & Convert.ToString(r("FNAM")).Trim())
                    Next
                    _PNRs = String.Join(";", p)
                    _Names = String.Join(";", n)
                End If
                Return result
            End Using
        End Function

    End Class

    ''' <summary>The name of a new external person: last name (txtFNAM), first name (txtVNAM), OK / Cancel (cmdOK, cmdCancel).</summary>
    Public Class ExternalPersonForm
        Inherits Form

        Public ReadOnly txtFNAM As New TextBox() With {.Name = "txtFNAM", .Width = 250}
        Public ReadOnly txtVNAM As New TextBox() With {.Name = "txtVNAM", .Width = 250}
        Public ReadOnly cmdOK As New Button() With {.Name = "cmdOK", .Text = "OK", .DialogResult = DialogResult.OK}
        Public ReadOnly cmdCancel As New Button() With {.Name = "cmdCancel", .Text = "Abbrechen", .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Externen Nutzer anlegen"
            Size = New Size(380, 150)
            StartPosition = FormStartPosition.CenterParent
            Dim p As New FlowLayoutPanel() With {.Dock = DockStyle.Fill}
            p.Controls.AddRange(New Control() {New Label() With {.Text = "Nachname:", .Width = 80}, txtFNAM, New Label() With {.Text = "Vorname:", .Width = 80}, txtVNAM, cmdOK, cmdCancel})
            Controls.Add(p)
            AcceptButton = cmdOK
            CancelButton = cmdCancel
        End Sub

    End Class

End Namespace

Namespace ISH.BLL.Forms

    ''' <summary>Finds persons by name (shown modeless; txtName, cmdSearch, dgPersons, cmdCancel closes).</summary>
    Public Class FIPAFindPers
        Inherits ISH.BLL.Persons.PersonSearchForm

        Public Sub New(ds As ISHDataSource)
            MyBase.New(ds, "T_FMS_PERSON", 0, False)
            Text = "Person finden"
            StartPosition = FormStartPosition.CenterScreen
        End Sub

    End Class

End Namespace
