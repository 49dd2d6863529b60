' Stand-in for the host's business layer: versions (T_FM_VERSION) of an area (BER_ID) and property (RKV_ID).
Imports System.Data.Common
Imports ISH.XMLStructure

Namespace ISH.BLL

    Public Class FMVersionLayer

        Private Const Columns As String = "SELECT ID, NAME, BESTAND, RKV_ID, VERSION AS ""Version"", BER_ID FROM T_FM_VERSION "

        Private Shared Function Run(ds As ISHDataSource, sql As String, berId As Integer, rkvId As String) As DataTable
            Return ds.RunQuery(sql, New DbParameter() {ds.GetNewParameter("b", berId), ds.GetNewParameter("r", If(rkvId, ""))})
        End Function

        ''' <summary>The versions of the property (first 6 characters of rkvId); only Bestand versions when onlyBestand.</summary>
        Public Shared Function GetVersionsByBerIdAndRKVId(ds As ISHDataSource, berId As Integer, rkvId As String, onlyBestand As Boolean) As DataTable
            Return Run(ds, Columns & "WHERE BER_ID = @b AND RKV_ID = left(@r, 6)" & If(onlyBestand, " AND BESTAND", "") & " ORDER BY VERSION, ID", berId, rkvId)
        End Function

        Public Shared Function ExitsBestandversionByRKVID(ds As ISHDataSource, berId As Integer, rkvId As String) As DataTable
            Return GetVersionsByBerIdAndRKVId(ds, berId, rkvId, True)
        End Function

        Public Shared Function GetVersionBestandByBerIdAndRKVId(ds As ISHDataSource, berId As Integer, rkvId As String) As DataTable
            Return GetVersionsByBerIdAndRKVId(ds, berId, rkvId, True)
        End Function

        ''' <summary>srcVersionIds: a list such as 12,15.</summary>
        Public Shared Function GetVersionRealtionsDestinations(ds As ISHDataSource, srcVersionIds As String, berId As Integer) As DataTable
            Dim ids As New List(Of Integer)
            For Each s As String In If(srcVersionIds, "").Split(","c)
                Dim i As Integer
                If Integer.TryParse(s.Trim(" "c, "'"c), i) Then ids.Add(i)
            Next
            Return ds.RunQuery("SELECT DISTINCT DEST_VERS_ID FROM T_FM_VERSION_RELATION WHERE SRC_VERS_ID = ANY(@ids) AND BER_ID = @b",
                New DbParameter() {ds.GetNewParameter("ids", ids.ToArray()), ds.GetNewParameter("b", berId)})
        End Function

        Public Shared Function IsVersionBestand(versionId As Integer, ds As ISHDataSource) As Boolean
            Dim dt As DataTable = ds.RunQuery("SELECT BESTAND FROM T_FM_VERSION WHERE ID = @id", New DbParameter() {ds.GetNewParameter("id", versionId)})
            Return dt.Rows.Count > 0 AndAlso CBool(dt.Rows(0)(0))
        End Function

    End Class

End Namespace
