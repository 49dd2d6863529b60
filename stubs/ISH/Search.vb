' Stand-in for the host: the host's search framework (namespace ISH.Search) - the base of a search
' provider, its parameters (filled in by the host) and the result list it returns.
Imports System.Data.Common

Namespace ISH.Search

    Public MustInherit Class SearchProviderBase

        Protected m_Id As Guid = Guid.NewGuid
        Protected m_Name As String
        Protected m_DisplayName As String
        Protected m_Description As String
        Protected m_Parameters As New List(Of ISearchParameter)

        Public ReadOnly Property Id As Guid
            Get
                Return m_Id
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return m_DisplayName
            End Get
        End Property

        Public ReadOnly Property Parameters As List(Of ISearchParameter)
            Get
                Return m_Parameters
            End Get
        End Property

        Public Overridable Function Search(Parameter As List(Of ISearchParameter)) As ISearchResultList
            Return New SearchResult()
        End Function

        ''' <summary>Which parameter a free search text is meant for (Key) and the patterns it matched; Key Nothing = none.</summary>
        Public Overridable Function SearchStringMatchesSearchPattern(searchString As String) As KeyValuePair(Of String, String())
            Return Nothing
        End Function

        ''' <summary>Conditions for the parameters that have a value: "CAST(col AS varchar(255)) ILIKE @name" (any case, as on
        ''' SQL Server) joined with AND (OR when combineWithOr), col = the parameter's column or else its name. In a value * and ?
        ''' are wildcards; "$PNR$" in a user parameter stands for the signed-in user's id.</summary>
        Protected Function GetSQLWhere(parameters As List(Of ISearchParameter), combineWithOr As Boolean,
                                       createParameter As Func(Of String, Object, DbParameter)) As Tuple(Of String, List(Of DbParameter))
            Dim conditions As New List(Of String)
            Dim dbParams As New List(Of DbParameter)
            If parameters IsNot Nothing Then
                For Each p As ISearchParameter In parameters
                    Dim value As String = If(p.Value Is Nothing, "", p.Value.ToString().Trim())
                    If value = "" Then Continue For
                    If p.Source = ISearchParameter.Dataxs.USER AndAlso value = "$PNR$" AndAlso ISH.BLL.LROOE.LROOESecurityProvider.CurrentUser IsNot Nothing Then
                        value = ISH.BLL.LROOE.LROOESecurityProvider.CurrentUser.ID.ToString()
                    End If
                    Dim paramName As String = "@p_" & p.Name
                    conditions.Add("CAST(" & If(String.IsNullOrEmpty(p.Column), p.Name, p.Column) & " AS varchar(255)) ILIKE " & paramName)
                    dbParams.Add(createParameter(paramName, value.Replace("*", "%").Replace("?", "_")))
                Next
            End If
            Return Tuple.Create(String.Join(If(combineWithOr, " OR ", " AND "), conditions), dbParams)
        End Function

    End Class

    Public Interface ISearchParameter

        Enum Dataxs
            NONE
            USER
        End Enum

        ReadOnly Property Name As String
        ReadOnly Property Caption As String
        ReadOnly Property ParameterType As Type
        ReadOnly Property Column As String
        ReadOnly Property Source As Dataxs
        ReadOnly Property Description As String
        ReadOnly Property Visible As Boolean
        ''' <summary>The value the host fills in before calling Search.</summary>
        Property Value As Object

    End Interface

    Public Class SearchParameter
        Implements ISearchParameter

        Public ReadOnly Property Name As String Implements ISearchParameter.Name
        Public ReadOnly Property Caption As String Implements ISearchParameter.Caption
        Public ReadOnly Property ParameterType As Type Implements ISearchParameter.ParameterType
        Public ReadOnly Property Column As String Implements ISearchParameter.Column
        Public ReadOnly Property Source As ISearchParameter.Dataxs Implements ISearchParameter.Source
        Public ReadOnly Property Description As String Implements ISearchParameter.Description
        Public ReadOnly Property Visible As Boolean Implements ISearchParameter.Visible
        Public Property Value As Object Implements ISearchParameter.Value

        Public Sub New(name As String, caption As String, type As Type, defaultValue As String, visible As Boolean, Optional column As String = Nothing)
            Me.Name = name
            Me.Caption = caption
            ParameterType = type
            Value = defaultValue
            Me.Visible = visible
            Me.Column = column
            Description = caption
        End Sub

        Public Sub New(name As String, caption As String, type As Type, dataxs As ISearchParameter.Dataxs, description As String, visible As Boolean)
            Me.Name = name
            Me.Caption = caption
            ParameterType = type
            Source = dataxs
            Me.Description = description
            Me.Visible = visible
            Value = ""
        End Sub

    End Class

    Public Interface ISearchResultList
        ReadOnly Property Columns As List(Of SearchResultColumn)
        ReadOnly Property Entries As List(Of SearchResultEntryForDataRow)
    End Interface

    Public Class SearchResult
        Implements ISearchResultList

        Public ReadOnly Property Columns As New List(Of SearchResultColumn) Implements ISearchResultList.Columns
        Public ReadOnly Property Entries As New List(Of SearchResultEntryForDataRow) Implements ISearchResultList.Entries

        Public Sub InsertResultEntry(entry As SearchResultEntryForDataRow, index As Integer)
            Entries.Insert(index, entry)
        End Sub

    End Class

    Public Class SearchResultColumn
        Public ReadOnly Property Name As String
        Public ReadOnly Property Caption As String
        Public ReadOnly Property ColumnType As Type

        Public Sub New(name As String, caption As String, type As Type)
            Me.Name = name
            Me.Caption = caption
            ColumnType = type
        End Sub
    End Class

    Public Class SearchResultEntryForDataRow
        Public ReadOnly Property Row As DataRow
        Public ReadOnly Property Routes As RKVElement()

        Public Sub New(row As DataRow)
            Me.New(row, New RKVElement() {})
        End Sub

        Public Sub New(row As DataRow, routes As RKVElement())
            Me.Row = row
            Me.Routes = routes
        End Sub

        ''' <summary>The row's value of a result column (by name, any case); "" when the row lacks it.</summary>
        Public Function GetValue(column As String) As String
            If Not Row.Table.Columns.Contains(column) Then Return ""
            Return Convert.ToString(Row(column))
        End Function
    End Class

    ''' <summary>A link from a search result to a drawing element.</summary>
    Public Class RKVElement
        Public Enum DocumentType
            Parkplatz
        End Enum

        Public ReadOnly Property Text As String
        Public ReadOnly Property RKVId As String
        Public ReadOnly Property DocType As DocumentType

        Public Sub New(text As String, rkvId As String, docType As DocumentType)
            Me.Text = text
            Me.RKVId = rkvId
            Me.DocType = docType
        End Sub
    End Class

End Namespace
