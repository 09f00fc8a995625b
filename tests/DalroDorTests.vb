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
            If Open IsNot Shown Then
                Messages.Add(Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Open))
                Open.Close()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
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

    <Fact>
    Public Sub StartWithNoBoardSaysSoAndStaysOpen()
        Start("")
        Assert.Equal({"No Device Connected"}, Messages)
        Assert.True(Shown.Visible)
        Assert.Equal(0, Part("DeviceList").Items.Count)
    End Sub
End Class
