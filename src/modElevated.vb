Module modElevated

    ''' <summary>
    ''' Returns wheter the current program is running with admin permissions
    ''' </summary>
    ''' <returns>true if program is elevated, false otherwise</returns>
    Public Function IAmElevated() As Boolean
        ' Stays False when reading the token throws, so any failure is reported as not elevated.
        Dim bElevated As Boolean = False
        Try
            Dim identity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim principal = New System.Security.Principal.WindowsPrincipal(identity)
            bElevated = principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        Catch ex As Exception
        End Try
        Return bElevated
    End Function

    ''' <summary>
    ''' Function tries to run elevated
    ''' </summary>
    Public Sub RunThisElevated(ByVal sPath As String, ByVal sArguments As String, Optional ByVal bCloseMainForm As Boolean = False, Optional ByVal bHide As Boolean = False)
        Try
            Dim processInfo As New ProcessStartInfo()
            processInfo.FileName = sPath
            processInfo.Arguments = sArguments
            ' The "runas" verb is honoured only through the shell, so UseShellExecute has to stay
            ' True.
            processInfo.UseShellExecute = True
            processInfo.WorkingDirectory = Environment.CurrentDirectory
            If bHide Then
                processInfo.WindowStyle = ProcessWindowStyle.Hidden
            End If
            processInfo.Verb = "runas" ' to run elevated
            ' If the user declines the elevation prompt, Start throws and the catch below returns
            ' silently.
            Dim tProcess As Process = Process.Start(processInfo) 'Runs external process
            ' End stops the whole application at once without the normal form closing; otherwise
            ' the caller blocks until the child exits.
            If bCloseMainForm Then
                End
            Else
                'Let's wait
                tProcess.WaitForExit()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Module
