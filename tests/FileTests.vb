''' <summary>
''' The rules under the jobs: INI files, the password's encryption and the service file.
''' </summary>
Public Class FileTests
    Inherits ProgramTest

    <Fact>
    Public Sub IniFiles_KeepSectionsAndKeysAsWindowsDoes()
        ' sFolder comes from the ProgramTest base class; the file does not exist yet, so the first
        ' read must fall back to the default.
        Dim sIni As String = sFolder & "\test.ini"
        Assert.Equal("default", ReadIni("Settings", "Name", "default", sIni))

        WriteIni("Settings", "Name", "first", sIni)
        WriteIni("Other", "Name", "other", sIni)
        ' Section and key differ from the first write only in case, so this must replace
        ' Settings/Name, not add a new entry; the non-ASCII text checks that the file's encoding
        ' keeps it intact.
        WriteIni("settings", "NAME", "Überwacht – 100 €", sIni)
        ' An empty value is stored as "Empty=" and must read back as "", not as the default.
        WriteIni("Settings", "Empty", "", sIni)

        Assert.Equal("Überwacht – 100 €", ReadIni("Settings", "Name", "default", sIni))
        Assert.Equal("other", ReadIni("OTHER", "name", "default", sIni))
        Assert.Equal("", ReadIni("Settings", "Empty", "default", sIni))
        Assert.Equal("default", ReadIni("Settings", "Missing", "default", sIni))
        Assert.Equal("default", ReadIni("Missing", "Name", "default", sIni))
        ' Sections keep the order and spelling of their first write, and a replaced key stays in
        ' place.
        Assert.Equal({"[Settings]", "Name=Überwacht – 100 €", "Empty=", "[Other]", "Name=other"}, File.ReadAllLines(Path.Combine(sFolder, "test.ini")))
    End Sub

    <Fact>
    Public Sub Password_IsEncryptedWithoutPlainTextAndDecryptedWhole()
        ' A space, "=", ";" and a non-ASCII letter are all characters an INI line or the cipher
        ' step could mangle.
        Dim sPassword As String = "pä ss=word;1"
        Dim sEncrypted As String = modProgram.EncryptString(sPassword)
        Assert.DoesNotContain("ss=word", sEncrypted)
        ' Encrypting the same text twice must give different results, so each call needs a fresh
        ' random part.
        Assert.NotEqual(sEncrypted, modProgram.EncryptString(sPassword))
        Assert.Equal(sPassword, modProgram.DecryptString(sEncrypted))

        'What was not made by EncryptString, or was changed, gives "".
        Assert.Equal("", modProgram.DecryptString("not encrypted"))
        ' Thirty-two zero bytes are valid Base64 and long enough for an IV plus one block, so this
        ' gets past Base64 decoding and tests the decryption step itself.
        Assert.Equal("", modProgram.DecryptString(Convert.ToBase64String(New Byte(31) {})))
        Assert.Equal("", modProgram.DecryptString(""))
        ' Each failed decryption must be logged under its routine name and still return "".
        Assert.Contains("Routine: DecryptString", ErrorLog())
    End Sub

    <Fact>
    Public Sub GenerateServiceFile_WritesTheServiceProgramOverwritingOnlyWhenAsked()
        Dim sFile As String = Path.Combine(sFolder, "Worker_Service.exe")
        Assert.True(modProgram.GenerateServiceFile(sFile, True))
        ' The written file must be a byte-for-byte copy of ServiceProgram.exe beside the program.
        Assert.Equal(File.ReadAllBytes(AppFile("ServiceProgram.exe")), File.ReadAllBytes(sFile))

        File.WriteAllText(sFile, "kept")
        ' Without overwrite, File.Copy throws on the existing file; GenerateServiceFile catches
        ' this and returns False, and the content stays.
        Assert.False(modProgram.GenerateServiceFile(sFile, False))
        Assert.Equal("kept", File.ReadAllText(sFile))
        Assert.True(modProgram.GenerateServiceFile(sFile, True))
        Assert.NotEqual("kept", File.ReadAllText(sFile))
    End Sub

End Class
