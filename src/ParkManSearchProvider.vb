' Provides parking-space search for the shared search framework. Construction registers the
' accepted search fields. Search builds a joined query over spaces, assignments, properties,
' persons and the phone directory, filters it by the caller's fields and drops rows the user may
' not read. SearchStringMatchesSearchPattern decides whether a typed string looks like an RKV-Id
' so it can be routed to the RKV_ID field.
Imports System.Data.Common
Imports ISH
Imports ISH.Search
Imports ISH.XMLStructure

Public Class ParkManSearchProvider
	Inherits SearchProviderBase

#Region "Members"

	Public Shared Property Instance As ParkManSearchProvider
	Private m_ds As ISHDataSource

#End Region

#Region "Constructor"

	Public Sub New(ds As ISHDataSource)

		' Each instance gets a fresh Guid, so two providers built on the same data source still
		' have distinct ids.
		m_Id = Guid.NewGuid
		m_ds = ds
		m_Name = "ParkManSearchProvider"
		m_DisplayName = "Suche nach Parkplätzen"
		m_Description = m_DisplayName

		AddParameters()

	End Sub

	Private Sub AddParameters()

		'Parameter initialisieren
		m_Parameters = New List(Of ISearchParameter)

		m_Parameters.Add(New SearchParameter("VNAM", "Vorname", GetType(String), "", True))
		m_Parameters.Add(New SearchParameter("FNAM", "Nachname", GetType(String), "", True))
		' PNR uses the USER variant of the constructor plus a help text, which says that $PNR$
		' stands for the executing user's personnel number.
		m_Parameters.Add(New SearchParameter("PNR", "Personalnummer", GetType(String), ISearchParameter.Dataxs.USER,
											 "Geben Sie eine PNR oder $PNR$ für die ausführende PNR ein", True))
		m_Parameters.Add(New SearchParameter("KLAPPE", "Klappe", GetType(String), "", True))
		m_Parameters.Add(New SearchParameter("PNUM", "Beschriftung", GetType(String), "", True, "beschriftung"))
		m_Parameters.Add(New SearchParameter("KENNZ", "Kennzeichen", GetType(String), "", True))
		m_Parameters.Add(New SearchParameter("RKV_ID", "RKV-Id", GetType(String), "", True))
	End Sub

