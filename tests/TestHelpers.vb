'The tests share the program's folder, its INI files and one window system: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts without the program's INI files and error log, with a folder of its own for
''' the service EXE and the stand-in sc.exe's services.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    ''' <summary>The folder of InstallService.exe, where it keeps its INI files and error log.</summary>
    Protected ReadOnly sAppFolder As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
    ''' <summary>The Folder of the form: where the service EXE is written.</summary>
    Protected ReadOnly sFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>The folder in which the stand-in sc.exe keeps each service.</summary>
    Protected ReadOnly sServices As String = Path.Combine(sFolder, "services")

    Protected Sub New()
        For Each sFile As String In {"InstallService_Settings.ini", "Settings.ini", "InstallService_ErrorLog.txt", "SetRight.bat"}
            File.Delete(Path.Combine(sAppFolder, sFile))
        Next
        Directory.CreateDirectory(sFolder)
        Environment.SetEnvironmentVariable("SC_SERVICES_DIR", sServices)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        'No service or file of a test stays behind.
        If Directory.Exists(sServices) Then
            For Each sService As String In Directory.GetDirectories(sServices)
                Process.Start("sc.exe", "delete " & Path.GetFileName(sService)).WaitForExit()
            Next
        End If
        Directory.Delete(sFolder, True)
    End Sub

    ''' <summary>Raises an event of a control as a user would, e.g. Raise(f.cmdSave, "OnClick").</summary>
    Protected Shared Sub Raise(oControl As Object, sMethod As String)
        oControl.GetType().GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(EventArgs)}, Nothing).Invoke(oControl, {EventArgs.Empty})
    End Sub

    Protected Function AppFile(sName As String) As String
        Return Path.Combine(sAppFolder, sName)
    End Function

    Protected Function ErrorLog() As String
        Return If(File.Exists(AppFile("InstallService_ErrorLog.txt")), File.ReadAllText(AppFile("InstallService_ErrorLog.txt")), "")
    End Function

    ''' <summary>What the stand-in sc.exe keeps of a service's option, e.g. DisplayName.</summary>
    Protected Function ServiceRecord(sName As String, sOption As String) As String
        Return File.ReadAllText(Path.Combine(sServices, sName, sOption))
    End Function

    ''' <summary>
    ''' A program for the service to run: each start adds "pid arguments" to a line of started.txt.
    ''' </summary>
    Protected Function WorkerScript() As String
        Dim sScript As String = Path.Combine(sFolder, "worker.sh")
        File.WriteAllText(sScript, "#!/bin/sh" & vbLf & "echo ""$$ $*"" >> '" & sFolder & "/started.txt'" & vbLf & "exec sleep 600" & vbLf)
        Process.Start("chmod", "+x " & sScript).WaitForExit()
        Return sScript
    End Function

    ''' <summary>The lines of started.txt once there are iCount of them (within 20 seconds).</summary>
    Protected Function WaitForStarts(iCount As Integer) As String()
        Dim sFile As String = Path.Combine(sFolder, "started.txt")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < 20000
            If File.Exists(sFile) AndAlso File.ReadAllLines(sFile).Length >= iCount Then Return File.ReadAllLines(sFile)
            Threading.Thread.Sleep(100)
        Loop
        Return If(File.Exists(sFile), File.ReadAllLines(sFile), {})
    End Function

    Protected Shared Function IsRunning(iPid As Integer) As Boolean
        Try
            Return Not Process.GetProcessById(iPid).HasExited
        Catch ex As ArgumentException
            Return False
        End Try
    End Function

End Class
