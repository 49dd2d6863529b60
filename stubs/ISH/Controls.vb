' Stand-in for the host: the host's help provider (namespace ISH.BLL).
Namespace ISH.BLL

    Public Class ISHHelpProvider
        Inherits HelpProvider

        ''' <summary>The help file of a plug-in: its assembly's name with .chm, beside the assembly.</summary>
        Public Sub InitializeHelpNamespaceFromType(t As Type)
            HelpNamespace = IO.Path.ChangeExtension(t.Assembly.Location, ".chm")
        End Sub

    End Class

End Namespace
