' Opens chat-room windows as xterm windows of a given class and title, and closes them.
Friend Class Rooms
    Implements IDisposable

    ''' <summary>
    ''' Keyed by title, so opening a title again replaces its earlier entry.
    ''' </summary>
    Private ReadOnly Terminals As New Dictionary(Of String, Process)

    Public Sub Open(ByVal WinClass As String, ByVal Title As String)
        ' The title is quoted so that titles with spaces stay one argument.
        Terminals(Title) = Start("xterm", "-class " & WinClass & " -T """ & Title & """")
        WaitFor(Title, True)
    End Sub

    Public Sub Close(ByVal Title As String)
        Terminals(Title).Kill()
        Terminals(Title).WaitForExit()
        WaitFor(Title, False)
    End Sub

    Private Shared Function Start(ByVal Program As String, ByVal Arguments As String) As Process
        ' Standard output is redirected so that xwininfo's listing can be read.
        Return Process.Start(New ProcessStartInfo(Program, Arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
    End Function

    Private Shared Sub WaitFor(ByVal Title As String, ByVal Shown As Boolean)
        ' Makes 100 tries 100 ms apart, about ten seconds, before it gives up.
        For Attempt = 1 To 100
            Dim TopLevel = Start("xwininfo", "-root -children").StandardOutput.ReadToEnd()
            ' Returns when the window's presence equals Shown, so this one loop waits for opening
            ' and also for closing.
            If TopLevel.Contains("""" & Title & """: (""xterm""") = Shown Then Return
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException(Title)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Terminal In Terminals.Values
            If Not Terminal.HasExited Then Terminal.Kill()
        Next
    End Sub
End Class
