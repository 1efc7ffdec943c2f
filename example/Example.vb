' The shortest host program: Example.exe CLASS CAPTION [r2l]
Module Example
    Sub Main(ByVal args() As String)
        Dim Host As New Form With {.AutoSize = True}
        Dim Selector As New PalRoomSelector.ctrlRoomSelector
        Dim ShowRoom As New Button With {.Text = "RoomName", .Top = 44}
        ' RoomName is read at each click, so it gives the selection at that moment.
        AddHandler ShowRoom.Click, Sub() Console.WriteLine("RoomName=" & Selector.RoomName)
        Host.Controls.Add(Selector)
        Host.Controls.Add(ShowRoom)
        ' Needs at least two arguments, or args(1) throws; right-to-left is turned on only when a
        ' third argument is exactly "r2l".
        Selector.ConnToCaption(args(1), args.Length > 2 AndAlso args(2) = "r2l")
        Selector.SetWinClass(args(0))
        Application.Run(Host)
    End Sub
End Module
