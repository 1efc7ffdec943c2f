''' <summary>
''' Runs the room selector control inside a shown form against real xterm windows that Rooms opens,
''' and checks which titles it lists and which room it returns. Each test gets a fresh instance, so
''' every test has its own Rooms, form and selector. Dispose closes the form and then kills the
''' terminals. The helpers find the inner combo box and label by their control names. Listed sorts
''' the items so the checks do not depend on window order, and DropDown opens and closes the list to
''' start a refresh.
''' </summary>
Public Class RoomSelectorTests
    Implements IDisposable

    Private ReadOnly Rooms As New Rooms
    Private ReadOnly Host As New Form
    Private ReadOnly Selector As New ctrlRoomSelector

    Public Sub New()
        Host.Controls.Add(Selector)
        Host.Show()
    End Sub

    Private ReadOnly Property RoomList As ComboBox
        Get
            ' Looks the child up by its name; the indexer gives Nothing if the selector has no
            ' control with that name.
            Return Selector.Controls("cbxRoomName")
        End Get
    End Property

    Private Function Listed() As String()
        Return RoomList.Items.Cast(Of String)().OrderBy(Function(Name) Name).ToArray()
    End Function

    Private Sub DropDown()
        ' Opening the list and closing it again at once raises the drop-down that the refresh
        ' tests rely on, without leaving the list open.
        RoomList.DroppedDown = True
        RoomList.DroppedDown = False
    End Sub

    <Fact>
    Public Sub SetWinClassListsTheTitlesOfThatClassAndSelectsTheFirst()
        Rooms.Open("ListRoom", "Room One")
        Rooms.Open("ListRoom", "Room Two")
        Rooms.Open("Other", "Not me")
        ' ListRoomX begins with ListRoom, so this checks that a class must match in full and not
        ' as a prefix.
        Rooms.Open("ListRoomX", "Longer class")
        Selector.SetWinClass("ListRoom")
        Assert.Equal({"Room One", "Room Two"}, Listed())
        Assert.Equal(RoomList.Items(0), Selector.RoomName)
    End Sub

    <Fact>
    Public Sub ConnToCaptionSetsTheLabelAndItsDirection()
        Dim Label = Selector.Controls("lblConnTo")
        Selector.ConnToCaption("Connect to:", True)
        Assert.Equal("Connect to:", Label.Text)
        Assert.Equal(RightToLeft.Yes, Label.RightToLeft)
        Selector.ConnToCaption("Room", False)
        Assert.Equal(RightToLeft.No, Label.RightToLeft)
    End Sub

    <Fact>
    Public Sub RoomNameGivesTheChosenRoom()
        Rooms.Open("PickRoom", "Room One")
        Rooms.Open("PickRoom", "Room Two")
        Selector.SetWinClass("PickRoom")
        RoomList.SelectedIndex = 1
        Assert.Equal(RoomList.Items(1), Selector.RoomName)
    End Sub

    <Fact>
    Public Sub DropDownRefreshesTheList()
        Rooms.Open("OpenRoom", "First")
        Selector.SetWinClass("OpenRoom")
        ' This window opens after SetWinClass, so only a refresh at drop-down can list it.
        Rooms.Open("OpenRoom", "Later")
        DropDown()
        Assert.Equal({"First", "Later"}, Listed())
        RoomList.SelectedItem = "Later"
        DropDown()
        Assert.Equal("Later", Selector.RoomName)
        ' Once the chosen room is gone, the selection is expected to fall back to the one that
        ' remains.
        Rooms.Close("Later")
        DropDown()
        Assert.Equal("First", Selector.RoomName)
        Rooms.Close("First")
        DropDown()
        Assert.Empty(Listed())
        ' An empty list gives an empty string, not Nothing.
        Assert.Equal("", Selector.RoomName)
    End Sub

    <Fact>
    Public Sub KeepsItsHeightAndFitsItsPartsToItsWidth()
        Selector.Height = 100
        Selector.Width = 300
        ' The height stays at 40 whatever is set, and both children fill 296 of the 300 pixels.
        Assert.Equal(40, Selector.Height)
        Assert.Equal(296, RoomList.Width)
        Assert.Equal(296, Selector.Controls("lblConnTo").Width)
    End Sub

    <Fact>
    Public Sub OnlyTheFirstClassCounts()
        Rooms.Open("FirstClass", "Kept")
        Rooms.Open("SecondClass", "Ignored")
        Selector.SetWinClass("FirstClass")
        ' The second class is expected to be ignored.
        Selector.SetWinClass("SecondClass")
        DropDown()
        Assert.Equal({"Kept"}, Listed())
    End Sub

    <Fact>
    Public Sub AClassWithoutWindowsGivesAnEmptyList()
        Selector.SetWinClass("NoSuchRoom")
        Assert.Empty(Listed())
        Assert.Equal("", Selector.RoomName)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Dispose()
        Rooms.Dispose()
    End Sub
End Class
