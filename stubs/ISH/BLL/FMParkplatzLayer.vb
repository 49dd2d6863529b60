' Stand-in for the host's business layer: parking spaces (T_FM_PARKPLATZ rows, one per user or free space,
' space attributes in T_FM_PARKPLATZ_STAMM, drawing-element links in T_FM_PARKPLATZ_ZUWEISUNG), parking types
' and parking surveys, working on the database stand-in.
Imports System.Data.Common
Imports ISH.XMLStructure

Namespace ISH.BLL

    Public Class FMParkplatzLayer

        ''' <summary>IDENT of a free space's row.</summary>
        Public Const FreeIdent As String = "*** FREI ***"

        ''' <summary>The key data of a parking-list row or person-list row; DBNull and missing columns read as ""/0/False.</summary>
        Public Class FM_ParkRow
            Public ReadOnly IDENT As String
            Public ReadOnly PNum As Integer
            Public ReadOnly VersionId As Integer
            Public ReadOnly RowId As Integer
            Public ReadOnly PFrei As Boolean
            Public ReadOnly RKV_ID As String

            Public Sub New(row As DataRow)
                IDENT = CStr(Value(row, "IDENT", ""))
                PNum = CInt(Value(row, "PNUM", 0))
                VersionId = CInt(Value(row, "VERSION_ID", 0))
                RowId = CInt(Value(row, "ROW_ID", 0))
                PFrei = CBool(Value(row, "PFREI", False))
                RKV_ID = CStr(Value(row, "RKV_ID", ""))
            End Sub

            Private Shared Function Value(row As DataRow, name As String, empty As Object) As Object
                If row Is Nothing OrElse Not row.Table.Columns.Contains(name) Then Return empty
                Dim v As Object = row(name)
                If IsDBNull(v) OrElse v Is Nothing Then Return empty
                Return v
            End Function
        End Class

#Region "helpers"
        ''' <summary>Runs sql with the parameters given as name, value pairs.</summary>
        Private Shared Function Run(ds As ISHDataSource, sql As String, ParamArray nameValues() As Object) As DataTable
            Dim ps As New List(Of DbParameter)
            For i As Integer = 0 To nameValues.Length - 2 Step 2
                ps.Add(ds.GetNewParameter(CStr(nameValues(i)), nameValues(i + 1)))
            Next
            Return ds.RunQuery(sql, ps.ToArray())
        End Function

        Private Shared Function Txt(o As Object) As String
            If o Is Nothing OrElse IsDBNull(o) Then Return ""
            Return o.ToString
        End Function

        Private Shared Function Num(o As Object) As Decimal
            If o Is Nothing OrElse IsDBNull(o) Then Return 0D
            If TypeOf o Is String Then
                Dim s As String = CStr(o).Trim()
                If s = "" Then Return 0D
                Return Decimal.Parse(s.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
            End If
            Return Convert.ToDecimal(o)
        End Function

        ''' <summary>The items of a list such as 'A','B' or 12,15, quotes removed.</summary>
        Private Shared Function Items(list As String) As String()
            Dim l As New List(Of String)
            For Each s As String In Txt(list).Split(","c)
                s = s.Trim()
                If s.Length >= 2 AndAlso s.StartsWith("'") AndAlso s.EndsWith("'") Then s = s.Substring(1, s.Length - 2).Replace("''", "'")
                If s <> "" Then l.Add(s)
            Next
            Return l.ToArray()
        End Function

        Private Shared Function IntItems(list As String) As Integer()
            Dim l As New List(Of Integer)
            For Each s As String In Items(list)
                Dim i As Integer
                If Integer.TryParse(s, i) Then l.Add(i)
            Next
            Return l.ToArray()
        End Function

        Private Shared Function Exists(ds As ISHDataSource, sql As String, ParamArray nameValues() As Object) As Boolean
            Return Run(ds, sql, nameValues).Rows.Count > 0
        End Function
#End Region

#Region "statements"
        Public Shared Function SelectStatement(ds As ISHDataSource, p2 As String, p3 As String, sql As String) As DataTable
            Return ds.RunQuery(sql)
        End Function

        Public Shared Sub ExecuteStatement(ds As ISHDataSource, p2 As String, p3 As String, sql As String)
            ds.RunQuery(sql)
        End Sub

        ''' <summary>True when text is not empty; otherwise a message naming the field.</summary>
        Public Shared Function TextboxEintrag(text As String, fieldLabel As String) As Boolean
            If Txt(text).Trim() <> "" Then Return True
            MsgBox("Bitte geben Sie einen Wert im Feld '" & Txt(fieldLabel).Trim() & "' ein!", MsgBoxStyle.Exclamation, Txt(fieldLabel).Trim())
            Return False
        End Function
#End Region

#Region "parking list and spaces"
        Private Const DeptColumns As String = "a.ID, a.NAME, a.NAME_LANG, a.NAME_KURZ, a.FILTER_DSTNRK, a.FILTER_DSTNRZK"

        Public Shared Function GetParkplatzeList(ds As ISHDataSource, versionId As Integer, abtId As Integer) As DataTable
            Return Run(ds, "SELECT p.ROW_ID, p.VERSION_ID, p.PNUM, p.ABT_ID, p.IDENT, p.UABTEILUNG, p.BEMERKUNG, " &
                "p.KENNZ01, p.KENNZ02, p.KENNZ03, s.BEZ, s.TYP, t.BEZ AS TYPBEZ, coalesce(z.RKV_ID, '') AS RKV_ID, " &
                "a.NAME_KURZ, a.FILTER_DSTNRK, v.VERSION AS ""Version"", v.NAME AS ""VersName"", p.PFREI, f.PERSTYPE, " &
                "coalesce(p.DSTNRK, '') AS DSTNRK, coalesce(p.DSTNRZK, '') AS DSTNRZK, f.DSTNRK AS IPA_DSTNRK, " &
                "f.DSTNRZK AS IPA_DSTNRZK, f.PNR AS IPA_PNR, f.ABWVON, f.ABWBIS, p.PNR, p.DVERNR, p.FNAM, p.VNAM " &
                "FROM T_FM_PARKPLATZ p JOIN T_FM_ABTEILUNG a ON a.ID = p.ABT_ID JOIN T_FM_VERSION v ON v.ID = p.VERSION_ID " &
                "LEFT JOIN T_FM_PARKPLATZ_STAMM s ON s.VERSION_ID = p.VERSION_ID AND s.PNUM = p.PNUM " &
                "LEFT JOIN T_FM_PARKPLATZTYP t ON t.ID = s.TYP " &
                "LEFT JOIN T_FM_PARKPLATZ_ZUWEISUNG z ON z.VERSION_ID = p.VERSION_ID AND z.PNUM = p.PNUM " &
                "LEFT JOIN T_FMS_PERSON f ON f.PNR = p.PNR AND f.DVERNR = p.DVERNR AND NOT p.PFREI " &
                "WHERE p.VERSION_ID = @v AND p.ABT_ID = @a ORDER BY p.PNUM, p.ROW_ID", "v", versionId, "a", abtId)
        End Function

        Public Shared Function GetOnlyUsedAbteilungenByRKVIds(ds As ISHDataSource, objIds As String, versionId As Integer) As DataTable
            Return Run(ds, "SELECT " & DeptColumns & " FROM T_FM_ABTEILUNG a WHERE left(a.RKV_ID, 10) = ANY(@ids) " &
                "AND EXISTS (SELECT 1 FROM T_FM_PARKPLATZ p WHERE p.ABT_ID = a.ID AND p.VERSION_ID = @v) " &
                "ORDER BY a.NAME_LANG, a.ID", "ids", Items(objIds), "v", versionId)
        End Function

        Friend Shared Function GetAbteilungen(ds As ISHDataSource, objIds As String) As DataTable
            Return Run(ds, "SELECT " & DeptColumns & " FROM T_FM_ABTEILUNG a WHERE left(a.RKV_ID, 10) = ANY(@ids) " &
                "ORDER BY a.NAME_LANG, a.ID", "ids", Items(objIds))
        End Function

        ''' <summary>The sub-departments in use, after an empty first entry (no filter).</summary>
        Public Shared Function GetAllUAbteilungenByAbtId(ds As ISHDataSource, versionId As Integer, abtId As Integer) As DataTable
            Return Run(ds, "SELECT UABTEILUNG FROM (SELECT ''::citext AS UABTEILUNG UNION SELECT DISTINCT UABTEILUNG " &
                "FROM T_FM_PARKPLATZ WHERE VERSION_ID = @v AND ABT_ID = @a AND length(rtrim(UABTEILUNG)) > 0) u " &
                "ORDER BY UABTEILUNG", "v", versionId, "a", abtId)
        End Function

        Public Shared Function GetExternalsByAbtAndVersion(ds As ISHDataSource, abtId As Integer, versionId As Integer) As DataTable
            Return Run(ds, "SELECT DISTINCT p.PNR FROM T_FM_PARKPLATZ p JOIN T_FMS_PERSON f ON f.PNR = p.PNR AND f.DVERNR = p.DVERNR " &
                "WHERE f.EXTERN AND p.ABT_ID = @a AND p.VERSION_ID = @v ORDER BY p.PNR", "a", abtId, "v", versionId)
        End Function

        ''' <summary>Adds the person to the department's pool (space 0).</summary>
        Public Shared Sub AddParkUser(ds As ISHDataSource, versionId As Integer, abtId As Integer, pnr As String, dvernr As String, fnam As Object, vnam As Object, ident As Object, dstnrk As Object, dstnrzk As Object, rkvId As String, uid As Integer)
            Run(ds, "INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, PNR, DVERNR, FNAM, VNAM, IDENT, DSTNRK, DSTNRZK, PFREI, CRUID, CRDAT, CHUID, CHDAT) " &
                "VALUES (@v, 0, @a, @r, @pnr, @dv, @fn, @vn, @id, @nrk, @nrzk, false, @u, localtimestamp, @u, localtimestamp)",
                "v", versionId, "a", abtId, "r", Txt(rkvId), "pnr", Txt(pnr).Trim(), "dv", Txt(dvernr).Trim(), "fn", Txt(fnam).Trim(),
                "vn", Txt(vnam).Trim(), "id", Txt(ident).Trim(), "nrk", Txt(dstnrk).Trim(), "nrzk", Txt(dstnrzk).Trim(), "u", uid)
        End Sub

        ''' <summary>Moves every row of the space to another department (the pool, space 0, is never moved as a whole).</summary>
        Public Shared Sub UpdateParkplatzAbteilung(ds As ISHDataSource, pnum As Integer, abtId As Integer, versionId As Integer)
            If pnum = 0 Then Return
            Run(ds, "UPDATE T_FM_PARKPLATZ SET ABT_ID = @a, CHDAT = localtimestamp WHERE PNUM = @p AND VERSION_ID = @v",
                "a", abtId, "p", pnum, "v", versionId)
        End Sub

        ''' <summary>Reserves the next free space number of the version with the type typId (or the property's first type
        ''' when typId is not above 0) and returns it.</summary>
        Public Shared Function CreateNewPark(ds As ISHDataSource, versionId As Integer, uid As Integer, typId As Integer) As Integer
            Dim dt As DataTable = Run(ds, "INSERT INTO T_FM_PARKPLATZ_STAMM (VERSION_ID, PNUM, TYP, CHUID, CHDAT) " &
                "SELECT @v, 1 + greatest((SELECT max(PNUM) FROM T_FM_PARKPLATZ WHERE VERSION_ID = @v), " &
                "(SELECT max(PNUM) FROM T_FM_PARKPLATZ_STAMM WHERE VERSION_ID = @v), " &
                "(SELECT max(PNUM) FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE VERSION_ID = @v), 0), " &
                "CASE WHEN @t > 0 THEN @t ELSE (SELECT min(t.ID) FROM T_FM_PARKPLATZTYP t JOIN T_FM_VERSION v " &
                "ON t.RKV_ID = left(v.RKV_ID, 6) WHERE v.ID = @v) END, @u, localtimestamp RETURNING PNUM",
                "v", versionId, "t", typId, "u", uid)
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)(0))
        End Function

        Private Shared Function GetRow(ds As ISHDataSource, rowId As Integer) As DataRow
            Dim dt As DataTable = Run(ds, "SELECT ROW_ID, VERSION_ID, PNUM, PFREI FROM T_FM_PARKPLATZ WHERE ROW_ID = @r", "r", rowId)
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function

        ''' <summary>A user arriving on a space replaces the space's free row.</summary>
        Private Shared Sub DropFreeRow(ds As ISHDataSource, row As DataRow, pnum As Integer)
            If pnum <= 0 OrElse CBool(row("PFREI")) Then Return
            Run(ds, "DELETE FROM T_FM_PARKPLATZ WHERE VERSION_ID = @v AND PNUM = @p AND PFREI AND ROW_ID <> @r",
                "v", CInt(row("VERSION_ID")), "p", pnum, "r", CInt(row("ROW_ID")))
        End Sub

        ''' <summary>Puts the row on space pnum (0 = pool, negative = parked during a swap). A free row sent to the pool is deleted.</summary>
        Public Shared Function Move2Park(ds As ISHDataSource, rowId As Integer, pnum As Integer, uid As Integer) As Boolean
            Dim row As DataRow = GetRow(ds, rowId)
            If row Is Nothing Then Return False
            If pnum = 0 AndAlso CBool(row("PFREI")) Then Return DeletePark(ds, rowId)
            DropFreeRow(ds, row, pnum)
            Return Run(ds, "UPDATE T_FM_PARKPLATZ SET PNUM = @p, CHUID = @u, CHDAT = localtimestamp WHERE ROW_ID = @r RETURNING ROW_ID",
                "p", pnum, "u", uid, "r", rowId).Rows.Count > 0
        End Function

        ''' <summary>Adds a copy of the row (the same user) on space pnum. A free row is not copied to the pool.</summary>
        Public Shared Function Copy2Park(ds As ISHDataSource, rowId As Integer, pnum As Integer, uid As Integer) As Boolean
            Dim row As DataRow = GetRow(ds, rowId)
            If row Is Nothing Then Return False
            If pnum = 0 AndAlso CBool(row("PFREI")) Then Return True
            DropFreeRow(ds, row, pnum)
            Return Run(ds, "INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, UABTEILUNG, BEMERKUNG, PNR, DVERNR, FNAM, VNAM, IDENT, " &
                "DSTNRK, DSTNRZK, KENNZ01, KENNZ02, KENNZ03, PFREI, CRUID, CRDAT, CHUID, CHDAT) " &
                "SELECT VERSION_ID, @p, ABT_ID, RKV_ID, UABTEILUNG, BEMERKUNG, PNR, DVERNR, FNAM, VNAM, IDENT, " &
                "DSTNRK, DSTNRZK, KENNZ01, KENNZ02, KENNZ03, PFREI, @u, localtimestamp, @u, localtimestamp " &
                "FROM T_FM_PARKPLATZ WHERE ROW_ID = @r RETURNING ROW_ID", "p", pnum, "u", uid, "r", rowId).Rows.Count > 0
        End Function

        ''' <summary>Empties the row's user data so that it stands for a free space, also on a shared space (callers delete
        ''' or move a sharing row instead, or free the main row and then delete the others); a pool row is deleted.</summary>
        Public Shared Function ParkMakeFree(ds As ISHDataSource, rowId As Integer, uid As Integer) As Boolean
            Dim row As DataRow = GetRow(ds, rowId)
            If row Is Nothing Then Return False
            If CInt(row("PNUM")) <= 0 Then Return DeletePark(ds, rowId)
            Return Run(ds, "UPDATE T_FM_PARKPLATZ SET PFREI = true, PNR = '', DVERNR = '', FNAM = NULL, VNAM = NULL, IDENT = @id, " &
                "DSTNRK = NULL, DSTNRZK = NULL, UABTEILUNG = NULL, BEMERKUNG = NULL, KENNZ01 = NULL, KENNZ02 = NULL, KENNZ03 = NULL, " &
                "CHUID = @u, CHDAT = localtimestamp WHERE ROW_ID = @r RETURNING ROW_ID", "id", FreeIdent, "u", uid, "r", rowId).Rows.Count > 0
        End Function

        ''' <summary>Deletes the row; the space's type, label and element link stay with its number.</summary>
        Public Shared Function DeletePark(ds As ISHDataSource, rowId As Integer) As Boolean
            Return Run(ds, "DELETE FROM T_FM_PARKPLATZ WHERE ROW_ID = @r RETURNING ROW_ID", "r", rowId).Rows.Count > 0
        End Function

        ''' <summary>True when the space (not the pool) has more than one row.</summary>
        Public Shared Function IsParkplatzSharing(ds As ISHDataSource, pnum As Integer, versionId As Integer) As Boolean
            If pnum <= 0 Then Return False
            Dim dt As DataTable = Run(ds, "SELECT count(*)::integer FROM T_FM_PARKPLATZ WHERE PNUM = @p AND VERSION_ID = @v", "p", pnum, "v", versionId)
            Return CInt(dt.Rows(0)(0)) > 1
        End Function

        Public Shared Sub UpdateParkplatzNutzerFields(ds As ISHDataSource, uabteilung As String, bemerkung As String, rowId As Integer, uid As Integer, kennz01 As String, kennz02 As String, kennz03 As String)
            Run(ds, "UPDATE T_FM_PARKPLATZ SET UABTEILUNG = NULLIF(@ua, ''), BEMERKUNG = NULLIF(@bem, ''), KENNZ01 = NULLIF(@k1, ''), " &
                "KENNZ02 = NULLIF(@k2, ''), KENNZ03 = NULLIF(@k3, ''), CHUID = @u, CHDAT = localtimestamp WHERE ROW_ID = @r",
                "ua", Txt(uabteilung), "bem", Txt(bemerkung), "k1", Txt(kennz01), "k2", Txt(kennz02), "k3", Txt(kennz03), "u", uid, "r", rowId)
        End Sub

        Public Shared Sub UpdateParkplatzBezeichnung(ds As ISHDataSource, bez As String, pnum As Integer, versionId As Integer, uid As Integer)
            Run(ds, "INSERT INTO T_FM_PARKPLATZ_STAMM (VERSION_ID, PNUM, BEZ, CHUID, CHDAT) VALUES (@v, @p, NULLIF(@b, ''), @u, localtimestamp) " &
                "ON CONFLICT (VERSION_ID, PNUM) DO UPDATE SET BEZ = EXCLUDED.BEZ, CHUID = EXCLUDED.CHUID, CHDAT = EXCLUDED.CHDAT",
                "v", versionId, "p", pnum, "b", Txt(bez), "u", uid)
        End Sub

        Public Shared Sub ChangeParkTypFromParkplatz(ds As ISHDataSource, typ As Integer, pnum As Integer, versionId As Integer, uid As Integer)
            Run(ds, "INSERT INTO T_FM_PARKPLATZ_STAMM (VERSION_ID, PNUM, TYP, CHUID, CHDAT) VALUES (@v, @p, @t, @u, localtimestamp) " &
                "ON CONFLICT (VERSION_ID, PNUM) DO UPDATE SET TYP = EXCLUDED.TYP, CHUID = EXCLUDED.CHUID, CHDAT = EXCLUDED.CHDAT",
                "v", versionId, "p", pnum, "t", typ, "u", uid)
        End Sub

        Public Shared Function IsParkPlatzAttached(ds As ISHDataSource, pnum As Integer, versionId As Integer) As Boolean
            Return Exists(ds, "SELECT 1 FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE PNUM = @p AND VERSION_ID = @v", "p", pnum, "v", versionId)
        End Function

        Public Shared Function IsRkvIdAttached(ds As ISHDataSource, rkvId As String, versionId As Integer) As Boolean
            Return Exists(ds, "SELECT 1 FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE RKV_ID = @r AND VERSION_ID = @v", "r", Txt(rkvId), "v", versionId)
        End Function

        Public Shared Sub DeleteParkByRKVId(ds As ISHDataSource, rkvId As String, uid As Integer, versionId As Integer)
            Run(ds, "DELETE FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE RKV_ID = @r AND VERSION_ID = @v", "r", Txt(rkvId), "v", versionId)
        End Sub

        ''' <summary>Links the space to the element, replacing the space's and the element's earlier links.</summary>
        Public Shared Sub AttachPark2RKVId(ds As ISHDataSource, pnum As Integer, rkvId As String, gewerkId As String, uid As Integer, versionId As Integer)
            Run(ds, "DELETE FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE VERSION_ID = @v AND (PNUM = @p OR RKV_ID = @r); " &
                "INSERT INTO T_FM_PARKPLATZ_ZUWEISUNG (VERSION_ID, PNUM, RKV_ID, GEWERK_ID, CRUID, CRDAT, CHUID, CHDAT) " &
                "VALUES (@v, @p, @r, @g, @u, localtimestamp, @u, localtimestamp)",
                "v", versionId, "p", pnum, "r", Txt(rkvId), "g", Txt(gewerkId), "u", uid)
        End Sub

        Public Shared Sub DeletePark2RKVId(ds As ISHDataSource, pnum As Integer, uid As Integer, versionId As Integer)
            Run(ds, "DELETE FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE PNUM = @p AND VERSION_ID = @v", "p", pnum, "v", versionId)
        End Sub

        ''' <summary>Deletes the space: its rows, its link and its attributes (never the pool).</summary>
        Public Shared Sub DeleteParkplatz(ds As ISHDataSource, versionId As Integer, pnum As Integer)
            If pnum = 0 Then Return
            Run(ds, "DELETE FROM T_FM_PARKPLATZ WHERE PNUM = @p AND VERSION_ID = @v; " &
                "DELETE FROM T_FM_PARKPLATZ_ZUWEISUNG WHERE PNUM = @p AND VERSION_ID = @v; " &
                "DELETE FROM T_FM_PARKPLATZ_STAMM WHERE PNUM = @p AND VERSION_ID = @v", "p", pnum, "v", versionId)
        End Sub
#End Region

#Region "parking types"
        Public Shared Function GetParkplatztypenByRkvId(ds As ISHDataSource, rkvId As String) As DataTable
            Return Run(ds, "SELECT ID, BEZ, RKV_ID FROM T_FM_PARKPLATZTYP WHERE RKV_ID = @r ORDER BY BEZ, ID", "r", Txt(rkvId))
        End Function

        Public Shared Function GetParkplatztypenIDByBezeichnungAndRkvId(ds As ISHDataSource, bez As String, rkvId As String) As DataTable
            Return Run(ds, "SELECT ID FROM T_FM_PARKPLATZTYP WHERE BEZ = @b::citext AND RKV_ID = @r", "b", Txt(bez).Trim(), "r", Txt(rkvId))
        End Function

        Public Shared Sub AddParkplatztyp(ds As ISHDataSource, bez As String, rkvId As String)
            Run(ds, "INSERT INTO T_FM_PARKPLATZTYP (BEZ, RKV_ID, CHDAT) VALUES (@b, @r, localtimestamp)", "b", Txt(bez).Trim(), "r", Txt(rkvId))
        End Sub

        Public Shared Sub UpdateParkplatztyp(ds As ISHDataSource, id As Integer, bez As String, uid As Integer)
            Run(ds, "UPDATE T_FM_PARKPLATZTYP SET BEZ = @b, CHUID = @u, CHDAT = localtimestamp WHERE ID = @id", "b", Txt(bez).Trim(), "u", uid, "id", id)
        End Sub

        ''' <summary>True when a space that has rows uses the type.</summary>
        Public Shared Function IsParkplatzTypUsed(ds As ISHDataSource, id As Integer) As Boolean
            Return Exists(ds, "SELECT 1 FROM T_FM_PARKPLATZ_STAMM s WHERE s.TYP = @id AND EXISTS (SELECT 1 FROM T_FM_PARKPLATZ p " &
                "WHERE p.VERSION_ID = s.VERSION_ID AND p.PNUM = s.PNUM)", "id", id)
        End Function

        Public Shared Sub DeleteParkplatztyp(ds As ISHDataSource, id As Integer)
            Run(ds, "UPDATE T_FM_PARKPLATZ_STAMM SET TYP = NULL WHERE TYP = @id; DELETE FROM T_FM_PARKPLATZTYP WHERE ID = @id", "id", id)
        End Sub
