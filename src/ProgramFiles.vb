Partial Module modProgram

#Region "File methods"
    '*************************************************************************************
    'PURPOSE:       To read a file as Base64 text
    'RETURNS:       The Base64 text, "" on failure
    'DATE CREATED:  15-Dec-2026
    '*************************************************************************************
    Public Function BinaryFileToBase64(ByVal sFile As String) As String
        Const sFunctionName As String = "BinaryFileToBase64"
        Dim sBase64 As String = ""
        Try
            sBase64 = Convert.ToBase64String(File.ReadAllBytes(sFile))
        Catch ex As Exception
            WriteToErrorLog(msModuleName, sFunctionName, ex.Message, Erl)
        End Try
        Return sBase64
    End Function
    '*************************************************************************************
    'PURPOSE:       To write Base64 text back to a file, byte for byte
    'RETURNS:       True if the file was written
    'DATE CREATED:  15-Dec-2026
    '*************************************************************************************
    Public Function Base64ToBinaryFile(ByVal sBase64 As String, ByVal sFile As String) As Boolean
        Const sFunctionName As String = "Base64ToBinaryFile"
        Dim bWritten As Boolean = False
        Try
            File.WriteAllBytes(sFile, Convert.FromBase64String(sBase64))
            bWritten = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, sFunctionName, ex.Message, Erl)
        End Try
        Return bWritten
    End Function
    '*************************************************************************************
    'PURPOSE:       To put the service program on disk as sFile, the EXE that is installed
    '               as the service: a copy of ServiceProgram.exe, which is built beside this
    '               program (an existing file is replaced only when bOverwrite is set)
    'RETURNS:       True if the file was written
    'DATE CREATED:  15-Dec-2026
    '*************************************************************************************
    Public Function GenerateServiceFile(ByVal sFile As String, ByVal bOverwrite As Boolean) As Boolean
        Const sFunctionName As String = "GenerateServiceFile"
        Dim bWritten As Boolean = False
        Try
            File.Copy(My.Application.Info.DirectoryPath & "\ServiceProgram.exe", sFile, bOverwrite)
            bWritten = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, sFunctionName, ex.Message, Erl)
        End Try
        Return bWritten
    End Function
#End Region

End Module
