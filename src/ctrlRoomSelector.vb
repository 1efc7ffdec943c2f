''' <summary>
''' Lists the captions of top-level windows whose window class exactly matches a configured class,
''' so the user can pick one as the room name. SetWinClass sets that class once and fills the list.
''' Opening the drop-down refills it. EnumWindows calls FindChatRoomHandle for each top-level
''' window, which adds matching captions to cbxRoomName. RoomRefresh then keeps the current text
''' only if it still matches a listed caption.
''' </summary>
Public Class ctrlRoomSelector
    Public ReadOnly Property RoomName() As String
        Get
            Return cbxRoomName.Text
        End Get
    End Property

    Private Delegate Function EnumWindowsCallback(ByVal hWnd As Integer, ByVal lParam As Integer) As Boolean
    Private Declare Function EnumWindows Lib "user32.dll" (ByVal callback As EnumWindowsCallback, ByVal lParam As Integer) As Integer
    Private Declare Sub GetWindowText Lib "user32.dll" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer)
    Private Declare Function GetClassName Lib "user32.dll" Alias "GetClassNameA" (ByVal hwnd As Integer, ByVal lpClassName As System.Text.StringBuilder, ByVal cch As Integer) As Integer



    Private ClassName As String = String.Empty
    Private Const StringBufferLength As Integer = 255

    Public Sub SetWinClass(ByVal WinClass As String)
        ' Only the first non-empty class takes effect, and the list is filled only on that call;
        ' later calls are ignored.
        If ClassName = String.Empty Then
            ClassName = WinClass
            RoomRefresh()
        End If
    End Sub

    Public Sub ConnToCaption(ByVal Caption As String, ByVal bR2L As Boolean)
        If bR2L Then
            Me.lblConnTo.RightToLeft = Windows.Forms.RightToLeft.Yes
        Else
            Me.lblConnTo.RightToLeft = Windows.Forms.RightToLeft.No
        End If
        Me.lblConnTo.Text = Caption
    End Sub

    Private Sub RoomRefresh()
        Try

            cbxRoomName.Items.Clear()
            FindPalRooms()
            ' With no current text the first entry is picked; if nothing matched, Items.Item(0)
            ' throws and the outer Catch clears the box.
            If cbxRoomName.Text = String.Empty Then
                cbxRoomName.Text = cbxRoomName.Items.Item(0).ToString()
            Else
                ' FindStringExact returns -1 when no listed caption equals the current text.
                If cbxRoomName.FindStringExact(cbxRoomName.Text) = -1 Then
                    'this is no longer a valid room
                    Try
                        cbxRoomName.Text = cbxRoomName.Items.Item(0).ToString()
                    Catch
                        cbxRoomName.Text = ""
                    End Try

                End If
            End If
        Catch
            cbxRoomName.Items.Clear()
            cbxRoomName.Text = ""
        End Try
    End Sub

    Private Sub FindPalRooms()
        EnumWindows(AddressOf FindChatRoomHandle, 0)
    End Sub

    Private Function FindChatRoomHandle(ByVal hWnd As Integer, ByVal lParam As Integer) As Boolean
        Dim sb As New System.Text.StringBuilder(StringBufferLength)
        Dim sbClass As New System.Text.StringBuilder(StringBufferLength)


        GetClassName(hWnd, sbClass, StringBufferLength)
        ' The comparison is exact and case-sensitive; class names and captions are read into
        ' buffers of at most 255 characters.
        If sbClass.ToString = ClassName Then
            GetWindowText(hWnd, sb, StringBufferLength)
            cbxRoomName.Items.Add(sb.ToString())
        End If

        ' Returning True keeps EnumWindows going through every top-level window.
        FindChatRoomHandle = True
    End Function

    Private Sub ctrlRoomSelector_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Height is fixed at 40; both child widths track the control with a 4-pixel margin.
        If Me.Height <> 40 Then Me.Height = 40
        cbxRoomName.Width = Me.Width - 4
        lblConnTo.Width = Me.Width - 4
    End Sub

    Private Sub cbxRoomName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxRoomName.DropDown
        RoomRefresh()
    End Sub
End Class
