''' <summary>
''' Checks that each setting control on a connected MeterWindow sends the matching command and
''' follows the meter's answer, covering keyboard lock, sound, coupling, gain, unit, mode,
''' integration time, filter, reference, zero and restoring defaults. Commands going out are checked
''' with Expect or Sent, while meter replies arrive through Send and Reading. Values typed into the
''' combo boxes are flagged by an invalid label while typing and on Leave are either sent or
''' reverted. Gain and unit changes are followed by a range query, and the unit and mode lists
''' depend on the reported serial number and firmware.
''' </summary>
Public Class SettingTests

    <Fact>
    Public Sub KeyboardLock_SendsTheSettingAndTakesTheMetersAnswerWithoutEcho()
        Using w As New MeterWindow
            w.Connect()
            Dim keyboard = w.Find(Of CheckBox)("chkKeyboard")
            Assert.True(keyboard.Checked)
            ' Unchecking locks the keys, since the box is checked while the keys are unlocked.
            keyboard.Checked = False
            w.Expect("keys off")
            ' The last of the two replies wins, and setting the box from a reply must not send
            ' keys on back to the meter.
            w.Send("keys are locked", "keys are unlocked")
            Assert.True(keyboard.Checked)
            Assert.DoesNotContain("keys on", w.Sent())
        End Using
    End Sub

    <Fact>
    Public Sub Sound_SendsTheSetting()
        Using w As New MeterWindow
            w.Connect()
            w.Find(Of CheckBox)("chkSound").Checked = False
            w.Expect("sound off")
        End Using
    End Sub

    <Fact>
    Public Sub Coupling_SendsTheSettingAndShowsTheAnswer()
        Using w As New MeterWindow
            w.Connect()
            Dim coupling = w.Find(Of ComboBox)("cmbCoupling")
            coupling.SelectedItem = "AC"
            w.Expect("coupling AC")
            w.Send("coupling is DC")
            Assert.Equal("DC", coupling.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Gain_SendsTheSettingAndAsksForTheRange()
        Using w As New MeterWindow
            w.Connect()
            w.Find(Of ComboBox)("cmbGain").SelectedItem = "x100"
            ' A gain change is followed by a range query, whose reply updates the range label.
            w.Expect("gain 100", "range")
            w.Send("analog gain is x100", "range is 20 mT")
            Assert.Equal("x100", w.Find(Of ComboBox)("cmbGain").Text)
            Assert.Equal("20 mT", w.Find(Of Label)("lblRangeValue").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Unit_ListsTheUnitsOfTheMeterAndSendsTheChoice()
        Using w As New MeterWindow
            w.Connect()
            Dim unit = w.Find(Of ComboBox)("cmbUnit")
            ' The unit list holds pairs of state and name, and only the names are compared here.
            Assert.Equal({"Tesla", "Gauss", "Oersted", "A/m", "A/cm"}, unit.Items.Cast(Of KeyValuePair(Of FM302_Control.FM302.UnitState, String)).Select(Function(item) item.Value))
            Assert.Equal("Tesla", unit.Text)
            unit.SelectedIndex = unit.FindString("Gauss")
            w.Expect("unit G", "range")
            ' The meter's short name Gs maps back to the Gauss entry.
            w.Send("unit is Gs")
            Assert.Equal("Gauss", unit.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UnitAndModeLists_DependOnSerialNumberAndFirmware()
        Using w As New MeterWindow
            w.Connect(serial:="17998270001")
            Dim unit = w.Find(Of ComboBox)("cmbUnit")
            Dim mode = w.Find(Of ComboBox)("cmbMode")
            ' The counts are pinned after each serial number and firmware reply; here only
            ' firmware V2.00 brings the fifth unit, and V1.3 lacks abs. Max.
            Assert.Equal(4, unit.Items.Count)
            Assert.Equal(5, mode.Items.Count)
            w.Send("serial no. is 18081230001")
            Assert.Equal(4, unit.Items.Count)
            w.Send("serial no. is 18088270001", "firmware version is V1.3")
            Assert.Equal(4, unit.Items.Count)
            Assert.Equal(-1, mode.FindStringExact("abs. Max"))
            w.Send("firmware version is V2.00")
            Assert.Equal(5, unit.Items.Count)
            Assert.Equal(5, mode.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Mode_ListsTheModesAndSendsTheChoice()
        Using w As New MeterWindow
            w.Connect()
            w.Reading("0.1000 T")
            Dim mode = w.Find(Of ComboBox)("cmbMode")
            Assert.Equal("absolute", mode.Text)
            mode.SelectedIndex = mode.FindStringExact("Minimum")
            w.Expect("minimum")
            ' Each mode sends its own command, and abs. Max sends amax.
            mode.SelectedIndex = mode.FindStringExact("abs. Max")
            w.Expect("amax")
        End Using
    End Sub

    <Fact>
    Public Sub Time_SendsAPickOrAValidTypedValueAndRevertsAnInvalidOne()
        Using w As New MeterWindow
            w.Connect()
            Dim time = w.Find(Of ComboBox)("cmbTime")
            Dim invalid = w.Find(Of Label)("lblTimeInvalid")
            time.SelectedItem = "1000"
            w.Expect("time 1000")
            w.Send("integration time is 1000")
            ' 250, 0 and 25600 are each flagged while typed and on Leave revert to 1000, the time
            ' the meter last reported.
            For Each typed As String In {"250", "0", "25600"}
                time.Text = typed
                Assert.True(invalid.Visible, typed)
                MeterWindow.Leave(time)
                Assert.Equal("1000", time.Text)
                Assert.False(invalid.Visible)
            Next
            time.Text = "25500"
            Assert.False(invalid.Visible)
            MeterWindow.Leave(time)
            ' 25500 is accepted, and after the Expect above it is the only command sent.
            Assert.Equal({"time 25500"}, w.Sent())
        End Using
    End Sub

    <Fact>
    Public Sub Filter_SendsAPickOrAValidTypedValueAndRevertsAnInvalidOne()
        Using w As New MeterWindow
            w.Connect()
            Dim filter = w.Find(Of ComboBox)("cmbFilter")
            Dim invalid = w.Find(Of Label)("lblFilterInvalid")
            filter.SelectedItem = "4"
            w.Expect("filter 4")
            ' No reply confirmed the picked 4, and invalid 0 and 65 revert to 1, whereas the time
            ' box reverts to the 1000 the meter reported.
            For Each typed As String In {"0", "65"}
                filter.Text = typed
                Assert.True(invalid.Visible, typed)
                MeterWindow.Leave(filter)
                Assert.Equal("1", filter.Text)
            Next
            filter.Text = "64"
            MeterWindow.Leave(filter)
            Assert.Equal({"filter 64"}, w.Sent())
        End Using
    End Sub

    <Fact>
    Public Sub Reference_IsSentInRelativeModeOnly()
        Using w As New MeterWindow
            w.Connect()
            Dim reference = w.Find(Of ComboBox)("cmbReference")
            w.Reading("0.1000 T, ref 0.0500 T")
            Assert.Equal("0.0500", reference.Text)
            reference.SelectedItem = "5"
            ' The command has two spaces after relative, and a typed 0.25 goes out without its
            ' leading zero.
            w.Expect("relative  5")
            reference.Text = "0.25"
            MeterWindow.Leave(reference)
            w.Expect("relative  .25")
            ' Readings without a ref part leave relative mode, after which a typed reference sends
            ' nothing.
            w.Reading("0.1000 T")
            w.Reading("0.1000 T")
            reference.Text = "2"
            MeterWindow.Leave(reference)
            Assert.Empty(w.Sent())
        End Using
    End Sub

    <Fact>
    Public Sub Zero_AutoWaitsForTheMeterAndTypedValuesAreChecked()
        Using w As New MeterWindow
            w.Connect()
            Dim zero = w.Find(Of ComboBox)("cmbZero")
            Dim setting = w.Find(Of Label)("lblZeroSetting")
            zero.SelectedItem = "auto"
            ' Auto zeroing disables the box and shows the setting label until the meter reports
            ' the compensation value.
            w.Expect("zero set")
            Assert.False(zero.Enabled)
            Assert.True(setting.Visible)
            w.Send("zero compensation value is -120")
            Assert.Equal("-120", zero.Text)
            Assert.True(zero.Enabled)
            Assert.False(setting.Visible)

            w.Answer(DialogResult.OK)
            ' The out of range message goes to a dialog answered with OK, and the value after
            ' hence still fills the box.
            w.Send("offset out of range, hence zero compensation value is 26213")
            Assert.Equal("offset out of range", w.LastDialog)
            Assert.Equal("26213", zero.Text)

            ' −39321 is flagged and reverted to the last reported 26213, while −39320 is sent and
            ' shows the setting label again.
            zero.Text = "-39321"
            Assert.True(w.Find(Of Label)("lblZeroInvalid").Visible)
            MeterWindow.Leave(zero)
            Assert.Equal("26213", zero.Text)
            zero.Text = "-39320"
            MeterWindow.Leave(zero)
            w.Expect("zero -39320")
            Assert.True(setting.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RestoreDefault_AsksFirstThenRestoresAndReadsTheStatus()
        Using w As New MeterWindow
            w.Connect()
            Dim restore = w.Find(Of Button)("btnDefault")
            w.Answer(DialogResult.No)
            restore.PerformClick()
            ' Declining sends nothing; confirming sends default, then status and Log on.
            Assert.Equal("restore defaults", w.LastDialog)
            Assert.Empty(w.Sent())
            w.Answer(DialogResult.Yes)
            restore.PerformClick()
            w.Expect("default", "status", "Log on")
        End Using
    End Sub

End Class
