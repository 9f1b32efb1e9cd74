Namespace My

    ''' <summary>
    ''' Opens frmMain as the main form. A copy that is not elevated first starts itself again
    ''' elevated, with the same arguments, and ends.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            If Not IAmElevated() Then
                RunThisElevated(System.Windows.Forms.Application.ExecutablePath, String.Join(" ", CommandLineArgs), bCloseMainForm:=True)
            End If
            Me.MainForm = Global.InstallService.frmMain
        End Sub

    End Class

End Namespace
