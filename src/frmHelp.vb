''' <summary>
''' Help dialog: what the fields, the buttons and the command-line arguments of frmMain do.
''' </summary>
Public Class frmHelp
    'Generic error handler.
    Dim msModuleName As String = "frmHelp"

    ''' <summary>
    ''' Rebuilds the whole text on every load, so gsIniFilePath and the assembly name are read as
    ''' they are when the dialog opens.
    ''' </summary>
    Private Sub frmHelp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '***************************************************************************
        'Routine Name   : frmHelp_Load
        'Abstract       : Fill in the help text
        'Inputs         :
        '   Name            Type            Description

        'Outputs        :
        '   Name            Type            Description

        '***************************************************************************
        Try
            ' The text is gathered in a local and handed to txtHelp only at the end, so a failure
            ' part way leaves the box as it was rather than half filled.
            Dim sText As String = ""
            sText &= "FIELDS" & vbCrLf
            sText &= "EXE The Service Will Load: the program that the service runs (<< picks it and fills in the names and the Folder)." & vbCrLf
            sText &= "Argument: the command line handed to that program." & vbCrLf
            sText &= "Folder: where the service EXE is written, as <Folder>\<Service Name>.exe." & vbCrLf
            sText &= "Run As System / Run As User: the account of the service; for a user give Name (<< takes the current user) and Password. Double-click Password to show or hide it." & vbCrLf
            sText &= "Service Name: no spaces. Display Name and Description: what Windows shows." & vbCrLf
            sText &= "Auto Restart: start the program again when it ends. Priority: the priority it runs at." & vbCrLf
            sText &= vbCrLf
            sText &= "BUTTONS" & vbCrLf
            ' The settings path is put in at run time, so the help names the file that Load and
            ' Save actually use.
            sText &= "Load / Save: read or write all fields in " & gsIniFilePath & " (the password encrypted)." & vbCrLf
            sText &= "Load Service INI / Save Service INI: the same with <Service Name>.ini beside this program." & vbCrLf
            sText &= "Install: saves the Service INI, writes the service EXE and installs it. UnInstall, Start, Stop: act on the installed service." & vbCrLf
            sText &= "Base64: shows the tools that turn a file into Base64 text and back." & vbCrLf
            sText &= "The button at the right opens the Windows Services console." & vbCrLf
            sText &= vbCrLf
            sText &= "COMMAND LINE" & vbCrLf
            ' The help test in FormTests looks for "installandstart" in this text, so renaming the
            ' argument here breaks that test.
            sText &= "install, uninstall, start, stop, installandstart: run in the order given with the saved settings, then the window closes." & vbCrLf
            ' The assembly name keeps the example in step with whatever the program file is
            ' called, e.g. "InstallService.exe install start".
            sText &= "Example: " & My.Application.Info.AssemblyName & ".exe install start" & vbCrLf
            txtHelp.Text = sText
        Catch ex As System.Exception
            ' The error log gets this routine's name, and the dialog still opens.
            WriteToErrorLog(msModuleName, "frmHelp_Load", ex.Message, Erl)
        End Try
    End Sub
End Class
