''' <summary>
''' Scrapes a short code from a web page on a timer and logs each new one, keeping its state in
''' config.ini beside the executable. On load the form reads the /CODE and /LINK lines and shows the
''' link in rtbLink. The start button enables the timer and runs a check at once, and each tick runs
''' another. Each check downloads the page, trims it to a marker, cuts out the code and passes it to
''' checkNewCodes, which compares it with the stored /OLDCODE. A different code goes to rtbDebug if
''' it contains a filtered word, otherwise to rtbDiscord, and either way becomes the new /OLDCODE.
''' </summary>
Public Class Form1
#Region "Globals"
    ''' <summary>
    ''' Number of checks started, shown in lblTotalRuns; it is never reset.
    ''' </summary>
    Dim totalRuns As Integer = 0
    ''' <summary>
    ''' Code cut out by the latest check; reset to Nothing at the start of each check and read by
    ''' checkNewCodes.
    ''' </summary>
    Dim userNCoinCode As String = Nothing
#End Region
    ''' <summary>
    ''' The whole file is read and closed before CreateText truncates it, so the rewrite keeps every
    ''' other line in order and replaces each /CODE= line with the given code.
    ''' </summary>
    Private Function saveNewCode(code As String)
        Dim fileReader As System.IO.StreamReader
        fileReader = System.IO.File.OpenText(Application.StartupPath & "\config.ini")
        Dim temp As String
        Dim data As String = ""
        Do While fileReader.Peek <> -1
            temp = fileReader.ReadLine
            If temp.StartsWith("/CODE=") Then
                temp = "/CODE=" & code
            End If
            data &= temp & vbNewLine
        Loop
        fileReader.Close()
        Dim outFile As System.IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath & "\config.ini")
        outFile.Write(data)
        outFile.Close()
        Return Nothing
    End Function
    ''' <summary>
    ''' Works like saveNewCode but on /OLDCODE= lines; if there is no such line, the file is
    ''' rewritten unchanged.
    ''' </summary>
    Private Function saveOldCode(code As String)
        Dim fileReader As System.IO.StreamReader
        fileReader = System.IO.File.OpenText(Application.StartupPath & "\config.ini")
        Dim temp As String
        Dim data As String = ""
        Do While fileReader.Peek <> -1
            temp = fileReader.ReadLine
            If temp.StartsWith("/OLDCODE=") Then
                temp = "/OLDCODE=" & code
            End If
            data &= temp & vbNewLine
        Loop
        fileReader.Close()
        Dim outFile As System.IO.StreamWriter = System.IO.File.CreateText(Application.StartupPath & "\config.ini")
        outFile.Write(data)
        outFile.Close()
        Return Nothing
    End Function
    Private Function checkNewCodes()
        Application.DoEvents()
        Dim storedCoinCodeFile As System.IO.StreamReader
        Dim storedCoinCode As String = ""
        storedCoinCodeFile = System.IO.File.OpenText(Application.StartupPath & "\config.ini")
        Dim temp As String
        Do While storedCoinCodeFile.Peek <> -1
            temp = storedCoinCodeFile.ReadLine()
            ' If several /OLDCODE= lines exist, the last one wins.
            If temp.StartsWith("/OLDCODE=") Then
                storedCoinCode = temp.Substring(Len("/OLDCODE="))
            End If
        Loop

        ' A match means this code was already reported, so nothing is appended or saved.
        If storedCoinCode = userNCoinCode Then
            storedCoinCodeFile.Close()
            Return Nothing
        End If

        storedCoinCodeFile.Close()

        Dim badWords As New List(Of String)
        badWords.Add("GDC")
        badWords.Add("VGDC")
        Dim filter As Boolean = False
        For Each word In badWords
            ' Case-sensitive substring test; one hit is enough to divert the code.
            If userNCoinCode.Contains(word) Then
                filter = True
            End If
        Next
        ' Filtered codes still become /OLDCODE, so later ticks on the same page stop at the
        ' comparison above instead of logging them again.
        If filter = True Then
            rtbDebug.AppendText(userNCoinCode & vbNewLine)
            saveOldCode(userNCoinCode)
            Return Nothing
        End If

        rtbDiscord.AppendText(userNCoinCode & vbNewLine)

        saveOldCode(userNCoinCode)

        Return Nothing
    End Function
    Private Function getNewCoinCode()
        ' Counted before the download, so failed checks are included.
        totalRuns += 1
        lblTotalRuns.Text = totalRuns
        userNCoinCode = Nothing
        rtbDebug.AppendText("Checking if black desert coin code has been updated." & vbNewLine)
        Dim client As New System.Net.WebClient
        Dim fileText As String
        Dim line As String
        Dim searchTerm As String = "first"
        rtbDebug.AppendText("Storing file text" & vbNewLine)
        Try
            ' On any download error the message is logged and the check ends before parsing.
            ' Finally disposes the client in both cases.
            fileText = client.DownloadString(rtbLink.Text)
        Catch ex As Exception
            rtbDebug.AppendText(ex.Message & vbNewLine)
            Return Nothing
        Finally
            client.Dispose()
        End Try
        ' Each pass cuts the text to just after the next "first", while there is one. The pass count
        ' is the page length Mod 1000, so a 12345-character page gives passes 0 to 345.
        For i = 0 To (fileText.Length Mod 1000)
            ' With no "first" left, IndexOf gives -1 and Math.Max turns it into 0, so line is the
            ' whole text and the check below leaves fileText unchanged.
            line = fileText.Substring(Math.Max(fileText.IndexOf(searchTerm), 0))
            If line.StartsWith("first") Then
                fileText = line.Substring(Len("first"))
            End If
        Next
' This label loop drops one character at a time. It ends when the text starts with " dsa=", or is empty.
reCheck:
        If fileText.StartsWith(" dsa=") Then
            rtbDebug.AppendText("Grabbing the coin code from the file." & vbNewLine)
            ' Keeps the text through its first ')' and then skips a fixed prefix the length of "
            ' dsa= )(", which is 8 characters.
            userNCoinCode = fileText.Remove(fileText.IndexOf(")"c) + 1).Substring(Len(" dsa= )("))
            rtbDebug.AppendText(userNCoinCode & vbNewLine)
        Else
            rtbDebug.AppendText("Didnt contain info, Removing the first charcter and searching again" & vbNewLine)
            ' Empty text means the marker was never found, so the check ends without calling
            ' checkNewCodes.
            If fileText = "" Then Return Nothing
            fileText = fileText.Substring(1)
            GoTo reCheck
        End If
        Application.DoEvents()

        rtbDebug.AppendText("found 5 letter coin code. seperating for discord output..." & vbNewLine)

        ' Drops a further 28 characters, the length of the quoted literal.
        userNCoinCode = userNCoinCode.Substring(Len("getRequestResult(1)(0"",""0"")"""))
        rtbDebug.AppendText(userNCoinCode & vbNewLine)
        Application.DoEvents()
        checkNewCodes()
        Return Nothing
    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rtbDebug.Clear()
        Dim storedCoinCodeFile As System.IO.StreamReader
        Dim storedCoinCodePath As String = Application.StartupPath & "\config.ini"
        Dim storedCoinCode As String = ""
        Dim storedLink As String = ""

        ' Without the file the form exits before any check can run, so the later reads can expect
        ' it.
        If My.Computer.FileSystem.FileExists(storedCoinCodePath) Then
            storedCoinCodeFile = System.IO.File.OpenText(storedCoinCodePath)
        Else
            MessageBox.Show("CORRUPTION: Code file 'config.ini' cannot be found. You will need to input the first coin code in the now - empty box. Failure to do so will result in error. Also, create a new file called 'config.ini' and organize the data like the example file provided: 'config_example.ini'.", "CODE_FILE_NOT_FOUND Error")
            Application.Exit()
            Return
        End If

        Dim temp As String

        Do While storedCoinCodeFile.Peek <> -1
            temp = storedCoinCodeFile.ReadLine()
            ' Each /CODE or /LINK line overwrites the earlier value, so the last one wins.
            ' /OLDCODE lines match neither prefix, and storedCoinCode is only logged.
            If temp.StartsWith("/CODE") Then
                storedCoinCode = temp.Substring(Len("/CODE="))
            ElseIf temp.StartsWith("/LINK") Then
                storedLink = temp.Substring(Len("/LINK="))
            End If
        Loop

        rtbDebug.AppendText("STARTING." & vbNewLine)
        rtbDebug.AppendText("Loading code from config.ini" & vbNewLine)
        rtbDebug.AppendText("Last coin code: [" & storedCoinCode & "]" & vbNewLine)
        rtbDebug.AppendText("Code page link found: [" & storedLink & "]" & vbNewLine)
        rtbDebug.AppendText("Creating discord connection..." & vbNewLine)

        ' Every check downloads whatever rtbLink holds, so edits to the box apply from the next
        ' check on.
        Me.rtbLink.Text = storedLink

        rtbDebug.AppendText("Finished." & vbNewLine)
        rtbDebug.AppendText("WAITING FOR USER INPUT." & vbNewLine)

        storedCoinCodeFile.Close()
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        rtbDebug.AppendText("User pressed start button. initiating code grab." & vbNewLine)
        ' Enabling the timer first makes checks repeat on each tick, while the call below runs the
        ' first check immediately.
        timerCheck.Enabled = True
        getNewCoinCode()
    End Sub

    Private Sub timerCheck_Tick(sender As Object, e As EventArgs) Handles timerCheck.Tick
        getNewCoinCode()
    End Sub
End Class
