' Stand-in for the host: the drawing (CAD) side of the host - drawing elements with RKV id and trade,
' the open document with its selection, and the key provider that finds elements by trade.
Imports ISH.ISH2DEngine.ISHGraphObjects

Namespace ISH.ISH2DEngine.ISHGraphObjects

    ''' <summary>One drawing element: its RKV id (22 characters) and its trade (Gewerk).</summary>
    Public Class ISHGBase

        Public Property RKVId As String
        Public Property GewerkID As Integer

        Public Sub New(rkvId As String, gewerkId As Integer)
            Me.RKVId = rkvId
            Me.GewerkID = gewerkId
        End Sub

    End Class

End Namespace

Namespace ISH.XMLStructure.XMLDocument

    ''' <summary>An open drawing: its elements and the current selection.</summary>
    Public Class XMLDoc

        Public ReadOnly Property GraphDoc As New GraphDocument()
        Public ReadOnly Property Selection As New ISH.ISHCollections.ISHHashArrayList()

        ''' <summary>Raised when the selection changes (by the user or by ZoomToElement).</summary>
        Public Event SelectionChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(elements As IEnumerable(Of ISHGBase))
            GraphDoc.GraphObjects.AddRange(elements)
        End Sub

        ''' <summary>Reads a drawing file: one element a line, "RKV-id trade" (blank lines and lines starting with # are skipped).</summary>
        Public Shared Function Load(path As String) As XMLDoc
            Dim doc As New XMLDoc()
            For Each line As String In IO.File.ReadAllLines(path)
                line = line.Trim()
                If line = "" OrElse line.StartsWith("#") Then Continue For
                Dim parts() As String = line.Split(New Char() {" "c, vbTab(0), ";"c}, StringSplitOptions.RemoveEmptyEntries)
                doc.GraphDoc.GraphObjects.Add(New ISHGBase(parts(0), CInt(parts(1))))
            Next
            Return doc
        End Function

        ''' <summary>Selects the elements with these RKV ids (unknown ids are ignored).</summary>
        Public Sub SelectElements(rkvIds As IEnumerable(Of String))
            Dim ids As New List(Of String)(rkvIds)
            Selection.Clear()
            For Each g As ISHGBase In GraphDoc.GraphObjects
                If ids.Contains(g.RKVId) Then Selection.Add(g)
            Next
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

    End Class

    Public Class GraphDocument
        Public ReadOnly Property GraphObjects As New List(Of ISHGBase)
    End Class

End Namespace

Namespace ISH.BLL.Common

    ''' <summary>Finds elements of the open drawing (XMLProject.ActiveProject.ActiveDocument) by trade.</summary>
    Public Class ObjectKeyProvider

        ''' <summary>Trades. 120 holds the parking-management objects, 188 the parking objects;
        ''' the plug-in looks for both under either pair of names.</summary>
        Public Enum GewerkIds
            Bauteile = 120
            Ausstattung = 188
            P_Sonstige = 120
            Fluchtweg = 188
        End Enum

        Private Shared ReadOnly Property Doc As ISH.XMLStructure.XMLDocument.XMLDoc
            Get
                Return ISH.XMLStructure.XMLProject.ActiveProject.ActiveDocument
            End Get
        End Property

        Public Shared Function GetGObjsByGewerkId(id As GewerkIds) As ArrayList
            Dim result As New ArrayList()
            If Doc Is Nothing Then Return result
            For Each g As ISHGBase In Doc.GraphDoc.GraphObjects
                If g.GewerkID = CInt(id) Then result.Add(g)
            Next
            Return result
        End Function

        ''' <summary>The selected elements of that trade; Nothing when none is selected.</summary>
        Public Shared Function GetFromSelectionByGewerkId(id As GewerkIds) As ArrayList
            If Doc Is Nothing Then Return Nothing
            Dim result As New ArrayList()
            For Each g As ISHGBase In Doc.Selection
                If g.GewerkID = CInt(id) Then result.Add(g)
            Next
            If result.Count = 0 Then Return Nothing
            Return result
        End Function

    End Class

    Public Class FMCommon

        ''' <summary>Shows an element: it becomes the drawing's selection.</summary>
        Public Shared Sub ZoomToElement(rkvId As String, manager As ISH.PlugInLib.PlugInManager, category As String)
            Dim d As ISH.XMLStructure.XMLDocument.XMLDoc = ISH.XMLStructure.XMLProject.ActiveProject.ActiveDocument
            If d IsNot Nothing Then d.SelectElements(New String() {rkvId})
        End Sub

    End Class

End Namespace
