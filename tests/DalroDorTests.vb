' The form as the program shows it, on the boards of the stand-in FTD2XX.DLL in stubs/.
Public Class DalroDorTests
    Implements IDisposable

    Private Shown As Global.DalroDor.DalroDor
    ' The texts of the MsgBoxes the form raised, each closed by the timer.
    Private ReadOnly Messages As New List(Of String)
    Private WithEvents MessageCloser As New Timer With {.Interval = 50}

    ' Shows a new form with these boards connected: "serial,description,inputs;...".
    Private Sub Start(ByVal boards As String)
        Dispose()
        Environment.SetEnvironmentVariable("FTD2XX_BOARDS", boards)
        MessageCloser.Start()
        Shown = New Global.DalroDor.DalroDor()
        Shown.Show()
    End Sub

    Private Function Part(ByVal name As String) As Object
        Return Shown.Controls.Find(name, True)(0)
    End Function

    ' The eight LEDs, "1" for lit, LED0 first.
    Private Function Lights() As String
        Dim Lit As String = ""
        For Index As Integer = 0 To 7
            Lit &= If(Part("LED" & Index).BackColor = System.Drawing.Color.LightGreen, "1", "0")
        Next
        Return Lit
    End Function

    Private Sub MessageCloser_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles MessageCloser.Tick
        For Each Open As Form In Application.OpenForms
            If TypeOf Open IsNot Global.DalroDor.DalroDor Then
                Messages.Add(Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Open))
                Open.Close()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MessageCloser.Stop()
        If Shown IsNot Nothing Then Shown.Close()
    End Sub

    <Fact>
    Public Sub StartListsEveryBoardAndSelectsTheFirst()
        Start("LIST1,USB Relay Board,0;LIST2,Second Board,0")
        Dim Devices As Object = Part("DeviceList")
        Assert.Equal(2, Devices.Items.Count)
        Assert.Equal("USB Relay Board LIST1", Devices.Items(0))
        Assert.Equal("Second Board LIST2", Devices.Items(1))
        Assert.Equal(0, Devices.SelectedIndex)
        Assert.Empty(Messages)
    End Sub

    ' Ticks these relays/outputs (1 to 8) alone and presses Set.
    Private Sub SetRelays(ByVal ParamArray outputs() As Integer)
        For Index As Integer = 0 To 7
            Part("SetBits").SetItemChecked(Index, Array.IndexOf(outputs, Index + 1) >= 0)
        Next
        Part("SetUSB").PerformClick()
    End Sub

    ' Reads with "Read Inputs" or "Relay Status" and returns the LEDs.
    Private Function Read(ByVal choice As String) As String
        Part(choice).Checked = True
        Part("ReadUSB").PerformClick()
        Return Lights()
    End Function

    ' Presses the button and takes the boards out of the list 50 ms later, during the form's
    ' 100 ms wait for the answer; then puts them back.
    Private Sub Unplugged(ByVal button As String)
        Dim Boards As String = Environment.GetEnvironmentVariable("FTD2XX_BOARDS")
        Dim Unplug As New Threading.Thread(Sub()
                                               Threading.Thread.Sleep(50)
                                               Environment.SetEnvironmentVariable("FTD2XX_BOARDS", "")
                                           End Sub)
        Unplug.Start()
        Part(button).PerformClick()
        Unplug.Join()
        Environment.SetEnvironmentVariable("FTD2XX_BOARDS", Boards)
    End Sub

    <Fact>
    Public Sub SetThenRelayStatusLightsTheTickedRelays()
        Start("SET1,USB Relay Board,0")
        SetRelays(1, 3)
        Assert.Equal("10100000", Read("RelayStatus"))
        ' Unplugged while Set or Read waits for the answer: the board opens again once it is back.
        Unplugged("SetUSB")
        Unplugged("ReadUSB")
        SetRelays(2)
        Assert.Equal("01000000", Read("RelayStatus"))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ReadInputsLightsTheBoardInputs()
        Start("INPUTS1,USB Relay Board,165")
        Assert.Equal("10100101", Read("ReadInputs"))
    End Sub

    <Fact>
    Public Sub ChosenBoardIsTheOneSetAndRead()
        Start("CHOSEN1,USB Relay Board,1;CHOSEN2,USB Relay Board,128")
        Part("DeviceList").SelectedIndex = 1
        SetRelays(2)
        Assert.Equal("01000000", Read("RelayStatus"))
        Assert.Equal("00000001", Read("ReadInputs"))
        Part("DeviceList").SelectedIndex = 0
        Assert.Equal("00000000", Read("RelayStatus"))
    End Sub

    <Fact>
    Public Sub BoardThatCannotBeOpenedFailsAndKeepsItsRelays()
        ' None connected: the start says so, the window stays open, and Set can't open a board.
        Start("")
        Assert.True(Shown.Visible)
        SetRelays(1)
        Assert.Equal({"No Device Connected", "Failed to open device."}, Messages)
        ' Gone since the list was made.
        Start("GONE1,USB Relay Board,0")
        Messages.Clear()
        Environment.SetEnvironmentVariable("FTD2XX_BOARDS", "")
        SetRelays(1)
        Assert.Equal({"Failed to open device."}, Messages)
        Environment.SetEnvironmentVariable("FTD2XX_BOARDS", "GONE1,USB Relay Board,0")
        Assert.Equal("00000000", Read("RelayStatus"))
    End Sub
End Class