#End Region

	Public Overrides Function Search(Parameter As List(Of ISearchParameter)) As ISearchResultList

		Try
			'Wenn keine Leseberechtigung, dann macht die die Suche keinen Sinn, da man eh nix zu Gesicht bekommt
			'Deshalb gleich rausspringen.
			Dim projectSecPolicyLiegenschaft = LROOESecurityProvider.GetInheritedSecPolicy("Parkplatzmanagement")

			' Read access is checked once against the overall Parkplatzmanagement policy; without
			' it the user gets a message and an empty result before any query runs.
			If Not projectSecPolicyLiegenschaft.AllowRead Then
				MsgBox("Sie haben leider nicht die nötigen Rechte, um diese Suche auszuführen.", MsgBoxStyle.Information, "Suchen...")

				Return New SearchResult
			End If

			' The joins are wrapped in the derived table xx so the WHERE added later can refer to
			' computed aliases such as KENNZ and objbez; the 1=1 lets the condition be appended
			' with AND.
			Dim SQL = "select * from (select lieg.wirtschaftskoerper,isnull(obj.bez,'Aussenanlage') as objbez, " & vbNewLine
			SQL &= "qrrp.*," & vbNewLine
			' Plate parts are joined with spaces and trimmed, so a car with only KennZ01 gives
			' just that text without trailing blanks.
			SQL &= "ltrim(rtrim(isnull(p.KennZ01,'') + ' ' + isnull(p.KennZ02,'') + ' ' + isnull(p.KennZ03,''))) as KENNZ," & vbNewLine
			SQL &= "fms.pnr,fms.vnam,fms.fnam, tel.Email, tel.Klappe" & vbNewLine
			SQL &= "from T_FM_PARKPLATZ as p" & vbNewLine
			SQL &= "inner join T_FM_PARKPLATZ_ZUWEISUNG as pz on p.PNUM = pz.PNUM and p.VERSION_ID = pz.VERSION_ID" & vbNewLine
			SQL &= "inner join QRR_PARKPLATZ as qrrp on pz.RKV_ID = qrrp.RKV_ID" & vbNewLine
			SQL &= "inner join T_LIEGENSCHAFT as lieg on left(qrrp.rkv_id,6)=lieg.LIEGID" & vbNewLine
			SQL &= "left join T_OBJEKT as obj on left(qrrp.rkv_id,10) = obj.LIEGID + '-' + obj.OBJID" & vbNewLine
			' Only versions with a nonzero Bestand flag contribute rows.
			SQL &= "inner join T_FM_VERSION as v on p.VERSION_ID = v.ID and v.Bestand <> 0" & vbNewLine
			SQL &= "inner join T_FMS_Person as fms on p.PNR = fms.PNR and p.DVERNR = fms.DVERNR" & vbNewLine
			SQL &= "left join T_telvz_vwMitarbeiterErw as tel on convert(nvarchar(100),tel.id) = p.PNR" & vbNewLine
			SQL &= ") as xx where 1=1 " & vbNewLine

			Dim createParameterFunction = Function(name As String, value As Object)
											  Return m_ds.GetNewParameter(name, value)
										  End Function

			' Item1 holds the condition text, which is appended only when non-empty, and Item2
			' holds the parameters created through m_ds, so the values reach the database as
			' parameters.
			Dim where = GetSQLWhere(Parameter, False, createParameterFunction)
			Dim _Parameters As List(Of DbParameter)

			If where.Item1 <> String.Empty Then
				SQL += " AND " + where.Item1 + vbNewLine
			End If

			_Parameters = where.Item2

			Dim dt = m_ds.RunQuery(SQL, _Parameters.ToArray)

			Dim sr As New SearchResult
			sr.Columns.Add(New SearchResultColumn("VNAM", "Vorname", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("FNAM", "Nachname", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("KLAPPE", "Klappe", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("EMAIL", "E-Mail", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("KENNZ", "Kennzeichen", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("PNR", "Personalnummer", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("Wirtschaftskoerper", "Liegenschaft", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("ObjBez", "Objekt", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("BESCHRIFTUNG", "Beschriftung", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("OBERFLAECHENBELAG", "Oberflaeche", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("NUTZUNG", "Nutzung", GetType(String)))
			sr.Columns.Add(New SearchResultColumn("RKV_ID", "RKV-Id", GetType(String)))

			' Sicherheitsprüfung - Anfang. Items löschen, für die kein Leserecht besteht.
			For zeile As Int32 = dt.Rows.Count - 1 To 0 Step -1
				' The loop runs from the last row down so RemoveAt does not shift rows still to be
				' visited; the first six characters of rkv_id are the property id, as in the join
				' on LIEGID, and that property's policy decides whether the row stays.
				Dim projectSecPolicyLiegenschaft1 = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend("Parkplatzmanagement", dt.Rows(zeile)("rkv_id").ToString.Substring(0, 6))

				If Not projectSecPolicyLiegenschaft1.AllowRead Then
					dt.Rows.RemoveAt(zeile)
				Else
					Dim tRow As DataRow = dt.Rows(zeile)
					Dim RouteToSomeWhereElements = New List(Of RKVElement)
					Dim routeToNodeElement As RKVElement = Nothing

					' A navigation link to the space is attached only when rkv_id is present.
					If Not IsDBNull(tRow("rkv_id")) AndAlso tRow("rkv_id").ToString <> String.Empty Then
						routeToNodeElement = New RKVElement("Gehe zu Parkplatz (" & tRow("rkv_id") & ")", tRow("rkv_id"), RKVElement.DocumentType.Parkplatz)
						RouteToSomeWhereElements.Add(routeToNodeElement)
					End If

					Dim SearchResultEntry As SearchResultEntryForDataRow

					If Not routeToNodeElement Is Nothing Then
						SearchResultEntry = New SearchResultEntryForDataRow(tRow, RouteToSomeWhereElements.ToArray())
					Else
						SearchResultEntry = New SearchResultEntryForDataRow(tRow)
					End If

					sr.InsertResultEntry(SearchResultEntry, 0)
				End If
			Next
			' Sicherheitsprüfung - Ende

			Return sr
		Catch ex As Exception
			' Any failure, including a query error, is reported through LogHandler, and execution
			' falls through to return an empty result.
			LogHandler.ShowError(GetType(ParkManSearchProvider), "Fehler beim Suchen nach Parkplätzen." & vbNewLine & ex.Message, ex)
		End Try

		Return New SearchResult

	End Function

	''' <summary>
	''' Like treats ? as exactly one character and * as any run, so 123456-001-002-003-004 matches
	''' the first pattern and 123456-0 only the last; the first matching pair is returned, otherwise
	''' the default pair with a Nothing key.
	''' </summary>
	Public Overrides Function SearchStringMatchesSearchPattern(searchString As String) As KeyValuePair(Of String, String())

		'Suchbedingungen definieren.

		Dim d As New Dictionary(Of String, String())

		'suchen nach RKV-Id des Parkplatzes
		d.Add("RKV_ID", {"??????-???-???-???-???" _
			, "??????-???-???-???-*" _
			, "??????-???-???-*" _
			, "??????-???-*" _
			, "??????-*"})

		For Each kvp As KeyValuePair(Of String, String()) In d
			For Each s As String In kvp.Value
				If searchString Like s Then
					Return kvp 'wir habe was gefunden.
				End If
			Next
		Next

		Return Nothing

	End Function

End Class
