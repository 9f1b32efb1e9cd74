''' <summary>
''' The service program: Install copies it as &lt;Folder&gt;\&lt;service name&gt;.exe and hands it the
''' service's INI as its argument (binPath). When the service starts it runs ExeToLoad with
''' Argument at Priority, starts it again whenever it exits while AutoRestart is set, and ends it
''' when the service stops.
''' </summary>
Friend Class ServiceProgram
    Inherits ServiceBase

    'Generic error handler.
    Dim msModuleName As String = "ServiceProgram"
    Private sPathOfMyServiceINI As String = ""
    Private WithEvents MyProcess As Process
    Private bStopping As Boolean = False

    Shared Sub Main(ByVal args() As String)
        Dim oService As New ServiceProgram
        If args.Length > 0 Then oService.sPathOfMyServiceINI = args(0)
        ServiceBase.Run(oService)
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        bStopping = False
        StartMyProcess()
    End Sub

    Protected Overrides Sub OnStop()
        '***************************************************************************
        'Routine Name   : OnStop
        'Abstract       : End the program when the service stops.
        '***************************************************************************
        bStopping = True
        Try
            If MyProcess IsNot Nothing AndAlso Not MyProcess.HasExited Then MyProcess.Kill()
        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "OnStop", ex.Message, Erl)
        End Try
    End Sub

    Private Sub StartMyProcess()
        '***************************************************************************
        'Routine Name   : StartMyProcess
        'Abstract       : Run ExeToLoad with Argument at Priority, as the INI says.
        '***************************************************************************
        Try
            Dim processInfo As New ProcessStartInfo(ReadIni("Settings", "ExeToLoad", "", sPathOfMyServiceINI), ReadIni("Settings", "Argument", "", sPathOfMyServiceINI))
            processInfo.UseShellExecute = False
            MyProcess = New Process()
            MyProcess.StartInfo = processInfo
            MyProcess.EnableRaisingEvents = True
            MyProcess.Start()
            MyProcess.PriorityClass = [Enum].Parse(GetType(ProcessPriorityClass), ReadIni("Settings", "Priority", "Normal", sPathOfMyServiceINI))
        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "StartMyProcess", ex.Message, Erl)
        End Try
    End Sub

    Private Sub MyProcess_Exited(sender As Object, e As System.EventArgs) Handles MyProcess.Exited
        'Start it again unless the service is stopping.
        If Not bStopping AndAlso ReadIni("Settings", "AutoRestart", CStr(False), sPathOfMyServiceINI) Then
            StartMyProcess()
        End If
    End Sub

End Class
