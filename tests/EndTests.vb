''' <summary>
''' The refusals that End the program, run as the user starts it (mono SY0763.exe in a folder of its own):
''' its message box (titled SY0763) is answered with Enter through the X server, and the process ends
''' without opening the range form or writing the screen definition.
''' </summary>
Public Class EndTests

    Friend Shared Function Xdotool(ByVal strArgs As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim strOut As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return strOut.Trim()
        End Using
    End Function

    Private Shared Sub AssertEndsWithMessage(ByVal strSettings As String)
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "SY0763_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(strDir, "INI"))
        For Each strFile In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(strFile, Path.Combine(strDir, Path.GetFileName(strFile)))
        Next
        If strSettings IsNot Nothing Then File.WriteAllText(Path.Combine(strDir, "INI", "初期設定.xml"), strSettings)
        Using p = Process.Start(New ProcessStartInfo("mono", "SY0763.exe") With {.WorkingDirectory = strDir, .UseShellExecute = False})
            Dim strWindow As String = ""
            For i As Integer = 1 To 100
                strWindow = Xdotool("search --onlyvisible --name ^SY0763$")
                If strWindow <> "" Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.NotEqual("", strWindow)
            Assert.Equal("", Xdotool("search --name ^SY0763."))
            Xdotool("windowfocus " & strWindow.Split(CChar(vbLf))(0) & " key Return")
            Assert.True(p.WaitForExit(20000))
        End Using
        Assert.False(File.Exists(Path.Combine(strDir, "INI", "SY0763_前受情報.xml")))
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub WithoutSettingsTheProgramEnds()
        AssertEndsWithMessage(Nothing)
    End Sub

    <Fact>
    Public Sub WithTheDatabaseDownTheProgramEnds()
        AssertEndsWithMessage(Script.SettingsText("Xmlオラクル", "Server=127.0.0.1;Port=1;User Id=postgres;Database=sy0763"))
    End Sub

End Class
