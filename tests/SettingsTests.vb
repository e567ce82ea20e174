''' <summary>
''' Tests the settings layer directly. It covers the section and key lookup in the settings file,
''' what LoadSettings does with values it cannot read, and the logging of a program that cannot be
''' started.
''' </summary>
Public Class SettingsTests
    Inherits ProgramTest

    <Fact>
    Public Sub IniGivesDefaultsForWhatIsMissingAndReplacesKeysInTheirSection()
        Assert.Equal("none", ReadIni("Settings", "gsSmtpServer", "none"))
        ' A key under another section must not answer for Settings.
        writeIni("Other", "gsSmtpServer", "other.example")
        Assert.Equal("none", ReadIni("Settings", "gsSmtpServer", "none"))
        writeIni("Settings", "gsSmtpServer", "first.example")
        writeIni("Settings", "gsSmtpPort", "25")
        ' Case-insensitive matching makes this replace the existing line rather than add a second
        ' one.
        writeIni("settings", "GSSMTPSERVER", "second.example")
        Assert.Equal("second.example", ReadIni("Settings", "gsSmtpServer", ""))
        Assert.Equal("25", ReadIni("Settings", "gsSmtpPort", ""))
        Assert.Equal("other.example", ReadIni("Other", "gsSmtpServer", ""))
        Assert.Equal("none", ReadIni("Settings", "gsSmtpUserName", "none"))
        ' Five lines: [Other] and its key, then [Settings], which is appended with the server key,
        ' and the port key inserted after it. The replaced server line keeps its place.
        Assert.Equal(5, File.ReadAllLines(gsIniFile).Length)
    End Sub

    <Fact>
    Public Sub UnreadableSettingsAreLoggedAndKeepWhatWasRead()
        ' Text that does not decrypt leaves the password empty and makes LoadSettings return
        ' False. Values read before the failure are still kept.
        writeIni("Settings", "gsSmtpPassword", "not encrypted")
        writeIni("Settings", "gsSmtpServer", "mail.example")
        ' "maybe" is not a Boolean value, which is expected to be logged under LoadSettings.
        writeIni("Settings", "gbUseSSL", "maybe")
        Assert.False(LoadSettings())
        Assert.Equal("", gsSmtpPassword)
        Assert.Equal("mail.example", gsSmtpServer)
        Assert.Contains("Routine: DecryptString", ErrorLog())
        Assert.Contains("Routine: LoadSettings", ErrorLog())
    End Sub

    <Fact>
    Public Sub AMissingProgramFailsAndIsLogged()
        Dim sOutput As String = ""
        Assert.False(RunMyProcessAndReturnText(Path.Combine(msFolder, "missing.exe"), "", sOutput))
        Assert.Contains("missing.exe", ErrorLog())
    End Sub

End Class
