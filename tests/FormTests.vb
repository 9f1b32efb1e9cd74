''' <summary>
''' The jobs of the window, through its own controls and handlers.
''' </summary>
Public Class FormTests
    Inherits ProgramTest

    <Fact>
    Public Sub Start_OpensTheTitledWindowFilledFromTheSettingsFiles()
        ' These are written before the form is built, because the form reads its settings while it
        ' starts.
        WriteIni("Settings", "ServiceName", "Worker_Service", gsIniFilePath)
        WriteIni("Settings", "Folder", sFolder, gsIniFilePath)
        WriteIni("Settings", "Description", "", gsIniFilePath)
        WriteIni("Settings", "Priority", "AboveNormal", gsIniFilePath)
        ' Description is empty in the main INI, so the text must come from this key in
        ' Settings.ini.
        WriteIni("Settings", "gsServiceControlDescription", "From the defaults", AppFile("Settings.ini"))
        Using f As New frmMain
            ' Every toolbar button must have its image.
            For Each oButton As ToolStripButton In {f.cmdLoad, f.cmdSave, f.cmdHelp, f.ToolStripButton1, f.cmdUnInstall, f.cmdInstall, f.cmdStop, f.cmdStart}
                Assert.NotNull(oButton.Image)
            Next
            Assert.NotNull(f.Icon)
            Dim bPolling As Boolean = False
            'Under the test runner's arguments the window closes at the end of its start.
            AddHandler f.FormClosing, Sub() bPolling = f.TimerForServices.Enabled
            f.Show()

            ' The title is the program name, ", v." and the assembly's full version.
            Assert.Equal("InstallService, v." & GetType(frmMain).Assembly.GetName().Version.ToString, f.Text)
            Assert.Equal("Worker_Service", f.txtServiceName.Text)
            Assert.Equal(sFolder, f.lblFolder.Text)
            Assert.Equal("From the defaults", f.txtDescription.Text)
            Assert.Equal("AboveNormal", f.cboPriority.Text)
            Assert.True(bPolling)
        End Using
    End Sub

    <Fact>
    Public Sub SaveThenLoad_BringsEveryFieldBackWithThePasswordEncrypted()
        ' Save and Load use two separate forms, so the values must come back from the file, not
        ' from controls left over from the save.
        Using f As New frmMain
            f.txtEXEToLoad.Text = "C:\Apps\Worker.exe"
            f.lblFolder.Text = "C:\Apps"
            f.txtArgument.Text = "-quiet"
            f.txtServiceName.Text = "Worker_Service"
            f.txtDisplayNameOrTitle.Text = "Worker Service"
            f.txtDescription.Text = "Does the work"
            f.chkLogOnAsUser.Checked = True
            f.txtUserName.Text = "DOMAIN\worker"
            f.txtPassword.Text = "Secret=1;"
            f.chkAutoRestart.Checked = True
            f.cboPriority.Text = "High"
            Raise(f.cmdSave, "OnClick")
        End Using
        Dim sSaved As String = File.ReadAllText(gsIniFilePath)
        Assert.Contains("DisplayName=Worker Service", sSaved)
        ' The password must not be stored as plain text, while other fields such as DisplayName
        ' are.
        Assert.DoesNotContain("Secret", sSaved)

        Using f As New frmMain
            Raise(f.cmdLoad, "OnClick")
            Assert.Equal("C:\Apps\Worker.exe", f.txtEXEToLoad.Text)
            Assert.Equal("C:\Apps", f.lblFolder.Text)
            Assert.Equal("-quiet", f.txtArgument.Text)
            Assert.Equal("Worker_Service", f.txtServiceName.Text)
            Assert.Equal("Worker Service", f.txtDisplayNameOrTitle.Text)
            Assert.Equal("Does the work", f.txtDescription.Text)
            Assert.True(f.chkLogOnAsUser.Checked)
            Assert.Equal("DOMAIN\worker", f.txtUserName.Text)
            ' The password comes back whole, including its "=" and ";".
            Assert.Equal("Secret=1;", f.txtPassword.Text)
            Assert.True(f.chkAutoRestart.Checked)
            Assert.Equal("High", f.cboPriority.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ServiceIni_IsSavedAndLoadedUnderTheTypedName()
        Using f As New frmMain
            f.txtServiceName.Text = "Ini_Service"
            f.txtEXEToLoad.Text = "/opt/worker"
            f.txtArgument.Text = "--once"
            f.chkAutoRestart.Checked = True
            f.cboPriority.Text = "BelowNormal"
            f.txtPassword.Text = "pw"
            Raise(f.cmdSaveServiceINI, "OnClick")
        End Using
        ' The service INI is named after the typed service name and written beside the program.
        Assert.True(File.Exists(AppFile("Ini_Service.ini")))
        Assert.DoesNotContain("=pw", File.ReadAllText(AppFile("Ini_Service.ini")))

        Using f As New frmMain
            'Load Service INI is enabled only while a name is typed.
            Raise(f.TimerSave, "OnTick")
            Assert.False(f.cmdLoadServiceINI.Enabled)
            f.txtServiceName.Text = "Ini_Service"
            Raise(f.TimerSave, "OnTick")
            Assert.True(f.cmdLoadServiceINI.Enabled)

            Raise(f.cmdLoadServiceINI, "OnClick")
            Assert.Equal("/opt/worker", f.txtEXEToLoad.Text)
            Assert.Equal("--once", f.txtArgument.Text)
            Assert.True(f.chkAutoRestart.Checked)
            Assert.Equal("BelowNormal", f.cboPriority.Text)
            Assert.Equal("pw", f.txtPassword.Text)
        End Using
        ' The file lies beside the program, where other tests would see it, so it is removed.
        File.Delete(AppFile("Ini_Service.ini"))
    End Sub

    <Fact>
    Public Sub PickTheExe_NamesTheServiceAfterIt()
        Dim sExe As String = Path.Combine(sFolder, "Worker.exe")
        File.WriteAllText(sExe, "")
        Using f As New frmMain
            ' The dialog must be armed before the click, because the dialog is modal and Raise
            ' does not return until it closes.
            AnswerFileDialog(sExe)
            Raise(f.cmdExeToLoad, "OnClick")
            Assert.Equal(sExe, f.txtEXEToLoad.Text)
            ' The names are derived from the file name: "Worker.exe" gives "Worker_Service" and
            ' "Worker Service".
            Assert.Equal("Worker_Service", f.txtServiceName.Text)
            Assert.Equal("Worker Service", f.txtDisplayNameOrTitle.Text)
        End Using
    End Sub

    ''' <summary>Types sFile into the next file dialog once it is open, and clicks Open or Save.</summary>
    Private Shared Sub AnswerFileDialog(sFile As String)
        ' The one-second delay lets the dialog open; the first step disables the timer so that it
        ' acts only once.
        Dim oTimer As New Timer With {.Interval = 1000, .Enabled = True}
        AddHandler oTimer.Tick, Sub()
                                    oTimer.Enabled = False
                                    Dim oDialog As Control() = AllControls(Application.OpenForms(0)).ToArray()
                                    ' The editable file-name box is the combo box with DropDown
                                    ' style.
                                    oDialog.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                                    oDialog.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                                End Sub
    End Sub

    ''' <summary>
    ''' Controls are yielded depth first, each parent before its children, so controls nested in
    ''' panels are found too.
    ''' </summary>
    Private Shared Iterator Function AllControls(oParent As Control) As IEnumerable(Of Control)
        For Each oControl As Control In oParent.Controls
            Yield oControl
            For Each oChild As Control In AllControls(oControl)
                Yield oChild
            Next
        Next
    End Function

    <Fact>
    Public Sub PasswordLabel_DoubleClickShowsThenHidesThePassword()
        Using f As New frmMain
            Raise(f.lblPasswordLabel, "OnDoubleClick")
            ' Nothing here is the Char with code 0, which means no masking character, so the
            ' password shows plainly.
            Assert.Equal(Nothing, f.txtPassword.PasswordChar)
            Raise(f.lblPasswordLabel, "OnDoubleClick")
            Assert.Equal("*"c, f.txtPassword.PasswordChar)
        End Using
    End Sub

    <Fact>
    Public Sub CurrentUserButton_FillsTheUserName()
        'The user that the program's start puts on its thread.
        Threading.Thread.CurrentPrincipal = New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent())
        Using f As New frmMain
            Raise(f.cmdUser, "OnClick")
            ' EndsWith allows a domain prefix such as "DOMAIN\" before the user name.
            Assert.EndsWith(Environment.UserName, f.txtUserName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RunAsUser_AloneEnablesTheUserBox()
        Using f As New frmMain
            f.chkLogOnAsUser.Checked = True
            Assert.True(f.GroupBoxUser.Enabled)
            ' Ticking Run As System must disable the user box even though Run As User was ticked
            ' first.
            f.chkLogOnAsSystem.Checked = True
            Assert.False(f.GroupBoxUser.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Base64Tools_WidenTheWindowAndRoundTripAFileByteForByte()
        Using f As New frmMain
            Raise(f.cmdB64, "OnClick")
            ' The Base64 button toggles the width between 1188 and 505.
            Assert.Equal(1188, f.Width)
            Raise(f.cmdB64, "OnClick")
            Assert.Equal(505, f.Width)
        End Using
        ' The 300 bytes run 0 to 255 and then 0 to 43, so every byte value, including those that
        ' are not text, goes through the round trip.
        Dim bData(299) As Byte
        For i As Integer = 0 To bData.Length - 1
            bData(i) = CByte(i Mod 256)
        Next
        File.WriteAllBytes(Path.Combine(sFolder, "in.bin"), bData)
        Using f As New frmMain
            AnswerFileDialog(Path.Combine(sFolder, "in.bin"))
            Raise(f.cmdBase64, "OnClick")
            Assert.Equal(Convert.ToBase64String(bData), f.txtBase64.Text)
            ' The second dialog is armed separately, just before its own click.
            AnswerFileDialog(Path.Combine(sFolder, "out.bin"))
            Raise(f.cmdBase64ToBinary, "OnClick")
        End Using
        Assert.Equal(bData, File.ReadAllBytes(Path.Combine(sFolder, "out.bin")))
        'Text that is no Base64 writes nothing.
        Assert.False(modProgram.Base64ToBinaryFile("not base64!", Path.Combine(sFolder, "bad.bin")))
        Assert.False(File.Exists(Path.Combine(sFolder, "bad.bin")))
    End Sub

    <Fact>
    Public Sub ServicesButton_RunsTheServicesConsole()
        Using f As New frmMain
            Raise(f.ToolStripButton1, "OnClick")
        End Using
        'Windows' console is not here: the attempt to run it is what the log shows.
        Assert.Contains("RunMyProcess", ErrorLog())
        ' ErrorLog() from the base class returns the log text; the failed launch must name the
        ' routine and mmc.exe.
        Assert.Contains("mmc.exe", ErrorLog())
    End Sub

    <Fact>
    Public Sub Help_OpensTheHelpDialogOverTheWindow()
        Using f As New frmMain
            Dim sHelp As String = ""
            ' Help opens modally, so this timer reads and closes it; the text is kept only when
            ' the dialog's owner is this form, otherwise sHelp stays "" and the check below fails.
            Dim oTimer As New Timer With {.Interval = 500, .Enabled = True}
            AddHandler oTimer.Tick, Sub()
                                        oTimer.Enabled = False
                                        Dim oHelp As frmHelp = Application.OpenForms.OfType(Of frmHelp).Single()
                                        If oHelp.Owner Is f Then sHelp = oHelp.txtHelp.Text
                                        oHelp.Close()
                                    End Sub
            Raise(f.cmdHelp, "OnClick")
            Assert.Contains("installandstart", sHelp)
        End Using
    End Sub

    <Fact>
    Public Sub AFailure_IsWrittenToTheErrorLog()
        ' A value that is neither True nor False makes loading fail, and the failure must be
        ' logged under cmdLoad_Click.
        WriteIni("Settings", "LogOnAsUser", "maybe", gsIniFilePath)
        Using f As New frmMain
            Raise(f.cmdLoad, "OnClick")
        End Using
        Assert.Contains("Routine: cmdLoad_Click", ErrorLog())
    End Sub

End Class