#End Region

#Region "parking surveys"
        Private Const PropertyList As String = "SELECT l.LIEGID, l.WIRTSCHAFTSKOERPER AS ""Wirtschaftskoerper"", l.ADRESSE AS ""Adresse"", " &
            "l.EIGENTUEMER AS ""Eigentuemer"", (SELECT count(*)::integer FROM T_FM_PARKPLATZERHEBUNG e WHERE e.LIEGID = l.LIEGID) AS ""zugewBoegen"", " &
            "(SELECT count(*)::integer FROM T_OBJEKT o WHERE o.LIEGID = l.LIEGID) AS liegcnt, l.DATUM_ERINNERUNG AS ""Datum_erinnerung"" " &
            "FROM T_LIEGENSCHAFT l"

        Public Shared Function GetAllLiegenschaften(ds As ISHDataSource) As DataTable
            Return ds.RunQuery(PropertyList & " ORDER BY l.LIEGID")
        End Function

        Public Shared Function GetCntLieIDByLiegID(ds As ISHDataSource, liegId As String) As Integer
            Return CInt(Run(ds, "SELECT count(*)::integer FROM T_FM_PARKPLATZERHEBUNG WHERE LIEGID = @l", "l", Txt(liegId)).Rows(0)(0))
        End Function

        Public Shared Function GetDistinctLiegIDs(ds As ISHDataSource) As DataTable
            Return ds.RunQuery("SELECT DISTINCT LIEGID::varchar AS ""LiegID"" FROM T_LIEGENSCHAFT ORDER BY 1")
        End Function

        Public Shared Function GetDistinctWirtschaftskoerper(ds As ISHDataSource) As DataTable
            Return ds.RunQuery("SELECT DISTINCT WIRTSCHAFTSKOERPER AS ""Wirtschaftskoerper"" FROM T_LIEGENSCHAFT WHERE WIRTSCHAFTSKOERPER <> '' ORDER BY 1")
        End Function

        Public Shared Function GetDistinctEigentuemer(ds As ISHDataSource) As DataTable
            Return ds.RunQuery("SELECT DISTINCT EIGENTUEMER AS ""Eigentuemer"" FROM T_LIEGENSCHAFT WHERE EIGENTUEMER <> '' ORDER BY 1")
        End Function

        Public Shared Function GetDistinctAdresse(ds As ISHDataSource) As DataTable
            Return ds.RunQuery("SELECT DISTINCT ADRESSE AS ""Adresse"" FROM T_LIEGENSCHAFT WHERE ADRESSE <> '' ORDER BY 1")
        End Function

        Public Shared Function GetDistinctObjekttyp(ds As ISHDataSource) As DataTable
            Return ds.RunQuery("SELECT DISTINCT OBJEKTTYP AS ""objekttyp"" FROM T_OBJEKT WHERE OBJEKTTYP <> '' ORDER BY 1")
        End Function

        Public Shared Sub SetEndateParkplatzerhebung(ds As ISHDataSource, id As Integer)
            Run(ds, "UPDATE T_FM_PARKPLATZERHEBUNG SET END_DATE = localtimestamp WHERE ID = @id", "id", id)
        End Sub

        Public Shared Sub SetEndateParkplatzerhebungIDs(ds As ISHDataSource, idList As String)
            Run(ds, "UPDATE T_FM_PARKPLATZERHEBUNG SET END_DATE = localtimestamp WHERE ID = ANY(@ids)", "ids", IntItems(idList))
        End Sub

        Private Const FeeLines As String = "SELECT v.ID, v.ERHEBUNGSID, v.QID, q.QNAME AS ""Qname"", v.ANZAHL, v.KOSTEN, v.BESCHREIBUNG " &
            "FROM T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN v LEFT JOIN T_FM_PARKPLATZERHEBUNG_QUALITAET q ON q.ID = v.QID "

        Public Shared Function GetAllQualitesByParkplatzIDs(ds As ISHDataSource, idList As String) As DataTable
            Return Run(ds, FeeLines & "WHERE v.ERHEBUNGSID = ANY(@ids) ORDER BY v.ERHEBUNGSID, v.ID", "ids", IntItems(idList))
        End Function

        Public Shared Function GetAllQualitesByParkplatz(ds As ISHDataSource, bogenId As Integer) As DataTable
            Return Run(ds, FeeLines & "WHERE v.ERHEBUNGSID = @id ORDER BY v.ID", "id", bogenId)
        End Function

        ''' <summary>The fee categories.</summary>
        Public Shared Function GetAllQualites(ds As ISHDataSource, bogenId As Integer) As DataTable
            Return ds.RunQuery("SELECT ID, QNAME AS ""Qname"" FROM T_FM_PARKPLATZERHEBUNG_QUALITAET ORDER BY ID")
        End Function

        Public Shared Function GetAllDienststellen(ds As ISHDataSource) As DataTable
            ' ID as text: BogenEdit selects it by DST_ID.ToString, and CInt reads it back.
            Return ds.RunQuery("SELECT CAST(ID AS varchar) AS ID, DNAME AS ""Dname"" FROM T_FM_DIENSTSTELLE ORDER BY DNAME")
        End Function

        Public Shared Function GetAllParkplatzerhebungsdaten(ds As ISHDataSource, bogenId As Integer) As DataTable
            Return Run(ds, "SELECT * FROM T_FM_PARKPLATZERHEBUNG WHERE ID = @id", "id", bogenId)
        End Function

        Public Shared Function GetAllParkplatzerhebungsdatenIDs(ds As ISHDataSource, idList As String) As DataTable
            Return Run(ds, "SELECT * FROM T_FM_PARKPLATZERHEBUNG WHERE ID = ANY(@ids) ORDER BY ID", "ids", IntItems(idList))
        End Function

        Public Shared Function GetLiegenschaftsInfoByLiegId(ds As ISHDataSource, liegId As String) As DataTable
            Return Run(ds, "SELECT WIRTSCHAFTSKOERPER AS ""Wirtschaftskoerper"", STRASSE AS ""Strasse"", HAUSNR AS ""Hausnr"", PLZ AS ""PLZ"", " &
                "ORT AS ""Ort"" FROM T_LIEGENSCHAFT WHERE LIEGID = @l", "l", Txt(liegId))
        End Function

        Public Shared Function GetObjektInfoByLiegIDandObjektID(ds As ISHDataSource, liegId As String, objId As String) As DataTable
            Return Run(ds, "SELECT BEZ AS bez FROM T_OBJEKT WHERE LIEGID = @l AND OBJID = @o", "l", Txt(liegId), "o", Txt(objId))
        End Function

        ''' <summary>dstId: a Dienststelle id; 0 or DBNull store none.</summary>
        Public Shared Sub InsertParkplatzbogen(ds As ISHDataSource, liegId As String, objektId As String, dstId As Object, vnam As String, fnam As String, tel As String, email As String, pnr As String, dvernr As String, anmerkung As String, uid As Integer)
            Run(ds, "INSERT INTO T_FM_PARKPLATZERHEBUNG (LIEGID, OBJEKT_ID, DST_ID, VNAM, FNAM, TELNR, EMAIL, PNR, DVERNR, ANMERKUNG, CRUID, CRDAT, CHUID, CHDAT) " &
                "VALUES (@l, @o, NULLIF(@d, 0), @vn, @fn, @tel, @mail, @pnr, @dv, @anm, @u, localtimestamp, @u, localtimestamp)",
                "l", Txt(liegId), "o", Txt(objektId), "d", CInt(Num(dstId)), "vn", Txt(vnam), "fn", Txt(fnam), "tel", Txt(tel), "mail", Txt(email),
                "pnr", Txt(pnr), "dv", Txt(dvernr), "anm", Txt(anmerkung), "u", uid)
        End Sub

        Public Shared Sub UpdateParkplatzbogen(ds As ISHDataSource, dstId As Integer, vnam As String, fnam As String, tel As String, email As String, dvernr As String, pnr As String, uid As Integer, anmerkung As String, bogenId As Integer)
            Run(ds, "UPDATE T_FM_PARKPLATZERHEBUNG SET DST_ID = NULLIF(@d, 0), VNAM = @vn, FNAM = @fn, TELNR = @tel, EMAIL = @mail, DVERNR = @dv, " &
                "PNR = @pnr, ANMERKUNG = @anm, CHUID = @u, CHDAT = localtimestamp WHERE ID = @id",
                "d", dstId, "vn", Txt(vnam), "fn", Txt(fnam), "tel", Txt(tel), "mail", Txt(email), "dv", Txt(dvernr), "pnr", Txt(pnr),
                "anm", Txt(anmerkung), "u", uid, "id", bogenId)
        End Sub

        Public Shared Sub InsertParkplatzbogenDatatable(ds As ISHDataSource, erhebungsId As Integer, qid As Object, anzahl As Object, kosten As Object, beschreibung As Object, uid As Integer)
            Run(ds, "INSERT INTO T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN (ERHEBUNGSID, QID, ANZAHL, KOSTEN, BESCHREIBUNG, CRUID, CRDAT, CHUID, CHDAT) " &
                "VALUES (@e, NULLIF(@q, 0), @n, @k, @b, @u, localtimestamp, @u, localtimestamp)",
                "e", erhebungsId, "q", CInt(Num(qid)), "n", CInt(Num(anzahl)), "k", Num(kosten), "b", Txt(beschreibung), "u", uid)
        End Sub

        Public Shared Sub InsertParkplatzbogenVergebuehrung(ds As ISHDataSource, erhebungsId As Integer, qid As Object, anzahl As Object, kosten As Object, beschreibung As Object, uid As Integer)
            InsertParkplatzbogenDatatable(ds, erhebungsId, qid, anzahl, kosten, beschreibung, uid)
        End Sub

        ''' <summary>kosten comes as text with a decimal point.</summary>
        Public Shared Sub UpdateParkplatzbogenDatatable(ds As ISHDataSource, anzahl As Object, kosten As String, beschreibung As String, uid As Integer, id As Integer)
            Run(ds, "UPDATE T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN SET ANZAHL = @n, KOSTEN = @k, BESCHREIBUNG = @b, CHUID = @u, CHDAT = localtimestamp WHERE ID = @id",
                "n", CInt(Num(anzahl)), "k", Num(kosten), "b", Txt(beschreibung), "u", uid, "id", id)
        End Sub

        Public Shared Sub DeleteParkplatzbogenVergebuehrung(ds As ISHDataSource, id As Integer)
            Run(ds, "DELETE FROM T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN WHERE ID = @id", "id", id)
        End Sub
#End Region

    End Class

End Namespace
