' Writes timestamped error entries to a text log beside the executable, and the other modules call
' it from their Catch blocks. Each call formats one block, echoes it to the debug output and
' appends it to the file.
Imports System.IO
Imports System.Windows.Forms

Module modErrorHandling

    ''' <summary>
    ''' The path is fixed when the module loads, so an app MyApp in C:\Tools logs to
    ''' C:\Tools\MyApp_ErrorLog.txt; if that folder is not writable, every call returns False.
    ''' </summary>
    Public gsErrorLogFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_ErrorLog.txt"

    ''' <summary>
    ''' WriteToErrorLog
    ''' </summary>
    Public Function WriteToErrorLog(sModuleName As String, sRoutine As String, sText As String, Optional ERL As Long = 0) As Boolean
        WriteToErrorLog = False
        ' Any failure, such as a locked or read-only file, is swallowed and reported only through
        ' the False result. Callers passing Erl() get 0 here unless the failing statement has a
        ' line label.
        Try
            Dim sErrorString As String = ""
            sErrorString &= "Date/Time: " & Format(Now(), "yyyy-MM-dd HH:mm:ss") & vbCrLf
            sErrorString &= "Module Name: " & sModuleName & vbCrLf
            sErrorString &= "Routine: " & sRoutine & vbCrLf
            sErrorString &= "Line Number: " & ERL & vbCrLf
            sErrorString &= "Message: " & sText & vbCrLf
            sErrorString &= "----------------------------------------------" & vbCrLf & vbCrLf
            Debug.Print(sErrorString)
            Dim objWriter As StreamWriter
            Dim vFileInformation As New FileInfo(gsErrorLogFile)
            If vFileInformation.Exists Then
                objWriter = File.AppendText(gsErrorLogFile)
            Else
                objWriter = File.CreateText(gsErrorLogFile)
            End If
            ' One more line break follows the dashed rule, so consecutive entries are separated by
            ' blank lines.
            objWriter.Write(sErrorString & vbCrLf)
            objWriter.Flush()
            objWriter.Close()
            objWriter = Nothing
            WriteToErrorLog = True
        Catch ex As Exception
            WriteToErrorLog = False
        End Try
    End Function

End Module
