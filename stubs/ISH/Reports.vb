' Stand-in for the host: the report window (namespace ISH.BLL.LROOE). The report engine is not
' rebuilt: the window shows what it was opened with.
Imports System.Data.Common

Namespace ISH.BLL.LROOE

    Public Enum ReportWindowStyle
        NewWindow
    End Enum

    Public Enum EnumReportAusgabe
        normal
    End Enum

    Public Class FReports
        Inherits Form

        Public Enum FilterScope
            None
            Krz60
        End Enum

        Public ReadOnly Property ID As Guid = Guid.NewGuid()
        Public ReadOnly Property TemplatePath As String
        Public ReadOnly Property ReportKey As String
        Public ReadOnly Property Ids As String()
        Public ReadOnly Property Connection As DbConnection
        Public ReadOnly Property RkvIdList As String
        Public ReadOnly Property UserName As String
        Public ReadOnly Property Style As ReportWindowStyle
        Public ReadOnly Property Output As EnumReportAusgabe
        Public ReadOnly Property SQLParameters As New Dictionary(Of String, String)
        Public Property Filter As FilterScope

        Public Event ArrangeReportWindows As EventHandler
        Public Event MinimizeReportWindows As EventHandler
        Public Event RestoreReportWindows As EventHandler

        ''' <summary>The text box showing what the report was opened with.</summary>
        Public ReadOnly txtInfo As New TextBox()

        Public Sub New(templatePath As String, reportKey As String, ids As String(), connection As DbConnection,
                       rkvIdList As String, userName As String,
                       Optional style As ReportWindowStyle = ReportWindowStyle.NewWindow,
                       Optional output As EnumReportAusgabe = EnumReportAusgabe.normal)
            Me.TemplatePath = templatePath
            Me.ReportKey = reportKey
            Me.Ids = If(ids, New String() {})
            Me.Connection = connection
            Me.RkvIdList = rkvIdList
            Me.UserName = userName
            Me.Style = style
            Me.Output = output
            Text = "Bericht " & reportKey
            Size = New Size(600, 400)
            txtInfo.Name = "txtInfo"
            txtInfo.Multiline = True
            txtInfo.ReadOnly = True
            txtInfo.ScrollBars = ScrollBars.Both
            txtInfo.Dock = DockStyle.Fill
            Dim bar As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 34}
            bar.Controls.Add(NewButton("cmdArrange", "Anordnen", Sub() RaiseEvent ArrangeReportWindows(Me, EventArgs.Empty)))
            bar.Controls.Add(NewButton("cmdMinimize", "Alle minimieren", Sub() RaiseEvent MinimizeReportWindows(Me, EventArgs.Empty)))
            bar.Controls.Add(NewButton("cmdRestore", "Alle wiederherstellen", Sub() RaiseEvent RestoreReportWindows(Me, EventArgs.Empty)))
            bar.Controls.Add(NewButton("cmdClose", "Schließen", Sub() Close()))
            Controls.Add(txtInfo)
            Controls.Add(bar)
            ShowInfo()
        End Sub

        Private Shared Function NewButton(name As String, text As String, action As Action) As Button
            Dim b As New Button() With {.Name = name, .Text = text, .AutoSize = True}
            AddHandler b.Click, Sub(s, e) action()
            Return b
        End Function

        ''' <summary>Writes what the report was opened with into txtInfo (again when shown: parameters are added after New).</summary>
        Public Sub ShowInfo()
            Dim params As New List(Of String)
            For Each kv As KeyValuePair(Of String, String) In SQLParameters
                params.Add(kv.Key & " = " & kv.Value)
            Next
            txtInfo.Text = String.Join(vbCrLf, New String() {
                "Vorlagenpfad: " & TemplatePath,
                "Bericht: " & ReportKey,
                "IDs: " & String.Join(", ", Ids),
                "Elemente: " & RkvIdList,
                "Benutzer: " & UserName,
                "SQL-Parameter: " & String.Join("; ", params),
                "Filter: " & Filter.ToString(),
                "Fenster: " & Style.ToString() & ", Ausgabe: " & Output.ToString()})
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            ShowInfo()
            MyBase.OnShown(e)
        End Sub

    End Class

End Namespace
