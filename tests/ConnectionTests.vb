<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The assembly-wide setting above runs these tests one at a time, which they need because every
''' MeterWindow links the same fixed path /dev/ttyUSB9 and sets the test thread's synchronization
''' context.
''' </summary>
Public Class ConnectionTests

    <Fact>
    Public Sub Start_OpensTheTitledWindowWithTheLastPortSelected()
        Using w As New MeterWindow
            Assert.Equal("FM 302 Control 2.2.0.20", w.Form.Text)
            Assert.Equal("2.2.0.20", w.Find(Of StatusStrip)("StatusStrip1").Items("tsslVersion").Text)
            Dim ports = w.Find(Of ComboBox)("cmbPort")
            Assert.Contains(MeterWindow.Port, ports.Items.Cast(Of String))
            ' With the link just created at MeterWindow.Port, the window is expected to select the
            ' last entry of its port list on start.
            Assert.Equal(ports.Items.Count - 1, ports.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub Connect_ShowsTheMeterAndDisconnectClearsIt()
        Using w As New MeterWindow
            w.Connect()
            Assert.Equal("disconnect", w.Find(Of Button)("btnConnect").Text)
            Assert.True(w.Find(Of ComboBox)("cmbCoupling").Enabled)
            Assert.Equal("serial number: 18088270001", w.Find(Of Label)("lblSerial").Text)
            Assert.Equal("firmware version: V1.40", w.Find(Of Label)("lblVersion").Text)
            ' A reading is shown first so that the disconnect below has a display to clear.
            w.Reading("0.1234 T")

            w.Find(Of Button)("btnConnect").PerformClick()
            ' Expect passes over any other commands until "Log off" arrives, so the assertions run
            ' only after the disconnect has gone out.
            w.Expect("Log off")
            Assert.Equal("connect", w.Find(Of Button)("btnConnect").Text)
            Assert.Equal("serial number:", w.Find(Of Label)("lblSerial").Text)
            Assert.Equal("", w.Find(Of Label)("lblDisplay").Text)
            Assert.False(w.Find(Of ComboBox)("cmbCoupling").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PortList_FollowsThePortsAndAVanishedConnectedPortDisconnects()
        Using w As New MeterWindow
            Dim ports = w.Find(Of ComboBox)("cmbPort")
            Const Plugged As String = "/dev/ttyUSB8"
            Try
                ' An empty file at a /dev path is enough for the window to list a new port; the
                ' Finally removes it even when the wait fails.
                IO.File.WriteAllText(Plugged, "")
                w.WaitFor(Function() ports.Items.Contains(Plugged))
            Finally
                IO.File.Delete(Plugged)
            End Try
            w.WaitFor(Function() Not ports.Items.Contains(Plugged))

            w.Connect()
            ' Only the link's name goes; socat keeps the pseudo-terminal open, so the window must
            ' notice the vanished name and disconnect by itself.
            w.Unplug()
            w.WaitFor(Function() Not ports.Items.Contains(MeterWindow.Port))
            Assert.Equal("connect", w.Find(Of Button)("btnConnect").Text)
            Assert.False(w.Find(Of ComboBox)("cmbCoupling").Enabled)
        End Using
        Using w As New MeterWindow
            w.Connect()
            w.HangUp()
            Dim hungUp As Date = Now
            w.WaitFor(Function() Not w.Find(Of ComboBox)("cmbPort").Items.Contains(MeterWindow.Port))
            ' WaitFor can return without failing if the window blocked in a handler and then met
            ' the condition, so the time since the hang-up is checked on its own.
            Assert.True(Now < hungUp.AddSeconds(5), "the window stopped answering when the line hung up")
            Assert.Equal("connect", w.Find(Of Button)("btnConnect").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Closing_DisconnectsAndDeletesTheTemporaryLog()
        Using w As New MeterWindow
            w.Connect()
            w.Reading("0.1234 T")
            w.Find(Of RadioButton)("rbLogSingle").Checked = True
            w.Find(Of Button)("btnLogSingle").PerformClick()
            ' Single logging writes to a temporary file whose private name is read by reflection,
            ' so its removal on close can be checked.
            Dim log As String = w.Field("tempLogFileName")
            Assert.True(IO.File.Exists(log))

            w.Form.Close()
            w.Expect("Log off")
            Assert.False(IO.File.Exists(log))
        End Using
    End Sub

End Class
