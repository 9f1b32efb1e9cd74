Imports System.Management 'For access to WMI to get machine info
Imports Microsoft.Win32
Partial Module modProgram
    Private msModuleName As String = "modProgram"

    ''' <summary>
    ''' EncryptString and DecryptString both build their Crypt_class from this one value.
    ''' </summary>
    Public sEncryptionKey As String = "ENCRYPTION_KEY_PLACEHOLDER"   'Encryption key

#Region "Encryption/Decryption methods"
    '*************************************************************************************
    'PURPOSE:       To encrypt the specified text
    'RETURNS:       Encrypted String
    'DATE CREATED:  12-Jan-2020
    '*************************************************************************************
    Public Function EncryptString(ByVal sStringToEncrypt As String) As String
        Const sFunctionName As String = "EncryptString"
        ' Stays empty if anything below throws, so the caller gets "" on failure and only the
        ' error log records why.
        Dim sEncrypted As String = ""
        Try
            Dim oEncrypt As New Crypt_class(sEncryptionKey)
            sEncrypted = oEncrypt.EncryptData(sStringToEncrypt)

        Catch ex As Exception
            WriteToErrorLog(msModuleName, sFunctionName, ex.Message, Erl)
        End Try
        Return sEncrypted
    End Function
    '*************************************************************************************
    'PURPOSE:       To decrypt the specified data
    'RETURNS:       Decrypted string
    'DATE CREATED:  12-Jan-2020
    '*************************************************************************************
    Public Function DecryptString(ByVal sStringToDecrypt As String) As String
        Const sFunctionName As String = "DecryptString"
        ' Any decryption error leaves this empty, so a failure returns "" just like empty input
        ' does.
        Dim sDecrypted As String = ""
        Try
            Select Case sStringToDecrypt
                ' Empty input is returned as it is, without building a Crypt_class.
                Case ""
                    sDecrypted = sStringToDecrypt

                Case Else
                    Dim oDecrypt As New Crypt_class(sEncryptionKey)

                    sDecrypted = oDecrypt.DecryptData(sStringToDecrypt)
            End Select
        Catch ex As Exception
            WriteToErrorLog(msModuleName, sFunctionName, ex.Message, Erl)
        End Try
        Return sDecrypted
    End Function
    '*************************************************************************************
    'PURPOSE:       To show and hide the password (if no password char is set then hide
    '               the password with an asterisk, otherwise show the password)
    'RETURNS:       
    'DATE CREATED:  02-Dec-2019
    '*************************************************************************************
    Public Sub ShowHidePassword(ByVal MyTextBox As TextBox)
        Const sFunctionName As String = "ShowHidePassword"
        Try
            Select Case MyTextBox.PasswordChar
                ' A PasswordChar of Nothing (Chr(0)) means no masking, so each call switches
                ' between masked and plain text.
                Case Nothing
                    MyTextBox.PasswordChar = "*"c
                Case Else
                    MyTextBox.PasswordChar = Nothing
            End Select
        Catch ex As Exception
            WriteToErrorLog(msModuleName, sFunctionName, ex.Message, Erl)
        End Try
    End Sub
#End Region

#Region "Misc. methods"
    '*************************************************************************************
    'PURPOSE:       To wait for the specified number of seconds
    'RETURNS:       
    'DATE CREATED:  09-Dec-2019
    '*************************************************************************************
    Public Sub Wait(ByVal WaitInSeconds As Integer)
        'If you wait a certain number of seconds, but the application is used during that time, then the application freezes
        'Using the Stopwatch counts the specified time, you can still work with the application but then you must use 'Application.DoEvents'
        Dim sw As New Stopwatch
        sw.Start()
        ' For example, Wait(3) loops until 3000 ms have passed. Zero or a negative value returns
        ' at once. Values above 2147483 overflow the Integer product.
        Do While sw.ElapsedMilliseconds < WaitInSeconds * 1000
            ' Lets the form handle its events while waiting, so clicks and other handlers can run
            ' during the wait.
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub
#End Region

End Module
