' Stand-in for ArcMap (ArcMap can't be had here): its start.
Imports System.IO

Module Program
    ''' <summary>ArcMap.exe [map folder, default sample/ beside it] [manifest, default Config.esriaddinx in the current folder]</summary>
    <STAThread()>
    Sub Main(ByVal args As String())
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample"))
        Dim manifest As String = If(args.Length > 1, args(1), Path.Combine(Directory.GetCurrentDirectory(), "Config.esriaddinx"))
        Dim app As New ArcMapApplication
        app.OpenMap(folder)
        Application.Run(New MainWindow(app, manifest))
    End Sub
End Module
