Imports ISH.BLL.Common
Imports ISH.BLL.Common.ObjectKeyProvider
Imports ISH.PlugInLib

Namespace Parkplatzmanagement
Public Class PARKDataProvider
    Implements ISH.XMLStructure.IElementsDataProvider

#Region "Members"
    Public Const PNParkMan As String = "PARKMan"
    Public Const DataCollectorAdress As String = "GarlaRen.LROOEDataCollector"
    Public Const PropertyColorAdress As String = "Eigenschaftenfärbung"
    Public Const AnnotateAdress As String = "Beschriften"
    Public Const ParkCat As String = "Parkplatzmanagement"

    ''' <summary>
    ''' PK constants are property keys and PD constants the matching display names. Keys must stay
    ''' unique within one element's dictionary.
    ''' </summary>
    Public Const PKNutzer = "PARKManNutzer"
    Public Const PKNutzerMB = "PARKManNutzerMB"
    Public Const PKPNum = "PARKManPNum"
    Public Const PKAbt = "PARKManAbt"
    Public Const PKAbts = "PARKManAbts"
    Public Const PKUAbt = "PARKManUAbt"
    Public Const PKBemerk = "PARKManBemerk"
    Public Const PKBez = "PARKManBez"
    Public Const PKTyp = "PARKManTyp"
    Public Const PKVersion = "PARKManVersion"
    Public Const PKVersionName = "PARKManVersName"
    Public Const PKVersId = "PARKManVersId"

    Public Const PDNutzer = "Parkplatznutzer "
    Public Const PDNutzerMB = "Parkplatznutzer"
    Public Const PDPNum = "Parkplatznummer"
    Public Const PDAbt = "Abteilung"
    Public Const PDAbts = "Abteilungen"
    Public Const PDUAbt = "Unter-Abteilung"
    Public Const PDBemerk = "Bemerkung"
    Public Const PDBez = "Bezeichnung"
    Public Const PDTyp = "Typ"
    Public Const PDVersion = "Version"
    Public Const PDVersionName = "Versionsname"
    Public Const PDVersId = "Versions-Id"

    Private m_PManager As PlugInManager
    Private m_ds As ISH.XMLStructure.ISHDataSource
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Leaves the plug-in manager and data source as Nothing. The publishing methods need the other
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal PManager As ISH.PlugInLib.PlugInManager, ByVal ds As ISH.XMLStructure.ISHDataSource)
        m_PManager = PManager
        m_ds = ds
    End Sub
#End Region

#Region "Interface Members"

#Region "Properties"

    Public ReadOnly Property Name() As String Implements ISH.XMLStructure.IElementsDataProvider.Name
        Get
            Name = "PARKManData"
        End Get
    End Property

    Public ReadOnly Property ProvidedName() As String Implements ISH.XMLStructure.IElementsDataProvider.ProvidedName
        Get
            ProvidedName = ParkCat
        End Get
    End Property

    Public ReadOnly Property ProvidedName2() As String Implements ISH.XMLStructure.IElementsDataProvider.ProvidedName2
        Get
            ProvidedName2 = String.Empty
        End Get
    End Property

    Public ReadOnly Property ProvidedName3() As String Implements ISH.XMLStructure.IElementsDataProvider.ProvidedName3
        Get
            ProvidedName3 = String.Empty
        End Get
    End Property

#End Region

