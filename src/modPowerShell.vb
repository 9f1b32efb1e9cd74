' Writes PowerShell work to disk and runs it to change machine security settings. One routine sets
' the execution policy through a batch file. The other builds a script that grants an account the
' "Log on as a service" right and runs it elevated. Both write the file with TextToFile before
' launching and block until the launched process exits.
Imports System.IO
Imports System.Windows.Forms

Module modPowerShell

    Private msModuleName As String = "modPowerShell"

    ''' <summary>
    ''' The batch file goes into the program folder, so that folder must be writable. The
    ''' machine-wide policy change needs the process to be elevated.
    ''' </summary>
    Public Sub PowerShellSetExecutionPolicy()
        Try
            Dim sText As String = ""
            sText = sText & vbCrLf
            sText = sText & "powershell -NoProfile -Command Set-ExecutionPolicy RemoteSigned -Force" & vbCrLf
            Dim sFile As String = My.Application.Info.DirectoryPath & "\SetRight.bat"
            ' Shell waits with no timeout (-1), so the caller blocks until the batch window
            ' closes; the batch file is left in place.
            If TextToFile(sText, sFile) Then
                'Now execute the batch file
                Shell(sFile, AppWinStyle.NormalFocus, True, -1)
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetExecutionPolicy", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' Function will make a powershell file that will allow a user to logon as a service.
    ''' Inputparameter is the user in form of DOMAIN\USERNAME
    ''' </summary>
    Public Function AllowLogOnAsServiceText(sUserName As String) As String
        ' The script text is returned even if running it fails, because the result is assigned
        ' before the file is written and launched.
        AllowLogOnAsServiceText = ""
        Try
            Dim sText As String = ""
            sText &= vbCrLf
            sText &= "param($accountToAdd)" & vbCrLf
            sText &= vbCrLf
            sText &= "if( [string]::IsNullOrEmpty($accountToAdd) ) {" & vbCrLf
            sText &= vbTab & "Write-Host ""no account specified""" & vbCrLf
            sText &= vbTab & "exit" & vbCrLf
            sText &= "}" & vbCrLf
            sText &= vbCrLf
            sText &= "$sidstr = $null" & vbCrLf
            sText &= "try {" & vbCrLf
            ' Translating the name to a SID confirms that the account exists. A failed lookup
            ' leaves $sidstr null, and the script exits with -1.
            sText &= vbTab & "$ntprincipal = new-object System.Security.Principal.NTAccount ""$accountToAdd""" & vbCrLf
            sText &= vbTab & "$sid = $ntprincipal.Translate([System.Security.Principal.SecurityIdentifier])" & vbCrLf
            sText &= vbTab & "$sidstr = $sid.Value.ToString()" & vbCrLf
            sText &= "} catch {" & vbCrLf
            sText &= vbTab & "$sidstr = $null" & vbCrLf
            sText &= "}" & vbCrLf
            sText &= vbCrLf
            sText &= "Write-Host ""Account: $($accountToAdd)"" -ForegroundColor DarkCyan" & vbCrLf
            sText &= vbCrLf
            sText &= "if( [string]::IsNullOrEmpty($sidstr) ) {" & vbCrLf
            sText &= vbTab & "Write-Host ""Account not found!"" -ForegroundColor Red" & vbCrLf
            sText &= vbTab & "exit -1" & vbCrLf
            sText &= "}" & vbCrLf
            sText &= vbCrLf
            sText &= "Write-Host ""Account SID: $($sidstr)"" -ForegroundColor DarkCyan" & vbCrLf
            sText &= vbCrLf
            sText &= "$tmp = [System.IO.Path]::GetTempFileName()" & vbCrLf
            sText &= vbCrLf
            sText &= "Write-Host ""Export current Local Security Policy"" -ForegroundColor DarkCyan" & vbCrLf
            sText &= "secedit.exe /export /cfg ""$($tmp)"" " & vbCrLf
            sText &= vbCrLf
            sText &= "$c = Get-Content -Path $tmp " & vbCrLf
            sText &= vbCrLf
            sText &= "$currentSetting = """" " & vbCrLf
            sText &= vbCrLf
            sText &= "foreach($s in $c) {" & vbCrLf
            ' A policy line such as "SeServiceLogonRight = *A,*B" is split on "=" and trimmed to
            ' "*A,*B".
            sText &= vbTab & "if( $s -like ""SeServiceLogonRight*"") {" & vbCrLf
            sText &= vbTab & vbTab & "$x = $s.split(""="",[System.StringSplitOptions]::RemoveEmptyEntries)" & vbCrLf
            sText &= vbTab & vbTab & "$currentSetting = $x[1].Trim()" & vbCrLf
            sText &= vbTab & "}" & vbCrLf
            sText &= "}" & vbCrLf
            sText &= vbCrLf
            ' For current value "*A,*B" and new SID C, the value becomes "*C,*A,*B", or just "*C"
            ' if there is no line. The asterisk marks an entry as a SID, and existing holders are
            ' kept. If C is already listed, nothing is imported.
            sText &= "if( $currentSetting -notlike ""*$($sidstr)*"" ) {" & vbCrLf
            sText &= vbTab & "Write-Host ""Modify Setting """"Logon as a Service"""""" -ForegroundColor DarkCyan" & vbCrLf
            sText &= vbTab & vbCrLf
            sText &= vbTab & "if( [string]::IsNullOrEmpty($currentSetting) ) {" & vbCrLf
            sText &= vbTab & vbTab & "$currentSetting = ""*$($sidstr)""" & vbCrLf
            sText &= vbTab & "} else {" & vbCrLf
            sText &= vbTab & vbTab & "$currentSetting = ""*$($sidstr),$($currentSetting)""" & vbCrLf
            sText &= vbTab & "}" & vbCrLf
            sText &= vbTab & vbCrLf
            sText &= vbTab & "Write-Host ""$currentSetting""" & vbCrLf
            sText &= vbTab & vbCrLf
            ' The template lines carry no leading tabs because the closing "@ of a here-string
            ' must start its line. The file is saved as Unicode to match its Unicode=yes header.
            sText &= vbTab & "$outfile = @""" & vbCrLf
            sText &= "[Unicode]" & vbCrLf
            sText &= "Unicode=yes" & vbCrLf
            sText &= "[Version]" & vbCrLf
            sText &= "signature=""`$CHICAGO`$""" & vbCrLf
            sText &= "Revision=1" & vbCrLf
            sText &= "[Privilege Rights]" & vbCrLf
            sText &= "SeServiceLogonRight = $($currentSetting)" & vbCrLf
            sText &= """@" & vbCrLf
            sText &= vbCrLf
            sText &= vbTab & "$tmp2 = [System.IO.Path]::GetTempFileName()" & vbCrLf
            sText &= vbTab & vbCrLf
            sText &= vbTab & vbCrLf
            sText &= vbTab & "Write-Host ""Import new settings to Local Security Policy"" -ForegroundColor DarkCyan" & vbCrLf
            sText &= vbTab & "$outfile | Set-Content -Path $tmp2 -Encoding Unicode -Force" & vbCrLf
            sText &= vbCrLf
            sText &= vbTab & "#notepad.exe $tmp2" & vbCrLf
            ' Moving into the temp folder makes the relative secedit.sdb land there, and the
            ' finally block restores the folder even if secedit fails.
            sText &= vbTab & "Push-Location (Split-Path $tmp2)" & vbCrLf
            sText &= vbTab & vbCrLf
            sText &= vbTab & "try {" & vbCrLf
            sText &= vbTab & vbTab & "secedit.exe /configure /db ""secedit.sdb"" /cfg ""$($tmp2)"" /areas USER_RIGHTS " & vbCrLf
            sText &= vbTab & vbTab & "#write-host ""secedit.exe /configure /db ""secedit.sdb"" /cfg ""$($tmp2)"" /areas USER_RIGHTS """ & vbCrLf
            sText &= vbTab & "} finally {" & vbTab & vbCrLf
            sText &= vbTab & vbTab & "Pop-Location" & vbCrLf
            sText &= vbTab & "}" & vbCrLf
            sText &= vbTab & "Remove-Item $tmp2" & vbCrLf
            sText &= "} else {" & vbCrLf
            sText &= vbTab & "Write-Host ""NO ACTIONS REQUIRED! Account already in """"Logon as a Service"""""" -ForegroundColor DarkCyan" & vbCrLf
            sText &= "}" & vbCrLf
            sText &= "Remove-Item $tmp" & vbCrLf
            sText &= vbCrLf
            sText &= "Write-Host ""Done."" -ForegroundColor DarkCyan" & vbCrLf
            sText &= vbCrLf
            AllowLogOnAsServiceText = sText
            ' A random name in the user temp folder keeps repeated calls from overwriting each
            ' other's script.
            Dim sFile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & "_AllowLAS.ps1")
            If TextToFile(sText, sFile) Then
                ' -File runs the script, whatever the folder or the machine's execution policy, and
                ' hands it the user as its one argument.
                Dim sArguments As String = "-NoProfile -ExecutionPolicy Bypass -File " & modFile.DoubleQuoteMyPath(sFile) & " """ & sUserName & """"
                Dim sPath As String = "C:\Windows\System32\WindowsPowerShell\v1.0\powershell.exe"
                If File.Exists(sPath) Then
                    ' With bCloseMainForm False, RunThisElevated waits for the elevated PowerShell
                    ' to exit before the script is deleted.
                    RunThisElevated(sPath, sArguments, False, False)
                End If
                File.Delete(sFile)
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LogOnAsServiceText", ex.Message, Erl())
        End Try
    End Function

    ''' <summary>
    ''' Creates a fixed folder and ignores any failure; an existing folder is left as it is.
    ''' </summary>
    Private Sub MakeMyTempFolder()
        Try
            Directory.CreateDirectory("c:\zaldatia\temp")
        Catch ex As Exception
        End Try
    End Sub

End Module
