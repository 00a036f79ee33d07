Imports System.Windows.Forms.DataVisualization.Charting

Public Class OscilloscopeTests

    <Fact>
    Public Sub Trace_KeepsTheLast101ReadingsAndScalesFromRangeZoomAndReference()
        Using w As New MeterWindow
            w.Connect()
            Dim chart = w.Find(Of Chart)("OsziChart")
            Dim trace = chart.Series("OsziSeries").Points
            Dim axis = chart.ChartAreas("OsziChartArea").AxisY
            ' Readings 0.0010 T through 0.1040 T, 104 in all, of which the trace must keep only
            ' the newest 101.
            w.Send(Enumerable.Range(1, 104).Select(Function(i) (i / 1000).ToString("0.0000", Globalization.CultureInfo.InvariantCulture) & " T").ToArray)
            ' Waiting until the display shows the last value makes sure all 104 readings were
            ' handled before the point count is checked.
            w.WaitFor(Function() w.Find(Of Label)("lblDisplay").Text = "0.1040 T")
            Assert.Equal(101, trace.Count)

            ' A new range clears the trace; at 200 mT the axis spans ±251 with 50 mT gridlines and
            ' whole-number labels.
            w.Send("range is 200 mT")
            Assert.Equal(0, trace.Count)
            Assert.Equal(-251, axis.Minimum, 6)
            Assert.Equal(251, axis.Maximum, 6)
            Assert.Equal(50, axis.Interval, 6)
            Assert.Equal("0 mT", axis.LabelStyle.Format)
            ' Zoom x100 divides the span by 100, so the maximum drops from 251 to 2.51 and the
            ' labels gain a decimal place.
            w.Find(Of ComboBox)("cmbOsziY").SelectedItem = "x100"
            Assert.Equal(2.51, axis.Maximum, 6)
            Assert.Equal("0.0 mT", axis.LabelStyle.Format)
            w.Find(Of ComboBox)("cmbOsziY").SelectedItem = "x1"
            ' Back at x1, a 20 mT reference shifts the span down by 20: −251 − 20 = −271 and 251 −
            ' 20 = 231.
            w.Reading("10.00 mT, ref 20.00 mT")
            Assert.Equal(-271, axis.Minimum, 6)
            Assert.Equal(231, axis.Maximum, 6)
            ' An overload reply appends an empty point, leaving a gap in the trace instead of a
            ' value.
            w.Send("overload")
            Assert.True(trace.Last.IsEmpty)

            ' A new integration time also clears the trace and relabels the time per division.
            w.Send("integration time is 2000")
            Assert.Equal(0, trace.Count)
            Assert.Equal("20s per div", w.Find(Of Label)("lblTimeDiv").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveImage_WritesTheFormatOfTheExtensionOrElseOfTheFilter()
        ' A unique temporary folder, removed in Finally even when an assertion fails.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)
        IO.Directory.CreateDirectory(folder)
        Try
            Using w As New MeterWindow
                w.Connect()
                w.Reading("0.5000 T")
                w.Reading("-0.5000 T")
                Dim save = w.Find(Of Button)("btnSaveImage")
                ' The .gif extension decides the format, so the file must begin with the GIF
                ' signature.
                w.Answer(DialogResult.OK, IO.Path.Combine(folder, "trace.gif"), 1)
                save.PerformClick()
                Assert.Equal("GIF8", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(IO.Path.Combine(folder, "trace.gif")), 0, 4))
                ' The .v2 extension names no image format, so the format follows the filter given
                ' as 2: .png is appended, and bytes 1 to 3 of the PNG signature spell PNG.
                w.Answer(DialogResult.OK, IO.Path.Combine(folder, "trace.v2"), 2)
                save.PerformClick()
                Assert.Equal("PNG", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(IO.Path.Combine(folder, "trace.v2.png")), 1, 3))
            End Using
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub LimitCompare_ColoursTheResultAndShowsTheLimitsInTheGraph()
        Using w As New MeterWindow
            w.Connect()
            Dim higher = w.Find(Of Label)("lblLimitHigher")
            Dim ok = w.Find(Of Label)("lblLimitOK")
            Dim lower = w.Find(Of Label)("lblLimitLower")
            Dim chart = w.Find(Of Chart)("OsziChart")
            w.Find(Of TextBox)("txtUpperLimit").Text = "0.5"
            w.Find(Of TextBox)("txtLowerLimit").Text = "-0.5"
            ' With limits 0.5 and −0.5, a reading of 0.6 lights only the upper label red while the
            ' others stay in their dark shades.
            w.Reading("0.6000 T")
            Assert.Equal({Drawing.Color.Red, Drawing.Color.DarkGreen, Drawing.Color.DarkRed}, {higher.BackColor, ok.BackColor, lower.BackColor})
            ' A reading exactly at a limit counts as inside, so 0.5 lights the OK label.
            w.Reading("0.5000 T")
            Assert.Equal({Drawing.Color.DarkRed, Drawing.Color.Lime, Drawing.Color.DarkRed}, {higher.BackColor, ok.BackColor, lower.BackColor})
            w.Reading("-0.6000 T")
            Assert.Equal({Drawing.Color.DarkRed, Drawing.Color.DarkGreen, Drawing.Color.Red}, {higher.BackColor, ok.BackColor, lower.BackColor})

            Assert.False(chart.Series("UpperLimit").Enabled)
            w.Find(Of CheckBox)("chkShowLimitInOszi").Checked = True
            Assert.True(chart.Series("UpperLimit").Enabled)
            ' Once shown, each limit line has one point per trace slot, 101, of which 26 stay
            ' empty.
            Assert.Equal(101, chart.Series("LowerLimit").Points.Count)
            Assert.Equal(26, chart.Series("LowerLimit").Points.Where(Function(point) point.IsEmpty).Count)

            ' A lower limit above the upper one shows the invalid label, hides the limit lines and
            ' stops the comparison, so 0.7 lights nothing.
            w.Find(Of TextBox)("txtLowerLimit").Text = "1"
            Assert.True(w.Find(Of Label)("lblLimitInvalid").Visible)
            Assert.False(chart.Series("UpperLimit").Enabled)
            w.Reading("0.7000 T")
            Assert.Equal({Drawing.Color.DarkRed, Drawing.Color.DarkGreen, Drawing.Color.DarkRed}, {higher.BackColor, ok.BackColor, lower.BackColor})
        End Using
    End Sub

    <Fact>
    Public Sub LimitCompare_IgnoringPolarityComparesTheMagnitude()
        Using w As New MeterWindow
            w.Connect()
            Dim ok = w.Find(Of Label)("lblLimitOK")
            Dim polarity = w.Find(Of CheckBox)("chkIgnorePolarity")
            w.Find(Of TextBox)("txtUpperLimit").Text = "-0.2"
            w.Find(Of TextBox)("txtLowerLimit").Text = "-0.5"
            ' With upper −0.2 and lower −0.5 and polarity counted, 0.3 lies above the upper limit.
            w.Reading("0.3000 T")
            Assert.Equal(Drawing.Color.Red, w.Find(Of Label)("lblLimitHigher").BackColor)
            polarity.Checked = True
            ' Ignoring polarity, 0.3001 falls between the limit magnitudes 0.2 and 0.5.
            w.Reading("0.3001 T")
            Assert.Equal(Drawing.Color.Lime, ok.BackColor)
            w.Find(Of TextBox)("txtUpperLimit").Text = "0.5"
            w.Find(Of TextBox)("txtLowerLimit").Text = "0.2"
            w.Reading("-0.3000 T")
            Assert.Equal(Drawing.Color.Lime, ok.BackColor)
            polarity.Checked = False
            ' With polarity counted again, −0.3001 is below the lower limit 0.2.
            w.Reading("-0.3001 T")
            Assert.Equal(Drawing.Color.Red, w.Find(Of Label)("lblLimitLower").BackColor)
        End Using
    End Sub

End Class