#Region "Methods"

    Friend Sub PublishAllInternal(ByVal VersionID As Integer, ByVal AllowRead As Boolean, Optional ByVal ClearPrevData As Boolean = True, Optional ByVal GesId As String = "")
        ' Static per instance, and separate from the one in PublishData.
        Static oldResultDT As DataTable = Nothing

        Try
            'vorherige Elemente löschen
            If ClearPrevData AndAlso (Not oldResultDT Is Nothing) Then
                'vorherige Elemente löschen
                For Each row As DataRow In oldResultDT.Rows
                    m_PManager.PublishInformation(DataCollectorAdress, PNParkMan, CStr(row("RKV_ID")), Nothing)
                Next
            End If

            If VersionID > -1 Then
                '26.8.09: TFS 2838: Entfernt, weil bei mehrfacher Verwendung des gleichen Plugins in einem Plan alle Gewerke eingefärbt werden, die im Plan vorkommen:
                '15.7.10: TFS 13940: Doch anpassen:
                ' The identifiers go to the query as parameters.
                Dim pars As New List(Of System.Data.Common.DbParameter)
                If GesId = String.Empty Then
                    ' With no GesId given, the identifiers are collected from the plan: the first
                    ' 14 characters of each object's RKVId in both trades, without duplicates.
                    ' Objects with a shorter RKVId are skipped, as in PublishAll.
                    Dim ls As New List(Of String)
                    Dim objK As ArrayList = GetGObjsByGewerkId(ObjectKeyProvider.GewerkIds.P_Sonstige)
                    Dim objR As ArrayList = GetGObjsByGewerkId(ObjectKeyProvider.GewerkIds.Fluchtweg)
                    objK.AddRange(objR)
                    For Each objH As ISH.ISH2DEngine.ISHGraphObjects.ISHGBase In objK
                        '6.11.09: TFS: 3606: Anpassung wegen Fehler in export
                        If objH.RKVId.Length >= 14 AndAlso Not ls.Contains(objH.RKVId.Substring(0, 14)) Then
                            ls.Add(objH.RKVId.Substring(0, 14))
                        End If
                    Next
                    For Each objI As String In ls
                        ' This builds the list of parameter names. For example two ids give
                        ' "@gesid0,@gesid1".
                        GesId = GesId & "@gesid" & pars.Count & ","
                        pars.Add(m_ds.GetNewParameter("gesid" & pars.Count, objI))
                    Next
                    GesId = GesId.TrimEnd(","c)
                End If
                ' A single identifier passed in, or none found in the plan, is the one parameter
                ' @gesid.
                If pars.Count = 0 Then
                    pars.Add(m_ds.GetNewParameter("gesid", GesId))
                    GesId = "@gesid"
                End If

                'wenn gesid gefüllt ist, weiter
                If GesId <> String.Empty Then
                    If AllowRead Then
                        Dim sqlget As String = My.Resources.Resources.sqlPublishAllInfo
                        ' @gesid in the resource query becomes the list of parameter names above.
                        ' The version id is an Integer and is replaced as text.
                        sqlget = sqlget.Replace("@gesid", GesId)
                        sqlget = sqlget.Replace("@versid", CStr(VersionID))

                        Dim res As DataTable = m_ds.RunQuery(sqlget, pars.ToArray)
                        ' Without ClearPrevData the elements published before stay (PublishAll
                        ' publishes one group after the other): -2 clears nothing.
                        PublishData(res.Select, If(ClearPrevData, -1, -2))
                    End If
                End If
                ' The colour refresh is sent even when reading is not allowed or no query ran.
                m_PManager.PublishInformation(PropertyColorAdress, PNParkMan, Nothing, Nothing)
            End If

        Catch ex As Exception
            ' On any failure the data source connection is closed and the error is shown.
            If (Not m_ds Is Nothing) Then
                m_ds.CloseConnection()
            End If
            ISH.LogHandler.ShowError(GetType(PARKDataProvider), "Fehler beim Veröffentlichen der Parkplatzdaten!", ex)
        End Try

    End Sub

    ''' <summary>
    ''' No value is returned, so callers always get the Integer default 0.
    ''' </summary>
    Public Function PublishAll(ByVal Doc As ISH.XMLStructure.XMLDocument.XMLDoc) As Integer Implements ISH.XMLStructure.IElementsDataProvider.PublishAll
        Try
            Dim ht As New Dictionary(Of String, String)
            For Each graphObj As ISH.ISH2DEngine.ISHGraphObjects.ISHGBase In Doc.GraphDoc.GraphObjects
                'in der PublishAll methode werden die Versionen der Gewerke Parkplatzmanagement UND Parkplatz gesucht
                'ISH Objekt Typ 120 == Gewerke Parkplatzmanagement --> Version
                'ISH Objekt Typ 188 == Gewerke Parkplatz     --> Bestand
                If graphObj.GewerkID = ObjectKeyProvider.GewerkIds.P_Sonstige OrElse graphObj.GewerkID = ObjectKeyProvider.GewerkIds.Fluchtweg Then

                    ' Objects whose RKVId is shorter than 14 characters cannot yield an identifier
                    ' and are not updated.
                    If graphObj.RKVId = String.Empty OrElse graphObj.RKVId.Length < 14 Then
                        'Nicht updaten, falls RKVID ungültig: Keine Version vorhanden oder von anderem Versionsobjekt kopiert
                        '12.7.11: TFS 17563: Falls falsche Version: Kein Update
                        Continue For
                    End If

                    ' The first 14 characters identify the group. The dictionary only serves to
                    ' remove duplicates.
                    Dim ObjGewIdent As String = graphObj.RKVId.Substring(0, 14)
                    If Not ht.ContainsKey(ObjGewIdent) Then
                        ht.Add(ObjGewIdent, ObjGewIdent)
                    End If
                End If
            Next

            If ht.Count > 0 Then
                Dim objID() As String = New String(ht.Keys.Count - 1) {}
                ht.Keys.CopyTo(objID, 0)

                If Not objID Is Nothing Then
                    ' The first call clears what was published before, the later ones add theirs.
                    Dim ClearPrevData As Boolean = True
                    For Each gewIdent As String In objID

                        Dim version As DataTable = ISH.BLL.FMVersionLayer.GetVersionBestandByBerIdAndRKVId(m_ds, 6, gewIdent.Substring(0, 6))

                        'laden der project spezifischen Security Einstellungen
                        Dim Secpol As LROOESecurityPolicy = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend("Parkplatzmanagement_Bestand", gewIdent)

                        'TFS 2587: Änderung wegen neuer Datenstruktur
                        For Each row As DataRow In version.Rows
                            'ReadFlag aus Projektspezifischen Security Einstellungen übergeben
                            PublishAllInternal(CInt(row("ID")), Secpol.AllowRead, ClearPrevData, gewIdent)
                            ClearPrevData = False
                        Next
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Function PublishData(ByVal Doc As ISH.XMLStructure.XMLDocument.XMLDoc) As Integer Implements ISH.XMLStructure.IElementsDataProvider.PublishData
    End Function

    Public Function PublishData(ByVal data As System.Collections.IList) As Integer Implements ISH.XMLStructure.IElementsDataProvider.PublishData

        ' -1 means no department filter: all previously published elements are cleared.
        Return PublishData(data, -1)
    End Function

    Public Function QueryData(ByVal Doc As ISH.XMLStructure.XMLDocument.XMLDoc) As Object Implements ISH.XMLStructure.IElementsDataProvider.QueryData

    End Function

    '4.8.09: TFS: 2587: Aktualisierung nicht automatisch: Sicherstellen, dass die richtigen Elemente aktualisiert werden:
    Public Function PublishData(ByVal data As System.Collections.IList, ByVal AbtId As Integer) As Integer Implements ISH.XMLStructure.IElementsDataProvider.PublishData
        ' Any exception ends publishing and is shown. Spaces published before the failure keep
        ' their new values and the rest keep their old ones.
        Try
            Dim itemValues As New Dictionary(Of String, ISH.PropertyValue)
            Dim value As ISH.PropertyValue
            Dim lastK As String
            Dim dat As DataRow
            Dim CurK As String
            Dim AbtCount As Integer = 1
            ' StringDictionary compares keys case-insensitively, so short names that differ only
            ' in case count as one department. The values keep their first spelling.
            Dim Abt As New Collections.Specialized.StringDictionary
            Dim Nutzer As String = ""

            Dim strType As String = GetType(String).FullName

            'vorherige Elemente löschen
            Static oldResultDT As IList = Nothing
            If Not oldResultDT Is Nothing Then
                For Each row As DataRow In oldResultDT
                    '25.10.09: TFS: 2996
                    If row("RKV_ID").ToString <> String.Empty Then
                        ' With AbtId -1 every previous element is cleared. Otherwise only rows
                        ' whose ABT_ID matches are cleared.
                        If AbtId = -1 OrElse row("ABT_ID") = AbtId Then
                            PublishDetailDelete(row("RKV_ID").ToString, m_PManager)
                        End If
                    End If
                Next
            End If
            ' The unfiltered list is stored, so rows with an empty RKV_ID are also kept. They are
            ' skipped when clearing. With AbtId -2 nothing was cleared, so the earlier rows stay in it.
            If AbtId = -2 AndAlso Not oldResultDT Is Nothing Then
                Dim allRows As New ArrayList(oldResultDT)
                allRows.AddRange(data)
                oldResultDT = allRows
            Else
                oldResultDT = data
            End If

            'Elemente mit leerer Parkplatznummer (vom Client bei erstellung aber Daten noch nicht eingefügt NICHT veröffentlichen, sonst wird falscher text eingefärbt)
            Dim Templist As New ArrayList
            '26.8.09: TFS: 2838: Sicherstellen, dass im PP-View keine NICHT-pp-Private(!) Elemente erscheinen
            For cnt As Integer = data.Count - 1 To 0 Step -1
                If data(cnt)("RKV_ID").ToString <> String.Empty Then
                    Templist.Add(data(cnt))
                End If
            Next
            data = Templist

            If data.Count > 0 Then
                'im ersten Durchgang sammeln wir sie ersten Daten um die Property-Fenster zu füllen
                CurK = CStr(data(0)("RKV_ID"))
                lastK = CurK
                dat = data(0)
                ' Each user gets a numbered key. The first becomes "PARKManNutzer1", labelled
                ' "Parkplatznutzer 1" through the trailing space in PDNutzer. The rising AbtCount
                ' keeps the keys unique, because Dictionary.Add throws on a duplicate.
                value = New ISH.PropertyValue(PKNutzer & AbtCount, data(0)("IDENT"), PDNutzer & AbtCount, ParkCat, , strType)
                itemValues.Add(value.Name, value)
                ' Abt is always empty at this point, so no ContainsKey check is needed.
                Abt.Add(CStr(data(0)("NAME_KURZ")), CStr(data(0)("NAME_KURZ")))
                Nutzer = Nutzer & ReplaceDBPersName(CStr(data(0)("IDENT"))) & "$$"

                'die anderen Werte werden zusammen geführt
                For cnt As Integer = 1 To data.Count - 1
                    Dim dr As DataRow = data(cnt)
                    CurK = CStr(dr("RKV_ID"))
                    If CurK = lastK Then
                        AbtCount = AbtCount + 1
                        value = New ISH.PropertyValue(PKNutzer & AbtCount, dr("IDENT"), PDNutzer & AbtCount, ParkCat, , strType)
                        itemValues.Add(value.Name, value)
                        '17.02.09 wenn der name kurz schon vorhanden ist, keine msg lagern
                        If Not Abt.ContainsKey(dr("NAME_KURZ").ToString) Then
                            Abt.Add(dr("NAME_KURZ").ToString, dr("NAME_KURZ").ToString)
                        End If
                        '07.05.09 leer ersetzen durch DB Namen
                        Nutzer = Nutzer & ReplaceDBPersName(CStr(dr("IDENT"))) & "$$"
                    Else
                        ' A single department goes into PKAbt. Several are joined with ", " into
                        ' PKAbts, and PKAbt then carries the marker "**MB**".
                        If Abt.Count = 1 Then
                            Dim strA(Abt.Count - 1) As String
                            Abt.Values.CopyTo(strA, 0)
                            value = New ISH.PropertyValue(PKAbt, strA(0), PDAbt, ParkCat, , strType)
                            itemValues.Add(value.Name, value)
                        Else
                            Dim strA(Abt.Count - 1) As String
                            Abt.Values.CopyTo(strA, 0)
                            Dim Abts As String = Join(strA, ", ")
                            value = New ISH.PropertyValue(PKAbts, Abts, PDAbts, ParkCat, , strType)
                            itemValues.Add(value.Name, value)
                            value = New ISH.PropertyValue(PKAbt, "**MB**", PDAbt, ParkCat, , strType)
                            itemValues.Add(value.Name, value)
                        End If
                        ' Space number, type, plates and version all come from dat, the first row
                        ' of the group. Values that differ in later rows of the same space are
                        ' ignored.
                        value = New ISH.PropertyValue(PKPNum, dat("PNUM"), PDPNum, ParkCat, , strType)
                        itemValues.Add(value.Name, value)
                        '21.11.10: TFS 8935: Leeren Typ durch **ND** ersetzen
                        value = New ISH.PropertyValue(PKTyp, IIf(dat("TYPBEZ").ToString = String.Empty, "**ND**", dat("TYPBEZ").ToString), PDTyp, ParkCat, , strType)
                        itemValues.Add(value.Name, value)

                        '21.11.10: TFS 8935: Kennzeichen hinzufügen
                        value = New ISH.PropertyValue("Kennzeichen_01", IIf(dat("Kennz01").ToString = String.Empty, "**ND**", dat("Kennz01").ToString), "Kennzeichen 01", ParkCat, , strType)
                        itemValues.Add(value.Name, value)
                        value = New ISH.PropertyValue("Kennzeichen_02", IIf(dat("Kennz02").ToString = String.Empty, "**ND**", dat("Kennz02").ToString), "Kennzeichen 02", ParkCat, , strType)
                        itemValues.Add(value.Name, value)
                        value = New ISH.PropertyValue("Kennzeichen_03", IIf(dat("Kennz03").ToString = String.Empty, "**ND**", dat("Kennz03").ToString), "Kennzeichen 03", ParkCat, , strType)
                        itemValues.Add(value.Name, value)

                        '19.8.09: TFS 2587: Versions-Id hinzufügen
                        value = New ISH.PropertyValue(PKVersion, dat(PDVersion).ToString, PDVersion, ParkCat, , strType)
                        itemValues.Add(value.Name, value)

                        value = New ISH.PropertyValue(PKVersionName, dat("VersName").ToString, PDVersionName, ParkCat, , strType)
                        itemValues.Add(value.Name, value)

                        value = New ISH.PropertyValue(PKVersId, dat("Version_ID").ToString, PDVersId, ParkCat, , strType)
                        itemValues.Add(value.Name, value)

                        ' Users are collected with a "$$" separator and then split into lines. For
                        ' example "A$$B$$" becomes "A$$B" and then "A" CrLf "B". TrimEnd removes
                        ' every trailing "$", including one that ends a name.
                        Nutzer = Nutzer.TrimEnd("$"c).Replace("$$", vbCrLf)
                        value = New ISH.PropertyValue(PKNutzerMB, Nutzer, PDNutzerMB, ParkCat, , strType)
                        itemValues.Add(value.Name, value)
                        m_PManager.PublishInformation(DataCollectorAdress, PNParkMan, lastK, itemValues)

                        lastK = CurK
                        dat = dr
                        AbtCount = 1
                        Abt.Clear()
                        Nutzer = ""
                        itemValues = New Dictionary(Of String, ISH.PropertyValue)
                        value = New ISH.PropertyValue(PKNutzer & AbtCount, dr("IDENT"), PDNutzer & AbtCount, ParkCat, , strType)
                        itemValues.Add(value.Name, value)
                        '6.5.09 falls allerste uet leer ist
                        If Not Abt.ContainsKey(dr("NAME_KURZ").ToString) Then
                            Abt.Add(dr("NAME_KURZ").ToString, dr("NAME_KURZ").ToString)
                        End If
                        Nutzer = Nutzer & ReplaceDBPersName(CStr(dr("IDENT"))) & "$$"

                    End If
                Next

                'übriggelassene Werte veröffentlichen
                If Abt.Count = 1 Then
                    Dim enuD As Collections.IEnumerator = Abt.GetEnumerator
                    enuD.MoveNext()
                    value = New ISH.PropertyValue(PKAbt, enuD.Current.Value, PDAbt, ParkCat, , strType)
                    itemValues.Add(value.Name, value)
                Else
                    Dim strA(Abt.Count - 1) As String
                    Abt.Values.CopyTo(strA, 0)
                    Dim Abts As String = Join(strA, ", ")
                    value = New ISH.PropertyValue(PKAbts, Abts, PDAbts, ParkCat, , strType)
                    itemValues.Add(value.Name, value)
                    value = New ISH.PropertyValue(PKAbt, "**MB**", PDAbt, ParkCat, , strType)
                    itemValues.Add(value.Name, value)
                End If

                value = New ISH.PropertyValue(PKPNum, dat("PNUM"), PDPNum, ParkCat, , strType)
                itemValues.Add(value.Name, value)
                '21.11.10: TFS 8935: Leeren Typ durch **ND** ersetzen
                value = New ISH.PropertyValue(PKTyp, IIf(dat("TYPBEZ").ToString = String.Empty, "**ND**", dat("TYPBEZ").ToString), PDTyp, ParkCat, , strType)
                itemValues.Add(value.Name, value)

                '21.11.10: TFS 8935: Kennzeichen hinzufügen
                value = New ISH.PropertyValue("Kennzeichen_01", IIf(dat("Kennz01").ToString = String.Empty, "**ND**", dat("Kennz01").ToString), "Kennzeichen 01", ParkCat, , strType)
                itemValues.Add(value.Name, value)
                value = New ISH.PropertyValue("Kennzeichen_02", IIf(dat("Kennz02").ToString = String.Empty, "**ND**", dat("Kennz02").ToString), "Kennzeichen 02", ParkCat, , strType)
                itemValues.Add(value.Name, value)
                value = New ISH.PropertyValue("Kennzeichen_03", IIf(dat("Kennz03").ToString = String.Empty, "**ND**", dat("Kennz03").ToString), "Kennzeichen 03", ParkCat, , strType)
                itemValues.Add(value.Name, value)

                '19.8.09: TFS 2587: Versions-Id hinzufügen
                value = New ISH.PropertyValue(PKVersion, dat(PDVersion).ToString, PDVersion, ParkCat, , strType)
                itemValues.Add(value.Name, value)

                value = New ISH.PropertyValue(PKVersionName, dat("VersName").ToString, PDVersionName, ParkCat, , strType)
                itemValues.Add(value.Name, value)

                value = New ISH.PropertyValue(PKVersId, dat("Version_ID").ToString, PDVersId, ParkCat, , strType)
                itemValues.Add(value.Name, value)

                '23.7.11: TFS 17563: Name der Variable von Newname auf CurK geändert!
                Nutzer = Nutzer.TrimEnd("$"c).Replace("$$", vbCrLf)
                value = New ISH.PropertyValue(PKNutzerMB, Nutzer, PDNutzerMB, ParkCat, , strType)
                itemValues.Add(value.Name, value)
                ' CurK equals lastK here, because the last row always belongs to the still-open
                ' group.
                m_PManager.PublishInformation(DataCollectorAdress, PNParkMan, CurK, itemValues)
            End If

            'eigenschaften einfärbung regenerieren:
            m_PManager.PublishInformation(PropertyColorAdress, PNParkMan, Nothing, Nothing)

            'beschriften des grundrisses regenerieren
            m_PManager.PublishInformation(AnnotateAdress, PNParkMan, Nothing, Nothing)
        Catch ex As Exception
            ISH.LogHandler.ShowError(GetType(PARKDataProvider), "Fehler beim Veröffentlichen der Parkplatzdaten!", ex)
        End Try

    End Function

    ''' <summary>
    ''' Names starting with "***" are shown as the fixed free-space label. The length check keeps
    ''' Substring from throwing on names shorter than 3 characters.
    ''' </summary>
    Private Function ReplaceDBPersName(ByVal Name As String) As String
        If Name <> String.Empty AndAlso Name.Length >= 3 AndAlso Name.Substring(0, 3) = "***" Then
            '*** FREIER PP ***
            Return "*** FREIER PP ***"
        Else
            Return Name
        End If

    End Function

    Public Sub PublishDetailDelete(ByVal RKVID As String, ByVal PlugInManager As PlugInManager)
        PlugInManager.PublishInformation(DataCollectorAdress, PNParkMan, RKVID, Nothing)
    End Sub
#End Region

#Region "Attributes"

    Public ReadOnly Property SupportsPublishDataByData() As Boolean Implements ISH.XMLStructure.IElementsDataProvider.SupportsPublishDataByData
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SupportsPublishDataByDoc() As Boolean Implements ISH.XMLStructure.IElementsDataProvider.SupportsPublishDataByDoc
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsPulishAll() As Boolean Implements ISH.XMLStructure.IElementsDataProvider.SupportsPulishAll
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsQuery() As Boolean Implements ISH.XMLStructure.IElementsDataProvider.SupportsQuery
        Get
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
End Namespace
