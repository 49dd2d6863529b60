' Stand-in for the host's business layer: departments (T_FM_ABTEILUNG) of occupancy planning, found by the
' floor they are planned on (T_FM_ABTEILUNG.RKV_ID, whose first 10 characters are the object id).
Imports ISH.XMLStructure

Namespace ISH.BLL

    Public Class FMBelegungLayer

        ''' <summary>objIds: a quoted list of object ids, e.g. '100001-001','100001-002'.</summary>
        Public Shared Function GetAbteilungenByRKVIds(ds As ISHDataSource, objIds As String) As DataTable
            Return FMParkplatzLayer.GetAbteilungen(ds, objIds)
        End Function

    End Class

End Namespace
