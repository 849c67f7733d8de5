Imports System.IO
Imports System.Windows.Forms
Imports Black_Desert_Popup_Manager
Imports Xunit

' Each test writes config.ini beside the program and a code page in the form getNewCoinCode reads,
' then drives Form1 as the program does: Show runs Load, and START is clicked.
Public Class Form1Tests
    Private ReadOnly configPath As String = Application.StartupPath & "\config.ini"
    Private ReadOnly pagePath As String = Path.Combine(Path.GetTempPath(), "codepage-test.html")

    ' A 1000-character page is cut once, after its one "first"; the code runs up to the ")" it keeps.
    Private Function Start(code As String, oldCode As String) As Form1
        File.WriteAllText(pagePath, ("first dsa= ((" & New String("x"c, 28) & code & ")").PadRight(1000))
        File.WriteAllText(configPath, "/CODE=LASTC" & vbNewLine & "/OLDCODE=" & oldCode & vbNewLine &
                          "/LINK=" & New Uri(pagePath).AbsoluteUri & vbNewLine)
        Dim form As New Form1()
        form.Show()
        form.btnStart.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub LoadReadsLinkAndLastCode()
        File.WriteAllText(configPath, "/CODE=LASTC" & vbNewLine & "/OLDCODE=OLDER" & vbNewLine & "/LINK=http://127.0.0.1:9/page" & vbNewLine)
        Using form As New Form1()
            form.Show()
            Assert.Equal("http://127.0.0.1:9/page", form.rtbLink.Text)
            Assert.Contains("Last coin code: [LASTC]", form.rtbDebug.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartListsAndStoresANewCode()
        Using form = Start("NEWCO", "OLDER")
            Assert.Equal({"NEWCO)", ""}, form.rtbDiscord.Lines)
            Assert.Equal({"/CODE=LASTC", "/OLDCODE=NEWCO)", "/LINK=" & New Uri(pagePath).AbsoluteUri}, File.ReadAllLines(configPath))
            Assert.Equal("1", form.lblTotalRuns.Text)
            Assert.True(form.timerCheck.Enabled)
            Assert.Equal(180000, form.timerCheck.Interval)
            ' A page of another length is given more passes than it holds "first"s.
            File.WriteAllText(pagePath, "first dsa= ((" & New String("x"c, 28) & "NEXT1)</p>")
            form.btnStart.PerformClick()
            Assert.Equal({"NEWCO)", "NEXT1)", ""}, form.rtbDiscord.Lines)
        End Using
    End Sub

    <Fact>
    Public Sub FilteredCodeIsLoggedAndStoredButNotListed()
        Using form = Start("VGDC1", "OLDER")
            Assert.Equal("", form.rtbDiscord.Text)
            ' The log shows each code once as it is cut; a filtered one is logged a second time.
            Assert.Equal(2, form.rtbDebug.Lines.Count(Function(line) line = "VGDC1)"))
            Assert.Contains("/OLDCODE=VGDC1)", File.ReadAllLines(configPath))
        End Using
    End Sub

    <Fact>
    Public Sub CodeEqualToOldCodeIsNotListed()
        Using form = Start("SAME1", "SAME1)")
            Assert.Equal("", form.rtbDiscord.Text)
        End Using
    End Sub
End Class
