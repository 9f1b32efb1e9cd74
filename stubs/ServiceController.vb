' Stand-in for Windows' System.ServiceProcess.ServiceController, which Mono does not implement on
' Linux: just what InstallService calls. A service is what stubs/sc.exe keeps of it, a folder
' under $SC_SERVICES_DIR (default /tmp/sc.exe-services), Running while the process in its lock
' file runs.
Namespace System.ServiceProcess

    ''' <summary>
    ''' The states of a service, with Windows' values.
    ''' </summary>
    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    ''' <summary>
    ''' One service on this machine, by name.
    ''' </summary>
    Public Class ServiceController
        Inherits System.ComponentModel.Component

        Private msServiceName As String = ""

        Public Sub New(ByVal sName As String, ByVal sMachineName As String)
            'Windows refuses an empty name here, before any service is asked for.
            If sName = "" Then Throw New ArgumentException("Invalid value '' for parameter 'name'.")
            msServiceName = sName
        End Sub

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                '***************************************************************************
                'Routine Name   : Status
                'Abstract       : Running while the service's process runs, else Stopped.
                '                 A service that sc.exe does not hold throws, as on Windows.
                '***************************************************************************
                Dim sServices As String = Environment.GetEnvironmentVariable("SC_SERVICES_DIR")
                If sServices = "" Then sServices = "/tmp/sc.exe-services"
                Dim sService As String = Path.Combine(sServices, msServiceName)
                If Not Directory.Exists(sService) Then
                    Throw New InvalidOperationException("Service " & msServiceName & " was not found on computer '.'.")
                End If
                Try
                    'The state in /proc; an ended process that is not yet reaped (Z) is not running.
                    Dim sStat As String = File.ReadAllText("/proc/" & CInt(File.ReadAllText(Path.Combine(sService, "lock")).Trim) & "/stat")
                    If sStat.Substring(sStat.LastIndexOf(")") + 2, 1) <> "Z" Then
                        Return ServiceControllerStatus.Running
                    End If
                Catch ex As Exception
                    'No lock file, or its process is gone.
                End Try
                Return ServiceControllerStatus.Stopped
            End Get
        End Property

    End Class

End Namespace
