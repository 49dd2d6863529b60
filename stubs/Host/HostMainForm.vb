' Stand-in for the host program: its main window. An MDI container (the plug-in's container form
' opens inside it) with a side bar: the drawing's element list (lvElements: RKV id, trade, number of
' published values), what is published for the selected elements (txtPublished), and the search
' (txtSearch + cmdSearch, or the parameter values in dgSearchParams; rows in dgSearchResult).
Namespace HostStandIn

    Public Class HostMainForm
        Inherits Form

        Public ReadOnly lvElements As New ListView() With {.Name = "lvElements", .Dock = DockStyle.Fill, .View = View.Details,
            .FullRowSelect = True, .HideSelection = False, .MultiSelect = True}
        Public ReadOnly txtPublished As New TextBox() With {.Name = "txtPublished", .Dock = DockStyle.Fill, .Multiline = True,
            .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False}
        Public ReadOnly txtSearch As New TextBox() With {.Name = "txtSearch", .Width = 220}
        Public ReadOnly cmdSearch As New Button() With {.Name = "cmdSearch", .Text = "Suchen", .AutoSize = True}
        Public ReadOnly dgSearchParams As New DataGridView() With {.Name = "dgSearchParams", .Dock = DockStyle.Fill,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
        Public ReadOnly dgSearchResult As New DataGridView() With {.Name = "dgSearchResult", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        Public ReadOnly lblStatus As New Label() With {.Name = "lblStatus", .Dock = DockStyle.Fill, .AutoSize = False}

        Public Sub New()
            Text = "Host (Stand-in)"
            IsMdiContainer = True
            Size = New Size(1260, 980)
            StartPosition = FormStartPosition.Manual
            Location = New Point(0, 0)
            lvElements.Columns.Add("RKV-Id", 170)
            lvElements.Columns.Add("Gewerk", 55)
            lvElements.Columns.Add("Veröffentlicht", 80)
            dgSearchParams.Columns.Add("colCaption", "Parameter")
            dgSearchParams.Columns.Add("colValue", "Wert")
            dgSearchParams.Columns(0).ReadOnly = True
            dgSearchParams.Columns(0).Width = 120
            dgSearchParams.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            Dim search As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .WrapContents = False}
            search.Controls.AddRange(New Control() {txtSearch, cmdSearch})
            Dim side As New TableLayoutPanel() With {.Dock = DockStyle.Left, .Width = 340, .ColumnCount = 1}
            Dim rows As Object()() = {
                New Object() {New Label() With {.Text = "Zeichnung (Auswahl = Markierung)", .AutoSize = True}, SizeType.AutoSize, 0},
                New Object() {lvElements, SizeType.Percent, 25},
                New Object() {New Label() With {.Text = "Veröffentlicht", .AutoSize = True}, SizeType.AutoSize, 0},
                New Object() {txtPublished, SizeType.Percent, 30},
                New Object() {New Label() With {.Text = "Suche (RKV-Id oder Parameterwerte)", .AutoSize = True}, SizeType.AutoSize, 0},
                New Object() {search, SizeType.Absolute, 32},
                New Object() {dgSearchParams, SizeType.Percent, 20},
                New Object() {dgSearchResult, SizeType.Percent, 25},
                New Object() {lblStatus, SizeType.Absolute, 36}}
            side.RowCount = rows.Length
            For i As Integer = 0 To rows.Length - 1
                side.RowStyles.Add(New RowStyle(CType(rows(i)(1), SizeType), CSng(rows(i)(2))))
                side.Controls.Add(CType(rows(i)(0), Control), 0, i)
            Next
            Controls.Add(side)
        End Sub

    End Class

End Namespace
