''' <summary>
''' Drives the window's logging through MeterWindow: each test connects, plays readings as the
''' meter, presses the log buttons and checks txtLog, the progress bar or the saved file. A logged
''' line is a time stamp with tenths of a second, then the reading split into fields by the chosen
''' separator, and the assertions tie the semicolon separator to a decimal comma and the comma
''' separator to a decimal point. txtLog keeps the newest line first, so "^" anchors on the line
''' just logged. Continuous logging writes one of every nudLogDivider readings and every overload at
''' once.
''' </summary>
Public Class LoggingTests

    ''' <summary>
    ''' Date and time to the second; each pattern adds the tenths digit after the decimal mark that
    ''' the separator implies.
    ''' </summary>
    Private Const Stamp As String = "\d{4}-\d\d-\d\d \d\d:\d\d:\d\d"

    <Fact>
    Public Sub SingleLogging_WritesTheShownReading()
        Using w As New MeterWindow
            w.Connect()
            w.Find(Of RadioButton)("rbLogSingle").Checked = True
            Assert.True(w.Find(Of GroupBox)("gpbSingleLog").Enabled)
            Assert.False(w.Find(Of GroupBox)("gpbContinuousLog").Enabled)
            w.Reading("0.1234 T")
            w.Find(Of Button)("btnLogSingle").PerformClick()
            ' With the default separator, "0.1234 T" is logged as "0,1234; T", and "$" holds
            ' because this is the only line.
            Assert.Matches("^" & Stamp & ",\d; 0,1234; T\r\n$", w.Find(Of TextBox)("txtLog").Text)
        End Using
    End Sub

    <Fact>
    Public Sub LogLine_FollowsTheSeparatorFormatAndTheMode()
        Using w As New MeterWindow
            w.Connect()
            Dim log = w.Find(Of TextBox)("txtLog")
            w.Find(Of RadioButton)("rbLogSingle").Checked = True
            ' Index 0 gives ", " between fields and a decimal point, also in the stamp, so "0.1000
            ' T, ref 0.0500 T" becomes "0.1000, T, ref, 0.0500, T"; index 1 below gives "; " with
            ' decimal commas.
            w.Find(Of ComboBox)("cmbSeparator").SelectedIndex = 0
            w.Reading("0.1000 T, ref 0.0500 T")
            w.Find(Of Button)("btnLogSingle").PerformClick()
            ' No "$" here: older lines may follow the newest one.
            Assert.Matches("^" & Stamp & "\.\d, 0\.1000, T, ref, 0\.0500, T\r\n", log.Text)
            w.Find(Of ComboBox)("cmbSeparator").SelectedIndex = 1
            w.Reading("0.1000 T, min 0.0500 T")
            w.Find(Of Button)("btnLogSingle").PerformClick()
            Assert.Matches("^" & Stamp & ",\d; 0,1000; T; min; 0,0500; T\r\n", log.Text)
            w.Reading("0.1000 T, max 0.2000 T")
            w.Find(Of Button)("btnLogSingle").PerformClick()
            Assert.Matches("^" & Stamp & ",\d; 0,1000; T; max; 0,2000; T\r\n", log.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ContinuousLogging_WritesOneOfXReadingsAndEachOverload()
        Using w As New MeterWindow
            w.Connect()
            Dim log = w.Find(Of TextBox)("txtLog")
            Dim progress = w.Find(Of ProgressBar)("pgbLoging")
            w.Find(Of NumericUpDown)("nudLogDivider").Value = 3
            ' With the 500 ms integration time that Connect reports, a divider of 3 gives 3 × 0.5
            ' = 1.5 s.
            Assert.Equal("log every 1.5 s", w.Find(Of Label)("lblLogInterval").Text)
            w.Find(Of Button)("btnLogStart").PerformClick()
            Assert.False(w.Find(Of GroupBox)("gpbLogging").Enabled)
            w.Reading("0.1000 T")
            w.Reading("0.2000 T")
            ' The bar counts readings since the last logged one; the third reading reaches the
            ' divider, is logged and sets the bar back to 0.
            Assert.Equal(2, progress.Value)
            Assert.Equal("", log.Text)
            w.Reading("0.3000 T")
            Assert.Equal(0, progress.Value)
            Assert.Matches("^" & Stamp & ",\d; 0,3000; T\r\n$", log.Text)
            w.Send("overload")
            ' The overload is logged even though only one reading has come since the last logged
            ' line.
            Assert.Matches("^" & Stamp & ",\d; overload\r\n", log.Text)

            w.Find(Of Button)("btnLogStop").PerformClick()
            w.Reading("0.4000 T")
            w.Reading("0.5000 T")
            w.Reading("0.6000 T")
            ' Three readings after stopping, a full divider cycle, add nothing: only the 0,3000
            ' line and the overload remain.
            Assert.Equal(2, log.Lines.Count(Function(line) line <> ""))
        End Using
    End Sub

    <Fact>
    Public Sub LogView_ShowsTheNewest20Lines()
        Using w As New MeterWindow
            w.Connect()
            w.Find(Of Button)("btnLogStart").PerformClick()
            For i As Integer = 1 To 21
                ' Readings 0.0001 to 0.0021 T are each logged; the view keeps the newest 20, so
                ' 0,0021 is first, 0,0002 last and 0,0001 has been dropped.
                w.Reading("0." & i.ToString("0000") & " T")
            Next
            Dim lines() As String = w.Find(Of TextBox)("txtLog").Lines
            Assert.Equal(20, lines.Length)
            Assert.EndsWith("0,0021; T", lines.First)
            Assert.EndsWith("0,0002; T", lines.Last)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndClearLog_WriteTheLoggedLinesAndStartAnew()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName & ".log")
        Try
            Using w As New MeterWindow
                w.Connect()
                w.Find(Of RadioButton)("rbLogSingle").Checked = True
                For Each reading As String In {"0.1000 T", "0.2000 T"}
                    w.Reading(reading)
                    w.Find(Of Button)("btnLogSingle").PerformClick()
                Next
                ' The answer has to be set up before the click, since the save dialog is modal and
                ' blocks until the timer in Answer fills it in and saves.
                w.Answer(DialogResult.OK, file, 1)
                w.Find(Of Button)("btnSaveLog").PerformClick()
                ' Substring(21) cuts the 19-character stamp plus the comma and tenths digit,
                ' leaving "; 0,1000; T".
                Assert.Equal({"; 0,1000; T", "; 0,2000; T"}, IO.File.ReadAllLines(file).Select(Function(line) line.Substring(21)))

                ' Yes answers the message box that clearing raises.
                w.Answer(DialogResult.Yes)
                w.Find(Of Button)("btnClearLog").PerformClick()
                Assert.Equal("", w.Find(Of TextBox)("txtLog").Text)
                w.Reading("0.3000 T")
                w.Find(Of Button)("btnLogSingle").PerformClick()
                ' Removing the first save's file lets the second save meet no existing file, so
                ' the check reads only what that save wrote.
                IO.File.Delete(file)
                w.Answer(DialogResult.OK, file, 1)
                w.Find(Of Button)("btnSaveLog").PerformClick()
                ' Only the reading logged after clearing is saved, so clearing empties what Save
                ' writes and not only the view.
                Assert.Equal({"; 0,3000; T"}, IO.File.ReadAllLines(file).Select(Function(line) line.Substring(21)))
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
