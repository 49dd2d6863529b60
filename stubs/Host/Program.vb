' Stand-in for the host program: its start. Arguments: [path of GarlaRen.dll] [drawing file].
Namespace HostStandIn

    Public Class Program

        <STAThread>
        Public Shared Sub Main(args As String())
            Application.EnableVisualStyles()
            ' An error in an event handler is shown and the program goes on, as the host does on .NET.
            AddHandler Application.ThreadException, Sub(s, e) ISH.LogHandler.ShowError(GetType(Program), "Unerwarteter Fehler.", e.Exception)
            Dim drawing As ISH.XMLStructure.XMLDocument.XMLDoc = Nothing
            If args.Length > 1 Then drawing = ISH.XMLStructure.XMLDocument.XMLDoc.Load(args(1))
            Dim host As New HostProgram(If(args.Length > 0, args(0), Nothing), drawing)
            Try
                host.Start()
            Catch ex As Exception
                ISH.LogHandler.ShowError(GetType(Program), "Das Plug-in konnte nicht gestartet werden.", ex)
                Console.Error.WriteLine(ex.ToString())
            End Try
            Application.Run(host.MainForm)
        End Sub

    End Class

End Namespace
