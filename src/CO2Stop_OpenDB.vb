' Opens the Access database file installed next to the add-in's assembly by passing its path to
' the Windows shell, after showing a notice and then the resolved path in message boxes.
Imports System.Diagnostics


Public Class CO2Stop_OpenDB
    Inherits ESRI.ArcGIS.Desktop.AddIns.Button

    Private Const lpwindowname = "Microsoft Access - CO2Stop_DataInterrogationSystem : Database (Access 2002 - 2003 file format)"
    Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As Long) As Long
    Private Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As Long, ByVal nCmdShow As Long) As Long
    Sub New()

    End Sub
    Protected Overrides Sub OnClick()
        Try
            MsgBox("This is the latest version", MsgBoxStyle.ApplicationModal)


            Dim AccessDBPath As String = ""
            ' The path comes from the add-in's folder, where the database is installed beside
            ' the DLL. If the file is absent there, Start throws and the catch shows the error.
            Dim addInFolder As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            AccessDBPath = String.Concat(addInFolder, "\CO2Stop_DataInterrogationSystem.mdb")
            MsgBox(AccessDBPath)
            ' With UseShellExecute set, the shell starts whatever program is registered for the
            ' file type; disposing the Process afterwards frees only the handle and leaves that
            ' program running.
            Using job = New Process()
                With job.StartInfo
                    .FileName = AccessDBPath
                    .UseShellExecute = True
                End With
                job.Start()
            End Using

        Catch ex As Exception
            ' Any failure, such as a missing file or no registered program, is shown as the full
            ' exception text.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Protected Overrides Sub OnUpdate()

    End Sub
End Class
