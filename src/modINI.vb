Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Windows.Forms

Module modINI

    Private msModuleName As String = "modINI"

    ''' <summary>
    ''' The settings file sits beside the executable, named after the assembly.
    ''' </summary>
    Public gsIniFilePath As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_Settings.ini"

    'declare for reading and writing to INI files
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias _
    "WritePrivateProfileStringW" (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer

    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias _
    "GetPrivateProfileStringW" (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Function wil write data to location in INI file
    ''' </summary>
    Public Sub WriteIni(Section As String, ParamName As String, ParamVal As String, sPath As String)
        Dim lRet As Integer
        ' Passing Nothing as ParamName deletes the key, and Nothing as Section deletes the whole
        ' section.
        lRet = WritePrivateProfileString(Section, ParamName, ParamVal, sPath)
    End Sub

    ''' <summary>
    ''' Function will read data from location in INI file
    ''' </summary>
    Public Function ReadIni(Section As String, ParamName As String, ParamDefault As String, sPath As String) As String
        'The ParamDefault is not a default value 
        'It is used if the program can't find the Section or ParamName 
        'Otherwise it is not used 

        Dim ParamVal As String
        Dim Parmlen As Long
        ' 1024-character buffer; longer values come back truncated.
        ParamVal = Space$(1024)
        ' The Unicode declaration makes nSize a character count, so Len of the buffer is the right
        ' size.
        Parmlen = GetPrivateProfileString(Section, ParamName, ParamDefault, ParamVal, Len(ParamVal), sPath)
        ' The returned count excludes the terminator, so Left drops the padding. A missing section
        ' or key yields ParamDefault.
        ReadIni = Left(ParamVal, Parmlen)
    End Function

    ''' <summary>
    ''' Function will read data from location in INI file
    ''' </summary>
    Public Function ReadIni_Old(IniFileName As String, Section As String, ParamName As String, ParamDefault As String, sPath As String) As String
        'The ParamDefault is not a default value 
        'It is used if the program can't find the Section or ParamName 
        'Otherwise it is not used 

        Dim ParamVal As String
        Dim Parmlen As Long
        ParamVal = Space$(1024)
        Parmlen = GetPrivateProfileString(Section, ParamName, ParamDefault, ParamVal, Len(ParamVal), sPath)
        ReadIni_Old = Left(ParamVal, Parmlen)
    End Function

End Module
