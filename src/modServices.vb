''' <summary>
''' Installs, uninstalls, starts and stops the service through sc.exe, and runs other programs for
''' the form.
''' </summary>
Module modServices

    Private msModuleName As String = "modServices"

    Public Enum ServiceFunction_enum
        Install_e
        UnInstall_e
        Start_e
        Stop_e
    End Enum

    ''' <summary>
    ''' Runs sc.exe for eFunction, waits for it and shows the result on the form's status label.
    ''' An empty sBinPath installs "&lt;Folder&gt;\&lt;name&gt;.exe" with the service's INI beside
    ''' this program as its argument, so the service program finds its settings. Returns True only
    ''' when sc.exe succeeded.
    ''' </summary>
    Public Function ServiceControl(ByVal sServiceName As String, ByVal eFunction As ServiceFunction_enum, ByVal frm As frmMain, ByVal sBinPath As String, ByVal sUserName As String, ByVal sPassword As String, ByVal sDisplayName As String, ByVal sDescription As String) As Boolean
        '***************************************************************************
        'Routine Name   : ServiceControl
        'Abstract       : Install, uninstall, start or stop a service with sc.exe
        'Inputs         :
        '   Name            Type            Description
        '   sServiceName    String          The name of the service
        '   eFunction       Enum            What to do
        '   frm             frmMain         The form that shows the status
        '   sBinPath        String          Install only: the command line of the service
        '   sUserName       String          Install only: the account, "" for the system
        '   sPassword       String          Install only: the account's password
        '   sDisplayName    String          Install only
        '   sDescription    String          Install only

        'Outputs        :
        '   Name            Type            Description
        'Return         : True if sc.exe succeeded
        '***************************************************************************

        'Assume fail
        ServiceControl = False

        Try
            Dim sArguments As String = ""
            Select Case eFunction
                Case ServiceFunction_enum.Install_e
                    If sBinPath = "" Then
                        sBinPath = DoubleQuoteMyPath(frm.lblFolder.Text & "\" & sServiceName & ".exe") & " " & DoubleQuoteMyPath(My.Application.Info.DirectoryPath & "\" & sServiceName & ".ini")
                    End If
                    sArguments = "create " & sServiceName & " binPath= """ & sBinPath.Replace("""", "\""") & """ start= auto DisplayName= """ & sDisplayName & """"
                    If sUserName <> "" Then
                        'The account needs the right to log on as a service.
                        PowerShellSetExecutionPolicy()
                        AllowLogOnAsServiceText(sUserName)
                        sArguments &= " obj= """ & sUserName & """ password= """ & sPassword & """"
                    End If
                Case ServiceFunction_enum.UnInstall_e
                    sArguments = "delete " & sServiceName
                Case ServiceFunction_enum.Start_e
                    sArguments = "start " & sServiceName
                Case ServiceFunction_enum.Stop_e
                    sArguments = "stop " & sServiceName
            End Select

            Dim sOutput As String = ""
            Dim iExitCode As Integer = -1
            Dim bDone As Boolean = RunMyProcess("sc.exe", sArguments, True, True, sOutput, iExitCode) AndAlso iExitCode = 0
            If bDone AndAlso eFunction = ServiceFunction_enum.Install_e Then
                bDone = RunMyProcess("sc.exe", "description " & sServiceName & " """ & sDescription & """", True, True, sOutput, iExitCode) AndAlso iExitCode = 0
            End If

            Dim sAction As String = eFunction.ToString.Replace("_e", "")
            If bDone Then
                frm.SetStatus(sAction & " of " & sServiceName & " succeeded")
                ServiceControl = True
            Else
                Dim sText As String = sAction & " of " & sServiceName & " failed: " & sOutput.Trim.Replace(vbCrLf, " ").Replace(vbLf, " ")
                frm.SetStatus(sText, Color.LightPink)
                WriteToErrorLog(msModuleName, "ServiceControl", sText)
            End If

        Catch ex As System.Exception
            frm.SetStatus(ex.Message, Color.LightPink)
            WriteToErrorLog(msModuleName, "ServiceControl", ex.Message, Erl)
        End Try
    End Function

    ''' <summary>
    ''' Readable text for a service status, e.g. "Start Pending".
    ''' </summary>
    Public Function ReturnServiceName(ByVal eStatus As ServiceControllerStatus) As String
        Select Case eStatus
            Case ServiceControllerStatus.ContinuePending
                Return "Continue Pending"
            Case ServiceControllerStatus.PausePending
                Return "Pause Pending"
            Case ServiceControllerStatus.StartPending
                Return "Start Pending"
            Case ServiceControllerStatus.StopPending
                Return "Stop Pending"
            Case Else
                Return eStatus.ToString
        End Select
    End Function

    ''' <summary>
    ''' Starts sPath with sArguments, without a window when bHide is set. With bWait it waits for
    ''' the end and hands back what the program printed in sOutput and its exit code in iExitCode.
    ''' Returns False when the program could not be started.
    ''' </summary>
    Public Function RunMyProcess(ByVal sPath As String, ByVal sArguments As String, ByVal bHide As Boolean, ByVal bWait As Boolean, ByRef sOutput As String, ByRef iExitCode As Integer) As Boolean
        RunMyProcess = False
        Try
            Dim processInfo As New ProcessStartInfo(sPath, sArguments)
            processInfo.UseShellExecute = False
            processInfo.CreateNoWindow = bHide
            processInfo.RedirectStandardOutput = bWait
            Dim tProcess As Process = Process.Start(processInfo)
            If bWait Then
                sOutput = tProcess.StandardOutput.ReadToEnd()
                tProcess.WaitForExit()
                iExitCode = tProcess.ExitCode
            End If
            RunMyProcess = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RunMyProcess", ex.Message, Erl())
        End Try
    End Function

End Module
