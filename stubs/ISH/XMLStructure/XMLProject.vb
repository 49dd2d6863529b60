' Stand-in for the host: the open project (its named data sources and the open drawing) and the
' interface of the data providers that publish values to drawing elements.
Namespace ISH.XMLStructure

    Public Class XMLProject

        Private Shared s_Active As New XMLProject()

        ''' <summary>The project the host has open (an empty one until the host opens another).</summary>
        Public Shared ReadOnly Property ActiveProject As XMLProject
            Get
                Return s_Active
            End Get
        End Property

        ''' <summary>Makes a project the open one (the host does this when it opens a project).</summary>
        Public Shared Sub Open(project As XMLProject)
            s_Active = project
        End Sub

        Public ReadOnly Property DataSources As New Dictionary(Of String, ISHDataSource)
        Public Property ActiveDocument As XMLDocument.XMLDoc

        ''' <summary>The data source registered under that name; Nothing when there is none.</summary>
        Public Function GetDataSource(name As String) As ISHDataSource
            Dim ds As ISHDataSource = Nothing
            If name IsNot Nothing Then DataSources.TryGetValue(name, ds)
            Return ds
        End Function

    End Class

    Public Interface IElementsDataProvider
        ReadOnly Property Name As String
        ReadOnly Property ProvidedName As String
        ReadOnly Property ProvidedName2 As String
        ReadOnly Property ProvidedName3 As String
        Function PublishAll(Doc As XMLDocument.XMLDoc) As Integer
        Function PublishData(Doc As XMLDocument.XMLDoc) As Integer
        Function PublishData(data As IList) As Integer
        Function PublishData(data As IList, AbtId As Integer) As Integer
        Function QueryData(Doc As XMLDocument.XMLDoc) As Object
        ReadOnly Property SupportsPublishDataByData As Boolean
        ReadOnly Property SupportsPublishDataByDoc As Boolean
        ReadOnly Property SupportsPulishAll As Boolean
        ReadOnly Property SupportsQuery As Boolean
    End Interface

End Namespace
