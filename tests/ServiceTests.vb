''' <summary>
''' Install, uninstall, start and stop, from the window and the command line, with the stand-in
''' sc.exe, and the service program that runs the chosen EXE.
''' </summary>
Public Class ServiceTests
    Inherits ProgramTest

    ''' <summary>A window filled in for a service that runs the worker script.</summary>
    Private Function NewServiceForm(sName As String, bAutoRestart As Boolean) As frmMain
        ' NewServiceForm fills the same fields the Install button reads, so every test below
        ' starts from one known service definition and differs only in name and Auto Restart.
        Dim f As New frmMain
        f.txtServiceName.Text = sName
        f.txtDisplayNameOrTitle.Text = "Display of " & sName
        f.txtDescription.Text = "Description of " & sName
        f.lblFolder.Text = sFolder
        ' WorkerScript rewrites and marks executable worker.sh in this test's folder on each call;
        ' every run of it appends a line "pid args" to started.txt, which WaitForStarts reads.
        f.txtEXEToLoad.Text = WorkerScript()
        ' The tests split each started.txt line on spaces, so "one two" comes back as the two
        ' words after the pid.
        f.txtArgument.Text = "one two"
        f.chkAutoRestart.Checked = bAutoRestart
        f.cboPriority.Text = "BelowNormal"
        Return f
    End Function

    <Fact>
    Public Sub Install_WithASpaceInTheName_IsRefusedAndWritesNothing()
        ' A service name with a space is refused before anything is written, and the form marks
        ' the name box LightPink.
        Using f As frmMain = NewServiceForm("My Service", False)
            Raise(f.cmdInstall, "OnClick")
            Assert.Equal(Color.LightPink, f.txtServiceName.BackColor)
        End Using
        Assert.False(File.Exists(AppFile("My Service.ini")))
        Assert.False(File.Exists(Path.Combine(sFolder, "My Service.exe")))
        ' No services folder means sc.exe was never asked to create a service.
        Assert.False(Directory.Exists(sServices))
    End Sub

    <Fact>
    Public Sub Install_CreatesTheServiceWithItsNamesAndAccount()
        Using f As frmMain = NewServiceForm("Install_Service", False)
            ' With Log On As User checked, the account goes into the service's obj record, checked
            ' below.
            f.chkLogOnAsUser.Checked = True
            f.txtUserName.Text = "DOMAIN\worker"
            f.txtPassword.Text = "pw"
            Raise(f.cmdInstall, "OnClick")
            Assert.Equal("Install of Install_Service succeeded", f.lblStatus.Text)

            ' ServiceRecord reads the file sServices\name\option, so each option of the service is
            ' one file.
            Assert.Equal("Display of Install_Service", ServiceRecord("Install_Service", "DisplayName"))
            Assert.Equal("Description of Install_Service", ServiceRecord("Install_Service", "description"))
            Assert.Equal("DOMAIN\worker", ServiceRecord("Install_Service", "obj"))
            ' The binPath is the EXE written into the Folder, then a space, so arguments can
            ' follow it.
            Assert.StartsWith(sFolder & "\Install_Service.exe ", ServiceRecord("Install_Service", "binPath"))
            ' The installed EXE is a byte-for-byte copy of ServiceProgram.exe from the program's
            ' folder.
            Assert.Equal(File.ReadAllBytes(AppFile("ServiceProgram.exe")), File.ReadAllBytes(Path.Combine(sFolder, "Install_Service.exe")))
            ' The argument is kept in an INI named after the service, in the program's folder.
            Assert.Equal("one two", ReadIni("Settings", "Argument", "", AppFile("Install_Service.ini")))
            'The account's right to log on as a service is granted first.
            Assert.True(File.Exists(AppFile("SetRight.bat")))

            'A second install of the same name fails, and the label says why.
            Raise(f.cmdInstall, "OnClick")
            Assert.StartsWith("Install of Install_Service failed", f.lblStatus.Text)
            Assert.Contains("already exists", f.lblStatus.Text)
        End Using
        ' The service INI is in the program's folder, not in sFolder, and the constructor deletes
        ' only fixed file names, so each test removes its own.
        File.Delete(AppFile("Install_Service.ini"))
    End Sub

    <Fact>
    Public Sub StartRunsTheExeAtItsPriorityAndAgainAfterItEnds_StopEndsIt()
        Using f As frmMain = NewServiceForm("Start_Service", True)
            Raise(f.cmdInstall, "OnClick")
            Raise(f.cmdStart, "OnClick")
            Assert.Equal("Start of Start_Service succeeded", f.lblStatus.Text)
            ' The first started.txt line, e.g. "4321 one two", splits into {"4321", "one", "two"}:
            ' the pid, then the arguments.
            Dim sFirst() As String = WaitForStarts(1)(0).Split(" "c)
            Assert.Equal({"one", "two"}, sFirst.Skip(1).ToArray())
            Dim iPid As Integer = CInt(sFirst(0))
            Threading.Thread.Sleep(500)
            Assert.Equal(ProcessPriorityClass.BelowNormal, Process.GetProcessById(iPid).PriorityClass)

            'Auto Restart: the EXE comes back after it ends.
            Process.GetProcessById(iPid).Kill()
            ' If no second start appears within 20 seconds, WaitForStarts returns one line and
            ' index 1 throws, failing the test.
            Dim iSecond As Integer = CInt(WaitForStarts(2)(1).Split(" "c)(0))

            Raise(f.cmdStop, "OnClick")
            Assert.Equal("Stop of Start_Service succeeded", f.lblStatus.Text)
            Threading.Thread.Sleep(500)
            ' IsRunning is False both for an exited process and for a pid that no longer exists,
            ' where GetProcessById throws ArgumentException.
            Assert.False(IsRunning(iSecond))

            'Stopping what is not running fails.
            Raise(f.cmdStop, "OnClick")
            Assert.StartsWith("Stop of Start_Service failed", f.lblStatus.Text)
        End Using
        File.Delete(AppFile("Start_Service.ini"))
    End Sub

    <Fact>
    Public Sub WithoutAutoRestart_TheExeIsNotStartedAgain()
        Using f As frmMain = NewServiceForm("Once_Service", False)
            Raise(f.cmdInstall, "OnClick")
            Raise(f.cmdStart, "OnClick")
            ' The worker is killed as soon as its first start is seen.
            Process.GetProcessById(CInt(WaitForStarts(1)(0).Split(" "c)(0))).Kill()
            Threading.Thread.Sleep(2000)
            ' WaitForStarts(1) returns as soon as one line exists, so Assert.Single shows no
            ' restart was logged during the two seconds.
            Assert.Single(WaitForStarts(1))
            ' Stopping leaves nothing running; Dispose then deletes each service with sc.exe.
            Raise(f.cmdStop, "OnClick")
        End Using
        File.Delete(AppFile("Once_Service.ini"))
    End Sub

    <Fact>
    Public Sub UnInstall_DeletesTheService()
        Using f As frmMain = NewServiceForm("Gone_Service", False)
            Raise(f.cmdInstall, "OnClick")
            Raise(f.cmdUnInstall, "OnClick")
            Assert.Equal("UnInstall of Gone_Service succeeded", f.lblStatus.Text)
            Assert.False(Directory.Exists(Path.Combine(sServices, "Gone_Service")))

            Raise(f.cmdUnInstall, "OnClick")
            Assert.Contains("does not exist", f.lblStatus.Text)
        End Using
        File.Delete(AppFile("Gone_Service.ini"))
    End Sub

    <Fact>
    Public Sub StatusTick_ShowsTheStateOfTheServiceAndTheButtonsThatFit()
        Using f As frmMain = NewServiceForm("Status_Service", False)
            Raise(f.cmdInstall, "OnClick")
            ' Raise calls the protected OnTick through reflection, as the timer would.
            Raise(f.TimerForServices, "OnTick")
            Assert.Equal("Stopped", f.lblServiceStatus.Text)
            ' The order is Install, Start, Stop, UnInstall: an installed, stopped service allows
            ' only Start and UnInstall.
            Assert.Equal({False, True, False, True}, {f.cmdInstall.Enabled, f.cmdStart.Enabled, f.cmdStop.Enabled, f.cmdUnInstall.Enabled})

            Raise(f.cmdStart, "OnClick")
            Raise(f.TimerForServices, "OnTick")
            Assert.Equal("Running", f.lblServiceStatus.Text)
            Assert.Equal({False, False, True, True}, {f.cmdInstall.Enabled, f.cmdStart.Enabled, f.cmdStop.Enabled, f.cmdUnInstall.Enabled})

            ' The tick reads the name from the box, so an unknown name shows Not Installed.
            f.txtServiceName.Text = "No_Such_Service"
            Raise(f.TimerForServices, "OnTick")
            Assert.Equal("Not Installed", f.lblServiceStatus.Text)
            Assert.True(f.cmdInstall.Enabled)
            Assert.False(f.cmdUnInstall.Enabled)
        End Using
        ' ReturnServiceName turns a status into label text, e.g. StartPending becomes "Start
        ' Pending".
        Assert.Equal("Start Pending", modServices.ReturnServiceName(ServiceControllerStatus.StartPending))
        Assert.Equal("Stopped", modServices.ReturnServiceName(ServiceControllerStatus.Stopped))
        File.Delete(AppFile("Status_Service.ini"))
    End Sub

    <Fact>
    Public Sub CommandLine_InstallStart_RunsBothInOrderAndCloses()
        ' The command line takes its service settings from the program's settings INI rather than
        ' from the window.
        WriteIni("Settings", "ServiceName", "Line_Service", gsIniFilePath)
        WriteIni("Settings", "Folder", sFolder, gsIniFilePath)
        WriteIni("Settings", "ExeToLoad", WorkerScript(), gsIniFilePath)
        WriteIni("Settings", "Argument", "from the command line", gsIniFilePath)
        ' The program runs under mono with the verbs install and start, in that order.
        Dim oProgram As Process = Process.Start("mono", """" & AppFile("InstallService.exe") & """ install start")
        ' Exiting within 60 seconds shows the program closes by itself after the verbs.
        Assert.True(oProgram.WaitForExit(60000))

        Assert.True(Directory.Exists(Path.Combine(sServices, "Line_Service")))
        ' The argument from the INI reaches the worker after its pid.
        Assert.EndsWith(" from the command line", WaitForStarts(1)(0))
        File.Delete(AppFile("Line_Service.ini"))
    End Sub

End Class
