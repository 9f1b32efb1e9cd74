Imports System.ServiceProcess
Imports System.IO
Imports InstallService.modServices

''' <summary>
''' Main window. It edits one service's settings and keeps them in the main INI (gsIniFilePath) and
''' in a per-service INI named after the service. Install, uninstall, start and stop go through
''' modServices, and a one-second timer keeps the status and buttons current.
''' </summary>
Public Class frmMain
    'Generic error handler.
    Dim msModuleName As String = "frmMain"
    ''' <summary>
    ''' Path of the per-service INI, "&lt;app folder&gt;\&lt;service name&gt;.ini". It stays empty
    ''' until cmdLoad_Click, install, Load or Save Service INI sets it, and WriteAllIniValuesForService
    ''' writes wherever it points.
    ''' </summary>
    Private sPathOfMyServiceINI As String = ""

    ''' <summary>
    ''' True while the form is widened to show the Base64 controls.
    ''' </summary>
    Private bShowBase64 As Boolean = False

    ''' <summary>
    ''' Returns True only when no check failed, and an exception also leaves False. A failing box
    ''' turns pink and shows its hint, and a passing one is reset, so repeat calls clear earlier
    ''' marks.
    ''' </summary>
    Private Function ValidateControls() As Boolean
        '***************************************************************************
        'Routine Name   : ValidateControls
        'Abstract       : Verify values put into edit boxes.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description
        'Return         : True if all good
        '***************************************************************************

        'Assume error
        ValidateControls = False

        Try
            Dim iErrors As Integer = 0

            'Check these things.
            'Service names with a space cannot be used with sc.exe. Apparently this is a bug in Windows Server 2008 R2.
            If txtServiceName.Text.Contains(" ") = True Then
                iErrors += 1
                txtServiceName.BackColor = Color.LightPink
                lblNoSpacesInName.Visible = True
            Else
                txtServiceName.BackColor = SystemColors.Window
                lblNoSpacesInName.Visible = False
            End If

            If iErrors = 0 Then
                ValidateControls = True
            End If

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "ValidateControls", ex.Message, Erl)
        End Try

    End Function

    ''' <summary>
    ''' MyLabel is late-bound, so any object with Text, BackColor and Invalidate works, and it
    ''' defaults to lblStatus. Returns False only when an exception was logged.
    ''' </summary>
    Public Function SetStatus(ByVal sText As String, Optional ByVal cBackColor As System.Drawing.Color = Nothing, Optional ByVal MyLabel As Object = Nothing) As Boolean
        '***************************************************************************
        'Routine Name   : SetStatus
        'Abstract       : Sets the status text and backcolor
        'Inputs         :
        '   Name            Type            Description
        '   sText           String          The text to show on the Status Bar
        '   cBackColor      Color           The backcolor you want the label to be
        '   MyLabel         Label           Optional, if passed, this is the label that we will modify.

        'Outputs        :
        '   Name            Type            Description
        'Return         : True if all good.  False if not.
        '***************************************************************************

        'Assume fail
        SetStatus = False

        Try
            If MyLabel Is Nothing Then
                MyLabel = lblStatus
            End If
            MyLabel.Text = sText
            ' An omitted colour arrives as Color.Empty, which maps to ButtonFace.
            If cBackColor = Nothing Then
                MyLabel.BackColor = SystemColors.ButtonFace
            Else
                MyLabel.BackColor = cBackColor
            End If
            MyLabel.Invalidate()
            ' Repaints at once so the text shows even while the caller keeps the UI thread busy.
            Me.Refresh()

            SetStatus = True

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "SetStatus", ex.Message, Erl)
        End Try
    End Function

    Private Sub cmdB64_Click(sender As Object, e As System.EventArgs) Handles cmdB64.Click
        '***************************************************************************
        'Routine Name   : cmdB64_Click
        'Abstract       :
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        'Is this bigger?
        If bShowBase64 = True Then
            ' At 505 the Base64 controls, placed from x 553, fall outside the form; 1188 shows
            ' them.
            Me.Width = 505
            bShowBase64 = False
        Else
            Me.Width = 1188
            bShowBase64 = True
        End If


    End Sub

    ''' <summary>
    ''' Settings load before Show, so the form appears filled in. Status polling starts only after
    ''' the load, so its first tick sees the loaded name.
    ''' </summary>
    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '***************************************************************************
        'Routine Name   : frmMain_Load
        'Abstract       :
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            'Get what we can from the INI files.
            cmdLoad_Click(Nothing, Nothing)
            Me.Show()

            'Set my title bar
            Me.Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString

            ' Ticks every second (designer interval 1000).
            TimerForServices.Enabled = True


            Me.Refresh()

            '####################################################################
            'Are we being asked to install and start a service from the command line?
            If My.Application.CommandLineArgs.Count > 0 Then
                Me.Refresh()
                ' Arguments run in the order given and match without regard to case, and unknown
                ' ones are skipped. So "install start" does the same as "INSTALLANDSTART". Each
                ' action finishes before the next begins.
                For Each Argument As String In My.Application.CommandLineArgs
                    'Select case to see if we have a valid argument.
                    Select Case Argument.ToUpper
                        Case "INSTALL"
                            Call cmdInstall_Click(Nothing, Nothing)
                        Case "UNINSTALL"
                            Call cmdUnInstall_Click(Nothing, Nothing)
                        Case "START"
                            Call cmdStart_Click(Nothing, Nothing)
                        Case "STOP"
                            Call cmdStop_Click(Nothing, Nothing)
                        Case "INSTALLANDSTART"
                            Call cmdInstall_Click(Nothing, Nothing)
                            Call cmdStart_Click(Nothing, Nothing)
                    End Select

                    ' Repaints so the status set by each action shows before the next one runs.
                    Me.Refresh()
                Next
                ' Closes only when arguments were given, so a command-line run ends without user
                ' input. Without arguments the form stays open.
                Me.Close()
            End If

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "frmMain_Load", ex.Message, Erl)
        End Try

    End Sub

    Private Sub ValidateInputs()
        '***************************************************************************
        'Routine Name   : ValidateInputs
        'Abstract       : Make sure the user didn't muck around with am empty INI file.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            ' This fallback reads its own gsServiceControl* key names.
            Dim sPathOfIniFile As String = My.Application.Info.DirectoryPath & "\Settings.ini"

            'Get from the INI setting if values are blank.
            If txtServiceName.Text = "" Then
                txtServiceName.Text = ReadIni("Settings", "gsServiceControlServiceName", "", sPathOfIniFile)
            End If

            If txtDisplayNameOrTitle.Text = "" Then
                txtDisplayNameOrTitle.Text = ReadIni("Settings", "gsServiceControlDisplayName", "", sPathOfIniFile)
            End If

            If txtDescription.Text = "" Then
                txtDescription.Text = ReadIni("Settings", "gsServiceControlDescription", "", sPathOfIniFile)
            End If

            If txtUserName.Text = "" Then
                txtUserName.Text = ReadIni("Settings", "gsServiceControlUsername", "", sPathOfIniFile)
            End If
            If txtPassword.Text = "" Then
                ' Stored encrypted like the Password key and decrypted before it reaches the box.
                txtPassword.Text = modProgram.DecryptString(ReadIni("Settings", "gsServiceControlUserPassword", "", sPathOfIniFile))
            End If

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdLoad_Click", ex.Message, Erl)
        End Try

    End Sub

    Private Sub CheckStatusOfService()
        '***************************************************************************
        'Routine Name   : CheckStatusOfService
        'Abstract       : Checks the status of a service and updates the status bar as well as buttons.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        Dim service As System.ServiceProcess.ServiceController = Nothing
        Try
            ' A name that matches no service does not fail here. Reading Status throws instead,
            ' and the catch reports Not Installed.
            service = New System.ServiceProcess.ServiceController(txtServiceName.Text, My.Computer.Name)
            ' Stopped and Running overwrite this text; other states such as StartPending keep it.
            lblServiceStatus.Text = modServices.ReturnServiceName(service.Status)

            'Set this thing in the status bar.
            Select Case service.Status
                Case ServiceControllerStatus.Stopped
                    lblServiceStatus.Text = "Stopped"
                    lblServiceStatus.BackColor = Color.LightPink
                    cmdInstall.Enabled = False
                    cmdStart.Enabled = True
                    cmdStop.Enabled = False
                    cmdUnInstall.Enabled = True
                Case ServiceControllerStatus.Running
                    lblServiceStatus.Text = "Running"
                    ' Copies the plain label colour so Running looks neutral next to the pink
                    ' states.
                    lblServiceStatus.BackColor = lblService.BackColor
                    cmdInstall.Enabled = False
                    cmdStart.Enabled = False
                    cmdStop.Enabled = True
                    cmdUnInstall.Enabled = True
                ' Transitional states leave the buttons as the last tick set them.
                Case Else
                    lblServiceStatus.BackColor = Color.LightPink
            End Select

        Catch ex As Exception
            ' Any failure lands here, and there is no service to start or stop.
            lblServiceStatus.Text = "Not Installed"
            lblServiceStatus.BackColor = Color.LightPink
            cmdInstall.Enabled = True
            cmdStart.Enabled = False
            cmdStop.Enabled = False
            cmdUnInstall.Enabled = False
        Finally
            ' Each tick makes a new controller, so this one's service handle is closed here.
            If service IsNot Nothing Then service.Dispose()
        End Try

    End Sub

    Private Sub TimerForServices_Tick(sender As System.Object, e As System.EventArgs) Handles TimerForServices.Tick
        '***************************************************************************
        'Routine Name   : TimerForServices_Tick
        'Abstract       : Checks the stauts of the service. In case the user ISNT installing a service this way.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        CheckStatusOfService()
    End Sub

    Private Sub cmdStop_Click(sender As System.Object, e As System.EventArgs) Handles cmdStop.Click
        '***************************************************************************
        'Routine Name   : cmdStop_Click
        'Abstract       : Stops the soervice
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The last four arguments are filled only by install.
            If modServices.ServiceControl(txtServiceName.Text, ServiceFunction_enum.Stop_e, Me, "", "", "", "", "") Then
                'Successfully stopped.  Could report the fact to a console or log file.
            Else
                'Error reporting should be located within ServiceControl method.
            End If

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdStop_Click", ex.Message, Erl)
        Finally
            ' Restores the cursor even when ServiceControl throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmdStart_Click(sender As System.Object, e As System.EventArgs) Handles cmdStart.Click
        '***************************************************************************
        'Routine Name   : cmdStart_Click
        'Abstract       : Starts the service
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            Me.Cursor = Cursors.WaitCursor

            If modServices.ServiceControl(txtServiceName.Text, ServiceFunction_enum.Start_e, Me, "", "", "", "", "") Then
                'Successfully started.  Could report the fact to a console or log file.
            Else
                'Error reporting should be located within ServiceControl method.
            End If

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdStart_Click", ex.Message, Erl)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The path must be set before WriteAllIniValuesForService uses it, and
    ''' both the INI and the generated EXE take their names from the service name. When
    ''' ValidateControls returns False nothing is written or installed, and the pink box and label
    ''' show why.
    ''' </summary>
    Private Sub cmdInstall_Click(sender As System.Object, e As System.EventArgs) Handles cmdInstall.Click
        '***************************************************************************
        'Routine Name   : cmdInstall_Click
        'Abstract       : Creates the Install File before installing
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            If ValidateControls() = True Then

                ' With Run As System both stay empty, so no account is passed to install. The INI
                ' still stores the typed user and the encrypted password either way, untrimmed.
                Dim sUsername As String = ""
                Dim sPassword As String = ""

                'Only if the user wants to logon as a specific user set the param to a value otherwise keep the default.
                If chkLogOnAsUser.Checked = True Then
                    sUsername = txtUserName.Text.Trim
                    sPassword = txtPassword.Text.Trim
                End If

                'First, create the file structure.
                sPathOfMyServiceINI = My.Application.Info.DirectoryPath & "\" & txtServiceName.Text & ".ini"

                'Second, save what the user laid down.
                WriteAllIniValuesForService()

                'This is the file that we are going to install. We are going to copy a file to disk and rename it so that we can use it as a service
                Dim sFileToInstall As String = lblFolder.Text & "\" & txtServiceName.Text & ".exe"

                'Copy a file to the disk and rename it as the service.
                modProgram.GenerateServiceFile(sFileToInstall, True)

                ' Example: folder C:\Apps and name Worker_Service install
                ' C:\Apps\Worker_Service.exe, the file generated just above. The last four
                ' arguments are filled only by install.
                modServices.ServiceControl(txtServiceName.Text, ServiceFunction_enum.Install_e, Me, "", sUsername, sPassword, txtDisplayNameOrTitle.Text, txtDescription.Text)
            End If
        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdInstall_Click", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the path from the name typed now, then reads. ServiceName from the file replaces
    ''' the box after the path is fixed, so typing "Foo" always loads Foo.ini.
    ''' </summary>
    Private Sub LoadAllIniValuesForService()
        '***************************************************************************
        'Routine Name   : LoadAllIniValuesForService
        'Abstract       :
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            'First, create the file structure.
            sPathOfMyServiceINI = My.Application.Info.DirectoryPath & "\" & txtServiceName.Text & ".ini"

            txtEXEToLoad.Text = ReadIni("Settings", "ExeToLoad", "", sPathOfMyServiceINI)
            txtArgument.Text = ReadIni("Settings", "Argument", "", sPathOfMyServiceINI)
            txtServiceName.Text = ReadIni("Settings", "ServiceName", "", sPathOfMyServiceINI)
            txtDisplayNameOrTitle.Text = ReadIni("Settings", "DisplayName", "", sPathOfMyServiceINI)
            txtDescription.Text = ReadIni("Settings", "Description", "", sPathOfMyServiceINI)
            ' Same Boolean conversion rule as in cmdLoad_Click; bad text throws and skips the
            ' remaining reads.
            chkLogOnAsUser.Checked = ReadIni("Settings", "LogOnAsUser", CStr(False), sPathOfMyServiceINI)
            txtUserName.Text = ReadIni("Settings", "User", "", sPathOfMyServiceINI)
            txtPassword.Text = modProgram.DecryptString(ReadIni("Settings", "Password", "", sPathOfMyServiceINI))
            chkAutoRestart.Checked = ReadIni("Settings", "AutoRestart", CStr(False), sPathOfMyServiceINI)
            cboPriority.Text = ReadIni("Settings", "Priority", "Idle", sPathOfMyServiceINI)

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "LoadAllIniValuesForService", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Writes to sPathOfMyServiceINI as last set and does not rebuild it from the current name.
    ''' Unlike cmdSave_Click it stores no Folder key, and LoadAllIniValuesForService reads none.
    ''' Checkbox states are stored as "True"/"False" text, which the loaders convert back.
    ''' </summary>
    Private Sub WriteAllIniValuesForService()
        '***************************************************************************
        'Routine Name   : WriteAllIniValuesForService
        'Abstract       : Write our Setting to the disk as INI. Also the password gets encrypted.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            'First, create the file structure.
            WriteIni("Settings", "ExeToLoad", txtEXEToLoad.Text, sPathOfMyServiceINI)
            WriteIni("Settings", "Argument", txtArgument.Text, sPathOfMyServiceINI)
            WriteIni("Settings", "ServiceName", txtServiceName.Text, sPathOfMyServiceINI)
            WriteIni("Settings", "DisplayName", txtDisplayNameOrTitle.Text, sPathOfMyServiceINI)
            WriteIni("Settings", "Description", txtDescription.Text, sPathOfMyServiceINI)
            WriteIni("Settings", "LogOnAsUser", chkLogOnAsUser.Checked, sPathOfMyServiceINI)
            WriteIni("Settings", "User", txtUserName.Text, sPathOfMyServiceINI)
            WriteIni("Settings", "Password", modProgram.EncryptString(txtPassword.Text), sPathOfMyServiceINI)
            WriteIni("Settings", "AutoRestart", chkAutoRestart.Checked, sPathOfMyServiceINI)
            WriteIni("Settings", "Priority", cboPriority.Text, sPathOfMyServiceINI)

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "WriteAllIniValuesForService", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdUnInstall_Click(sender As System.Object, e As System.EventArgs) Handles cmdUnInstall.Click
        '***************************************************************************
        'Routine Name   : cmdUnInstall_Click
        'Abstract       : Uninstall a servce.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            modServices.ServiceControl(txtServiceName.Text, ServiceFunction_enum.UnInstall_e, Me, "", "", "", "", "")
        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdUnInstall_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub lblPasswordLabel_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblPasswordLabel.DoubleClick
        '***************************************************************************
        'Routine Name   : lblPasswordLabel_DoubleClick
        'Abstract       : Show or hide the password
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        modProgram.ShowHidePassword(txtPassword)
    End Sub

    Private Sub cmdLoad_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoad.Click
        '***************************************************************************
        'Routine Name   : cmdLoad_Click
        'Abstract       : Read from the disk
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            ' The path is fixed once, from whatever name the box holds now, before ServiceName is
            ' read below. At startup the box is still empty. Later edits to the name don't move it
            ' until Install, Load or Save Service INI rebuilds it.
            If sPathOfMyServiceINI.Trim = "" Then
                'First, create the file structure.
                sPathOfMyServiceINI = My.Application.Info.DirectoryPath & "\" & txtServiceName.Text & ".ini"
            End If

            ' These values come from gsIniFilePath, not the per-service INI. The keys match the
            ' ones cmdSave_Click writes, so the two lists must change together.
            txtServiceName.Text = ReadIni("Settings", "ServiceName", "", gsIniFilePath)
            txtDisplayNameOrTitle.Text = ReadIni("Settings", "DisplayName", "", gsIniFilePath)
            txtDescription.Text = ReadIni("Settings", "Description", "", gsIniFilePath)
            txtEXEToLoad.Text = ReadIni("Settings", "ExeToLoad", "", gsIniFilePath)
            lblFolder.Text = ReadIni("Settings", "Folder", "", gsIniFilePath)
            txtArgument.Text = ReadIni("Settings", "Argument", "", gsIniFilePath)
            ' Both radio buttons sit directly on the form, so checking one clears the other.
            ' System is checked first, and the next line then selects User only when the INI says
            ' True. Swapping these two lines would always leave System selected.
            chkLogOnAsSystem.Checked = True
            ' ReadIni returns text, and "True" or "False" converts to Boolean implicitly. Any
            ' other text throws, the catch below logs it, and the fields after this line are not
            ' read.
            chkLogOnAsUser.Checked = ReadIni("Settings", "LogOnAsUser", CStr(False), gsIniFilePath)
            txtUserName.Text = ReadIni("Settings", "User", "", gsIniFilePath)
            txtPassword.Text = modProgram.DecryptString(ReadIni("Settings", "Password", "", gsIniFilePath))
            chkAutoRestart.Checked = ReadIni("Settings", "AutoRestart", CStr(False), gsIniFilePath)
            cboPriority.Text = ReadIni("Settings", "Priority", "Idle", gsIniFilePath)
            ' Runs last, so it only fills fields the main INI left blank.
            ValidateInputs()

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdLoad_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        '***************************************************************************
        'Routine Name   : cmdSave_Click
        'Abstract       : Save to the disk
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            WriteIni("Settings", "ExeToLoad", txtEXEToLoad.Text, gsIniFilePath)
            WriteIni("Settings", "Folder", lblFolder.Text, gsIniFilePath)
            WriteIni("Settings", "Argument", txtArgument.Text, gsIniFilePath)
            WriteIni("Settings", "ServiceName", txtServiceName.Text, gsIniFilePath)
            WriteIni("Settings", "DisplayName", txtDisplayNameOrTitle.Text, gsIniFilePath)
            WriteIni("Settings", "Description", txtDescription.Text, gsIniFilePath)
            WriteIni("Settings", "LogOnAsUser", chkLogOnAsUser.Checked, gsIniFilePath)
            WriteIni("Settings", "User", txtUserName.Text, gsIniFilePath)
            WriteIni("Settings", "Password", modProgram.EncryptString(txtPassword.Text), gsIniFilePath)
            WriteIni("Settings", "AutoRestart", chkAutoRestart.Checked, gsIniFilePath)
            WriteIni("Settings", "Priority", cboPriority.Text, gsIniFilePath)

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdLoad_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdExeToLoad_Click(sender As System.Object, e As System.EventArgs) Handles cmdExeToLoad.Click
        '***************************************************************************
        'Routine Name   : cmdExeToLoad_Click
        'Abstract       : Used for loading a EXE file which is a .NET service.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************

        Try
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
            If modFile.BrowseMeAFile(OpenFileDialog1, txtEXEToLoad, "*.exe", "") Then
                'The EXE's name without its extension.
                Dim sExeName As String = OpenFileDialog1.SafeFileName.Substring(0, InStrRev(OpenFileDialog1.SafeFileName, ".") - 1)
                ' For C:\Apps\Worker.exe, SafeFileName is "Worker.exe" with its last dot at 7, so
                ' the base is "Worker". That gives service name "Worker_Service" and display name
                ' "Worker Service". Because the last dot is used, "My.Tool.exe" gives "My.Tool". A
                ' name with no dot gives a length of -1, throws, and is logged below.
                txtServiceName.Text = sExeName & "_Service"
                txtDisplayNameOrTitle.Text = sExeName & " Service"
                ' Cuts at the last backslash. InStrRev gives 8 for C:\Apps\Worker.exe, leaving
                ' C:\Apps, and install writes the service EXE into this folder.
                lblFolder.Text = OpenFileDialog1.FileName.Substring(0, InStrRev(OpenFileDialog1.FileName, "\") - 1)
            End If

        Catch ex As System.Exception
            WriteToErrorLog(msModuleName, "cmdExeToLoad_Click", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Windows Services console through mmc.exe in the system folder.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        '***************************************************************************
        'Routine Name   : ToolStripButton1_Click
        'Abstract       :
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        modServices.RunMyProcess(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\mmc.exe", "services.msc", False, False, "", 0)
    End Sub

    Private Sub cmdUser_Click(sender As System.Object, e As System.EventArgs) Handles cmdUser.Click
        txtUserName.Text = My.User.Name
    End Sub

    ''' <summary>
    ''' GroupBoxUser starts disabled in the designer. This handler also fires when the loaders set
    ''' Checked, which keeps the box in step.
    ''' </summary>
    Private Sub chkLogOnAsUser_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLogOnAsUser.CheckedChanged
        GroupBoxUser.Enabled = chkLogOnAsUser.Checked
    End Sub

    ''' <summary>
    ''' Base64 takes four characters per three bytes, so a 300 KB file fills the box with about 400
    ''' KB of text.
    ''' </summary>
    Private Sub cmdBase64_Click(sender As System.Object, e As System.EventArgs) Handles cmdBase64.Click
        '***************************************************************************
        'Routine Name   : cmdBase64_Click
        'Abstract       : Routines used to create base64 strings and also convert them back into a file.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        Try
            Using ofd As New OpenFileDialog()
                If ofd.ShowDialog() = DialogResult.OK Then
                    txtBase64.Text = modProgram.BinaryFileToBase64(ofd.FileName)
                End If
            End Using
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdBase64_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdBase64ToBinary_Click(sender As System.Object, e As System.EventArgs) Handles cmdBase64ToBinary.Click
        '***************************************************************************
        'Routine Name   : cmdBase64ToBinary_Click
        'Abstract       : Routines used to create base64 strings and also convert them back into a file.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        Try
            Using sfd As New SaveFileDialog()
                'Those are the files that can be stored in a service as a base64 string.
                sfd.Filter = "Application|*.exe|Text Document|*.txt;*.ini|Excel|*.xls;*.xlsx"
                ' The filter only offers extensions; whatever is in txtBase64 is decoded into the
                ' chosen file.
                If sfd.ShowDialog() = DialogResult.OK Then
                    modProgram.Base64ToBinaryFile(txtBase64.Text, sfd.FileName)
                End If
            End Using
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdBase64_Click", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Polls once a second, so the buttons trail edits by up to a second. Only blankness is checked
    ''' here; spaces are caught at install.
    ''' </summary>
    Private Sub TimerSave_Tick(sender As System.Object, e As System.EventArgs) Handles TimerSave.Tick
        '***************************************************************************
        'Routine Name   : TimerSave_Tick
        'Abstract       : Enable and disable buttons.
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        cmdSave.Enabled = (txtServiceName.Text.Trim <> "")
        cmdLoadServiceINI.Enabled = (txtServiceName.Text.Trim <> "")
    End Sub

    Private Sub cmdSaveServiceINI_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveServiceINI.Click
        'Save all variables to a service based on its name.
        sPathOfMyServiceINI = My.Application.Info.DirectoryPath & "\" & txtServiceName.Text & ".ini"
        WriteAllIniValuesForService()
    End Sub

    Private Sub cmdLoadServiceINI_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoadServiceINI.Click
        'Read all variables to a service based on its name.
        LoadAllIniValuesForService()
    End Sub


    Private Sub cmdHelp_Click(sender As System.Object, e As System.EventArgs) Handles cmdHelp.Click
        'Show the help file.
        frmHelp.ShowDialog(Me)
    End Sub
End Class
