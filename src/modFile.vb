' Wraps the standard file and folder dialogs so they open on an earlier choice and write the new
' one back. It also provides two helpers for the PowerShell module: one overwrites a text file and
' one quotes paths for command lines. The dialog and quoting helpers log failures through
' WriteToErrorLog, while TextToFile reports only through its Boolean.
Imports System.IO
Imports System.Windows.Forms

Module modFile

    Private msModuleName As String = "modFile"

    ''' <summary>
    ''' Function will do the standard browse-file actions.
    ''' If you select a existing file it will point to this file.
    ''' If you select a new filename cleared in your filebox, then it will substitute the default filetype.
    ''' </summary>
    Public Function BrowseMeAFile(ByRef MyOpenFileDialog As Windows.Forms.OpenFileDialog, MyTextBox As TextBox, Optional sDefault As String = "*.exe", Optional sDefaultFilename As String = "") As Boolean
        BrowseMeAFile = False
        Try
            ' An empty text box means there is no earlier choice, so the dialog is seeded from
            ' sDefaultFilename or else from the Documents folder. FileInfo on a folder reports
            ' Exists as False, so that second case leaves FileName blank.
            If MyTextBox.Text = "" Then
                Dim myFileInfo As FileInfo
                If sDefaultFilename = "" Then
                    myFileInfo = New FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
                Else
                    myFileInfo = New FileInfo(sDefaultFilename)
                End If
                If myFileInfo.Exists Then
                    MyOpenFileDialog.FileName = myFileInfo.Name
                Else
                    MyOpenFileDialog.FileName = ""
                End If
                myFileInfo = Nothing
            Else
                Dim myFileInfo As New FileInfo(MyTextBox.Text)
                If myFileInfo.Exists Then
                    MyOpenFileDialog.InitialDirectory = myFileInfo.DirectoryName
                    MyOpenFileDialog.FileName = myFileInfo.Name
                Else
                    ' A typed path that does not exist is replaced by the filter pattern, so the
                    ' name box shows e.g. *.exe.
                    MyOpenFileDialog.FileName = sDefault
                End If
                myFileInfo = Nothing
            End If
            ' With the default, the filter becomes "My File (*.exe)|*.exe|All files (*.*)|*.*".
            ' FilterIndex is one-based, so 1 selects the first pair.
            MyOpenFileDialog.Filter = "My File (" & sDefault & ")|" & sDefault & "|All files (*.*)|*.*"
            MyOpenFileDialog.FilterIndex = 1
            ' The process current directory is put back after the dialog closes. This matters
            ' because RunThisElevated uses Environment.CurrentDirectory as the working folder.
            MyOpenFileDialog.RestoreDirectory = True

            If MyOpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                MyTextBox.Text = MyOpenFileDialog.FileName
                BrowseMeAFile = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "BrowseMeAFile", ex.Message, Erl())
        End Try
    End Function

    ''' <summary>
    ''' sSelectedPath seeds the dialog only if it names an existing folder. It is overwritten only
    ''' on OK and is left as passed on Cancel.
    ''' </summary>
    Public Function BrowseMyFolder(ByRef folderDlg As Windows.Forms.FolderBrowserDialog, ByRef sSelectedPath As String) As Boolean
        BrowseMyFolder = False
        Try
            Dim sTempPathSelected As String = ""
            If sSelectedPath <> "" Then
                Dim myDirInfo As New DirectoryInfo(sSelectedPath)
                If myDirInfo.Exists Then
                    sTempPathSelected = myDirInfo.FullName
                End If
            End If
            With folderDlg
                .Reset()
                .RootFolder = Environment.SpecialFolder.Desktop
                If sTempPathSelected <> "" Then .SelectedPath = sTempPathSelected
                .ShowNewFolderButton = True
                .Description = "Select a folder"
            End With
            If folderDlg.ShowDialog() = DialogResult.OK Then
                sSelectedPath = folderDlg.SelectedPath
                BrowseMyFolder = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "BrowseMyFolder", ex.Message, Erl())
        End Try
    End Function

    ''' <summary>
    ''' Fully replaces sFile: any existing file is deleted, then sText plus a trailing line break is
    ''' written as UTF-8.
    ''' </summary>
    Public Function TextToFile(ByVal sText As String, sFile As String) As Boolean
        TextToFile = False
        Dim objWriter As StreamWriter
        Try
            'Write the file
            If File.Exists(sFile) Then
                IO.File.Delete(sFile)
            End If
            objWriter = File.CreateText(sFile)
            objWriter.Write(sText & vbCrLf)
            objWriter.Flush()
            objWriter.Close()
            TextToFile = True
        Catch ex As Exception
            TextToFile = False
        Finally
            objWriter = Nothing
        End Try
    End Function

    Public Function DoubleQuoteMyPath(sPath As String) As String
        DoubleQuoteMyPath = sPath
        Try
            ' Quotes only paths containing a space, so C:\My Tools\a.ps1 gains quotes while
            ' C:\Temp\a.ps1 is returned unchanged. A Nothing path throws here, is logged, and
            ' Nothing is returned.
            If sPath.Contains(" ") Then
                DoubleQuoteMyPath = """" & sPath & """"
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DoubleQuoteMyPath", ex.Message, Erl())
        End Try
    End Function

End Module
