Imports System.IO

Public Class HotelINITests
    ''' <summary>
    ''' The INI file sits beside the executable. Each test saves its text first and writes it back
    ''' in Finally, so later runs read an unchanged file.
    ''' </summary>
    Private ReadOnly IniPath As String = Path.Combine(Application.StartupPath, "BHM05.INI")

    Private Function LoadIni(ParamArray lines As String()) As SyviVex.BLHotelINI
        ' Each string becomes one line of the file before it is loaded.
        File.WriteAllLines(IniPath, lines)
        Dim ini As New SyviVex.BLHotelINI
        Assert.True(ini.Load())
        Return ini
    End Function

    <Fact>
    Public Sub LoadsTheSettingsAndSavesThemBack()
        Dim saved = File.ReadAllText(IniPath)
        Try
            ' Spaces around the key and the value of DATABASE_NAME are expected to be trimmed.
            Dim ini = LoadIni("SERVER_NAME=127.0.0.1,14330", "DATABASE_NAME = hotel ", "DEF_USERNAME=sa",
                              "DEF_PASSWORD=secret", "PATH_REPORTS=C:\Reports")
            Assert.Equal("127.0.0.1,14330", ini.ServerName)
            Assert.Equal("hotel", ini.DatabaseName)
            Assert.Equal("sa", ini.DEF_UserName)
            Assert.Equal("secret", ini.DEF_PassWord)
            ' Loading adds a trailing backslash to PathReports. Save writes the value back without
            ' it.
            Assert.Equal("C:\Reports\", ini.PathReports)
            File.Delete(IniPath)
            Assert.True(ini.Save())
            ' Save is expected to write one KEY=value line per setting, sorted by key and without
            ' spaces.
            Assert.Equal({"DATABASE_NAME=hotel", "DEF_PASSWORD=secret", "DEF_USERNAME=sa", "PATH_REPORTS=C:\Reports",
                          "SERVER_NAME=127.0.0.1,14330"}, File.ReadAllLines(IniPath))
        Finally
            File.WriteAllText(IniPath, saved)
        End Try
    End Sub

    <Fact>
    Public Sub KeepsTheFileRulesForOddLines()
        Dim saved = File.ReadAllText(IniPath)
        Try
            ' Each line tests one rule. A line with no "=" gives an empty value. A repeated key
            ' keeps its first value. A value that holds a second "=" leaves the setting Nothing.
            Dim ini = LoadIni("PRINTPREVIEW", "DATABASE_NAME=first", "DATABASE_NAME=second", "SERVER_NAME=a=b")
            Assert.Equal("", ini.PrintPreview)
            Assert.Equal("first", ini.DatabaseName)
            Assert.Null(ini.ServerName)
        Finally
            File.WriteAllText(IniPath, saved)
        End Try
    End Sub
End Class
