''' <summary>
''' Drives a connected MeterWindow with meter replies and checks the readout labels. It covers the
''' range shown after connecting, the letter shown for positive and negative readings, the overload
''' and no probe messages, and the caption and value for each reading suffix (ref, |m|, min, max),
''' which also selects the mode. It also checks that no probe empties the mode and unit lists and
''' makes the next reading ask for the status, and that replies naming unknown values leave
''' coupling, gain and sound at their defaults.
''' </summary>
Public Class ReadoutTests

    <Fact>
    Public Sub Readout_ShowsValueRangePolarityOverloadAndNoProbe()
        Using w As New MeterWindow
            w.Connect()
            Dim display = w.Find(Of Label)("lblDisplay")
            Assert.Equal("2 T", w.Find(Of Label)("lblRangeValue").Text)
            w.Reading("0.1000 T")
            ' In absolute mode the value label shows S after a positive reading and N after a
            ' negative one.
            w.Reading("1.2345 T")
            Assert.Equal("S", w.Find(Of Label)("lblRefMinMaxValue").Text)
            w.Reading("-0.5000 T")
            Assert.Equal("N", w.Find(Of Label)("lblRefMinMaxValue").Text)
            w.Send("overload")
            Assert.Equal("overload", display.Text)
            w.Send("no probe")
            Assert.Equal("no probe", display.Text)
            ' No probe also blanks the range label.
            Assert.Equal("", w.Find(Of Label)("lblRangeValue").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Readout_ShowsEachModeWithItsOwnCaptionAndValue()
        Using w As New MeterWindow
            w.Connect()
            Dim caption = w.Find(Of Label)("lblRefMinMaxCaption")
            Dim value = w.Find(Of Label)("lblRefMinMaxValue")
            w.Reading("0.1000 T, ref 0.0500 T")
            Assert.Equal({"ref", "0.0500 T"}, {caption.Text, value.Text})
            w.Reading("0.1000 T, |m| 0.3000 T")
            Assert.Equal({"|m|", "0.3000 T"}, {caption.Text, value.Text})
            w.Reading("0.1000 T, min 0.0500 T")
            w.Reading("0.1000 T, max 0.2000 T")
            Assert.Equal({"max", "0.2000 T"}, {caption.Text, value.Text})
            ' Back in minimum mode with the same minimum: only the mode changes.
            w.Reading("0.1000 T, min 0.0500 T")
            Assert.Equal({"min", "0.0500 T"}, {caption.Text, value.Text})
            Assert.Equal("Minimum", w.Find(Of ComboBox)("cmbMode").Text)
        End Using
    End Sub

    <Fact>
    Public Sub NoProbe_EmptiesTheListsAndTheNextReadingAsksForTheStatus()
        Using w As New MeterWindow
            w.Connect()
            w.Send("no probe")
            Assert.Empty(w.Find(Of ComboBox)("cmbMode").Items)
            Assert.Empty(w.Find(Of ComboBox)("cmbUnit").Items)
            ' Sent is called only to drain earlier commands, so the Expect below sees just what
            ' the reading triggers.
            w.Sent()
            w.Reading("0.1000 T")
            w.Expect("status")
        End Using
    End Sub

    <Fact>
    Public Sub Replies_WithUnknownValuesAreIgnored()
        Using w As New MeterWindow
            w.Connect()
            w.Send("coupling is XY", "analog gain is x1000", "sound is loud")
            ' Each reply names a value the controls do not offer, so DC, x1 and sound on stay.
            Assert.Equal("DC", w.Find(Of ComboBox)("cmbCoupling").Text)
            Assert.Equal("x1", w.Find(Of ComboBox)("cmbGain").Text)
            Assert.True(w.Find(Of CheckBox)("chkSound").Checked)
        End Using
    End Sub

End Class
