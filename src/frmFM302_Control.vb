' Main window that drives an FM302 instrument over a serial port. The FM302 object raises a New…
' event whenever a value arrives, and the matching handler copies that value into labels, combo
' boxes, the oscilloscope chart and the limit indicators. User edits flow the other way: each
' handler writes an FM302 property only when it differs from the current one, so a UI change made
' by an event handler does not send the same value straight back. Readings are appended to a
' temporary log file, either on demand or every Nth reading during continuous logging, and the
' newest lines are shown in txtLog. A one-second timer keeps the port list in step with the system
' and disconnects when the open port disappears.
Imports System.IO
Imports System.Globalization
Imports System.Windows.Forms.DataVisualization.Charting
Imports FM302_Control.FM302

Public Class frmFM302_Control
#Region "declarations"
    ''' <summary>
    ''' WithEvents is what lets the Handles FM302.New… clauses below subscribe to the device
    ''' object's notifications.
    ''' </summary>
    Private WithEvents FM302 As New FM302
    ''' <summary>
    ''' Because this timer is handled through its Tick event, it is the Windows Forms timer, so it
    ''' fires on the UI thread and may touch cmbPort directly.
    ''' </summary>
    Private WithEvents TimerComPorts As New Timer
    ''' <summary>
    ''' GetTempFileName creates this file at construction. It holds every logged line for the form's
    ''' lifetime, while txtLog shows only the most recent ones. The file is copied by btnSaveLog and
    ''' deleted by btnClearLog and on closing.
    ''' </summary>
    Dim tempLogFileName As String = Path.GetTempFileName
    ''' <summary>
    ''' True only between StartContinuousLogging and StopContinuousLogging. FM302_NewMeasuredValue
    ''' and FM302_NewOverload read it to decide whether to log.
    ''' </summary>
    Dim LogContinuous As Boolean = False
    ''' <summary>
    ''' Countdown of readings left until the next continuous log line. It is reloaded from
    ''' nudLogDivider each time it reaches zero.
    ''' </summary>
    Dim LogDivider As Integer
#End Region

#Region "form handling"
    Private Sub frmFM302_Control_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The device is disconnected before the temporary log file is removed, so nothing is still
        ' writing to the instrument when the window goes away.
        FM302.Disconnect()
        File.Delete(tempLogFileName)
    End Sub

    Private Sub frmFM302_Control_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The assembly version is appended to the caption and also shown in the status strip.
        Text = Text & " " & My.Application.Info.Version.ToString
        tsslVersion.Text = My.Application.Info.Version.ToString
        For Each current As String In My.Computer.Ports.SerialPortNames
            cmbPort.Items.Add(current)
        Next
        ' The last port in the system list is preselected. With no ports present, nothing is
        ' selected and ConnectFM302 later returns without connecting.
        If cmbPort.Items.Count > 0 Then cmbPort.SelectedIndex = cmbPort.Items.Count - 1
        ' Index 1 is the separator choice that WriteLineToLog converts to semicolons and decimal
        ' commas.
        cmbSeparator.SelectedIndex = 1
        cmbOsziY.SelectedIndex = 0
        ' Whether the limit lines start visible comes from user settings.
        ' txtUpperLimit/txtLowerLimit later switch them according to chkShowLimitInOszi.
        OsziChart.Series("UpperLimit").Enabled = My.Settings.limitShowInGraphDefault
        OsziChart.Series("LowerLimit").Enabled = My.Settings.limitShowInGraphDefault

        ' The port list is rescanned every 1000 ms by TimerComPorts_Tick.
        TimerComPorts.Interval = 1000
        TimerComPorts.Start()
    End Sub
#End Region

#Region "event handler FM302"
    Private Sub FM302_NewAbsMax(sender As Object, e As EventArgs) Handles FM302.NewAbsMax
        lblRefMinMaxCaption.Text = "|m|"
        ' The caption and value are overwritten together, so the reference/min/max label always
        ' names the quantity it shows.
        lblRefMinMaxValue.Text = FM302.AbsMax.Value & " " & FM302.AbsMax.Unit
    End Sub

    Private Sub FM302_NewCoupling(sender As Object, e As EventArgs) Handles FM302.NewCoupling
        Dim coupling As Integer
        ' If Coupling matches neither case, coupling stays 0 and the first list entry is selected.
        ' FindString returning -1 clears the selection.
        Select Case FM302.Coupling
            Case CouplingState.CouplingDC
                coupling = cmbCoupling.FindString("DC")
            Case CouplingState.CouplingAC
                coupling = cmbCoupling.FindString("AC")
        End Select
        ' Setting SelectedIndex raises cmbCoupling_SelectedIndexChanged. That handler sees the
        ' device already holds this state and does not write it back.
        cmbCoupling.SelectedIndex = coupling
    End Sub

    Private Sub FM302_NewFilter(sender As Object, e As EventArgs) Handles FM302.NewFilter
        ' Setting Text runs cmbFilter_TextChanged, so the invalid marker reflects the device value
        ' as well.
        cmbFilter.Text = FM302.Filter.ToString
    End Sub

    Private Sub FM302_NewGain(sender As Object, e As EventArgs) Handles FM302.NewGain
        Dim gain As Integer
        ' This mirrors FM302_NewCoupling: an unmatched state leaves index 0, and the change
        ' handler skips the write because the values already agree.
        Select Case FM302.Gain
            Case GainState.GainX1
                gain = cmbGain.FindString("x1")
            Case GainState.GainX10
                gain = cmbGain.FindString("x10")
            Case GainState.GainX100
                gain = cmbGain.FindString("x100")
        End Select
        cmbGain.SelectedIndex = gain
    End Sub

    Private Sub FM302_NewKeyLock(sender As Object, e As EventArgs) Handles FM302.NewKeyLock
        ' The checkbox is inverted relative to the lock: checked means the device keyboard is
        ' unlocked.
        Select Case FM302.KeyLock
            Case KeyState.KeyboardLocked
                chkKeyboard.Checked = False
            Case KeyState.KeyboardUnlocked
                chkKeyboard.Checked = True
        End Select
    End Sub

    Private Sub FM302_NewMaximum(sender As Object, e As EventArgs) Handles FM302.NewMaximum
        lblRefMinMaxCaption.Text = "max"
        lblRefMinMaxValue.Text = FM302.Maximum.Value & " " & FM302.Maximum.Unit
    End Sub

    ''' <summary>
    ''' Runs for every reading and does four things in order: display, chart, continuous-log
    ''' countdown, then limit indicators.
    ''' </summary>
    Private Sub FM302_NewMeasuredValue(sender As Object, e As EventArgs) Handles FM302.NewMeasuredValue
        lblDisplay.Text = FM302.MeasuredValue.Value & " " & FM302.MeasuredValue.Unit

        ' In absolute mode the reference label carries a polarity letter instead of a value: "S"
        ' for zero or positive and "N" for negative readings.
        If FM302.Mode = ModeState.Absolute Then
            If CDbl(FM302.MeasuredValue.Value) >= 0 Then
                lblRefMinMaxValue.Text = "S"
            Else
                lblRefMinMaxValue.Text = "N"
            End If
        End If

        Try
            ' Removing one point before adding caps the trace at 101 points. At 100 points nothing
            ' is removed and the count grows to 101; after that every add is paired with a
            ' removal, so the chart scrolls.
            If OsziChart.Series("OsziSeries").Points.Count > 100 Then
                OsziChart.Series("OsziSeries").Points.RemoveAt(0)
            End If
            ' Val reads the leading number with a period as decimal point and yields 0 for text it
            ' cannot parse. Any chart exception is swallowed so logging and limit checks still
            ' run.
            OsziChart.Series("OsziSeries").Points.AddY(Val(FM302.MeasuredValue.Value))
        Catch ex As Exception
        End Try

        If LogContinuous Then
            ' Example with nudLogDivider = 5: the countdown goes 5→4→3→2→1→0, so the fifth reading
            ' writes a line and the counter reloads to 5, logging every fifth reading.
            LogDivider -= 1
            pgbLoging.PerformStep()
            If LogDivider = 0 Then
                WriteLineToLog()
                LogDivider = Convert.ToInt32(nudLogDivider.Value)
                ' The progress bar counts readings since the last log line and restarts at 0 after
                ' each write.
                pgbLoging.Value = 0
            End If
        End If

        Dim MeasuredValue As Double = Val(FM302.MeasuredValue.Value)
        ' Limits are parsed with Val, so an empty or non-numeric box counts as 0.
        Dim Upper As Double = Val(txtUpperLimit.Text)
        Dim Lower As Double = Val(txtLowerLimit.Text)

        ' Inverted limits (upper below lower) put all three indicators in their inactive colors.
        ' txtUpperLimit_TextChanged flags the same condition with lblLimitInvalid.
        If Upper >= Lower Then
            If chkIgnorePolarity.Checked Then
                MeasuredValue = Math.Abs(MeasuredValue)
                ' With polarity ignored, the reading is compared by magnitude and limits lying
                ' below zero are mirrored. Example: upper −1, lower −5 becomes upper 5, lower 1,
                ' so a reading of −3 is checked as 3 and lands in the OK band.
                If (Math.Abs(Upper) < Math.Abs(Lower)) Then
                    Dim temp As Double = -Upper
                    Upper = -Lower
                    Lower = temp
                End If
            End If

            ' Exactly one indicator is active: lower when below Lower, OK when Lower ≤ value ≤
            ' Upper, higher when above Upper. Both bounds are inclusive.
            If MeasuredValue >= Lower Then
                If MeasuredValue <= Upper Then
                    lblLimitHigher.BackColor = My.Settings.limitHighColorInactive
                    lblLimitOK.BackColor = My.Settings.limitOkColorActive
                    lblLimitLower.BackColor = My.Settings.limitLowColorInactive
                Else
                    lblLimitHigher.BackColor = My.Settings.limitHighColorActive
                    lblLimitOK.BackColor = My.Settings.limitOKColorInactive
                    lblLimitLower.BackColor = My.Settings.limitLowColorInactive
                End If
            Else
                lblLimitHigher.BackColor = My.Settings.limitHighColorInactive
                lblLimitOK.BackColor = My.Settings.limitOKColorInactive
                lblLimitLower.BackColor = My.Settings.limitLowColorActive
            End If
        Else
            lblLimitHigher.BackColor = My.Settings.limitHighColorInactive
            lblLimitOK.BackColor = My.Settings.limitOKColorInactive
            lblLimitLower.BackColor = My.Settings.limitLowColorInactive
        End If
    End Sub

    Private Sub FM302_NewMinimum(sender As Object, e As EventArgs) Handles FM302.NewMinimum
        lblRefMinMaxCaption.Text = "min"
        lblRefMinMaxValue.Text = FM302.Minimum.Value & " " & FM302.Minimum.Unit
    End Sub

    Private Sub FM302_NewMode(sender As Object, e As EventArgs) Handles FM302.NewMode
        Try
            ' FM302.Modes is looked up by the current mode to get its display text. A missing key
            ' or an empty list is swallowed and leaves the selection unchanged.
            cmbMode.SelectedIndex = cmbMode.FindString(FM302.Modes(FM302.Mode))
        Catch
        End Try

        ' The reference/min/max label is refilled to match the new mode; absolute mode clears it,
        ' and FM302_NewMeasuredValue then fills it with S/N.
        Select Case FM302.Mode
            Case ModeState.Absolute
                lblRefMinMaxCaption.Text = String.Empty
                lblRefMinMaxValue.Text = String.Empty
            Case ModeState.Relative
                lblRefMinMaxCaption.Text = "ref"
                lblRefMinMaxValue.Text = FM302.Reference.Value & " " & FM302.Reference.Unit
            Case ModeState.Minimum
                lblRefMinMaxCaption.Text = "min"
                lblRefMinMaxValue.Text = FM302.Minimum.Value & " " & FM302.Minimum.Unit
            Case ModeState.Maximum
                lblRefMinMaxCaption.Text = "max"
                lblRefMinMaxValue.Text = FM302.Maximum.Value & " " & FM302.Maximum.Unit
            Case ModeState.AbsMax
                lblRefMinMaxCaption.Text = "|m|"
                lblRefMinMaxValue.Text = FM302.AbsMax.Value & " " & FM302.AbsMax.Unit
        End Select

        ' A mode change can change the Y offset, since SetOsziScaleY shifts the axis only in
        ' relative mode.
        SetOsziScaleY()
    End Sub

    Private Sub FM302_NewModes(sender As Object, e As EventArgs) Handles FM302.NewModes
        ' The list is rebuilt from the device's own mode table. Items are KeyValuePairs, and
        ' cmbMode_SelectedIndexChanged casts them back to read the Key.
        cmbMode.Items.Clear()
        For Each element As KeyValuePair(Of ModeState, String) In FM302.Modes
            cmbMode.Items.Add(element)
        Next

        ' Value is shown as text while Key is the ModeState sent to the device.
        cmbMode.DisplayMember = "Value"
        cmbMode.ValueMember = "Key"

        Try
            ' The current mode is reselected after the rebuild, because clearing the items drops
            ' the selection.
            cmbMode.SelectedIndex = cmbMode.FindString(FM302.Modes(FM302.Mode))
        Catch
        End Try
    End Sub

    Private Sub FM302_NewNoProbe(sender As Object, e As EventArgs) Handles FM302.NewNoProbe
        ' Without a probe, every derived reading label is blanked. WriteLineToLog also checks
        ' NoProbe and skips logging.
        lblDisplay.Text = "no probe"
        lblRefMinMaxCaption.Text = String.Empty
        lblRefMinMaxValue.Text = String.Empty
        lblRangeValue.Text = String.Empty
    End Sub

    Private Sub FM302_NewOverload(sender As Object, e As EventArgs) Handles FM302.NewOverload
        ' An empty DataPoint leaves a gap in the trace, so overload periods show as breaks instead
        ' of a false value.
        Dim oszipoint As New DataPoint
        lblDisplay.Text = "overload"
        oszipoint.IsEmpty = True
        ' The same 101-point cap as for measured values keeps the trace aligned in time.
        If OsziChart.Series("OsziSeries").Points.Count > 100 Then
            OsziChart.Series("OsziSeries").Points.RemoveAt(0)
        End If
        OsziChart.Series("OsziSeries").Points.Add(oszipoint)
        ' Overloads are logged only in continuous mode with chkLogOverload set, and they do not
        ' advance the LogDivider countdown.
        If LogContinuous And chkLogOverload.Checked Then
            WriteLineToLog()
        End If
    End Sub

    Private Sub FM302_NewRange(sender As Object, e As EventArgs) Handles FM302.NewRange
        lblRangeValue.Text = FM302.Range.Value & " " & FM302.Range.Unit
        ' Points plotted on the old range would be misscaled, so the trace restarts before the
        ' axis is rescaled.
        OsziChart.Series("OsziSeries").Points.Clear()
        SetOsziScaleY()
    End Sub

    Private Sub FM302_NewReference(sender As Object, e As EventArgs) Handles FM302.NewReference
        lblRefMinMaxCaption.Text = "ref"
        lblRefMinMaxValue.Text = FM302.Reference.Value & " " & FM302.Reference.Unit
        ' The combo box is synced to the device reference so cmbReference_Leave sends back the
        ' same value.
        cmbReference.Text = FM302.Reference.Value
        ' In relative mode the Y axis is centered using this reference, so it is rescaled.
        SetOsziScaleY()
    End Sub

    Private Sub FM302_NewSerial(sender As Object, e As EventArgs) Handles FM302.NewSerial
        lblSerial.Text = "serial number: " & FM302.Serial
    End Sub

    Private Sub FM302_NewSound(sender As Object, e As EventArgs) Handles FM302.NewSound
        Select Case FM302.Sound
            Case SoundState.SoundOn
                chkSound.Checked = True
            Case SoundState.SoundOff
                chkSound.Checked = False
        End Select
    End Sub

    Private Sub FM302_NewTime(sender As Object, e As EventArgs) Handles FM302.NewTime
        ' Time is always a multiple of 100 when accepted from the UI, so the division is exact.
        ' Example: 1000 gives "10s per div".
        Dim div As Integer = CInt(FM302.Time / 100)
        cmbTime.Text = FM302.Time.ToString
        lblTimeDiv.Text = div.ToString & "s per div"
        ' Old points were taken at a different rate and would distort the time axis, so the trace
        ' restarts.
        OsziChart.Series("OsziSeries").Points.Clear()

        ' The log interval label depends on Time, so it is refreshed here as well.
        SetLogIntervalLabel()
    End Sub

    Private Sub FM302_NewUnit(sender As Object, e As EventArgs) Handles FM302.NewUnit
        Try
            ' This works like FM302_NewMode: the unit is looked up by key, and any lookup failure
            ' is swallowed.
            cmbUnit.SelectedIndex = cmbUnit.FindString(FM302.Units(FM302.Unit))
        Catch
        End Try
    End Sub

    Private Sub FM302_NewUnits(sender As Object, e As EventArgs) Handles FM302.NewUnits
        ' Items are KeyValuePairs of unit state and display text. cmbUnit_SelectedIndexChanged
        ' reads the Key.
        cmbUnit.Items.Clear()
        For Each element As KeyValuePair(Of UnitState, String) In FM302.Units
            cmbUnit.Items.Add(element)
        Next

        cmbUnit.DisplayMember = "Value"
        cmbUnit.ValueMember = "Key"

        Try
            cmbUnit.SelectedIndex = cmbUnit.FindString(FM302.Units(FM302.Unit))
        Catch
        End Try
    End Sub

    Private Sub FM302_NewVersion(sender As Object, e As EventArgs) Handles FM302.NewVersion
        lblVersion.Text = "firmware version: " & FM302.Version
    End Sub

    Private Sub FM302_NewZero(sender As Object, e As EventArgs) Handles FM302.NewZero
        ' A new zero value ends the pending state started by the cmbZero handlers, which disabled
        ' the box and showed lblZeroSetting.
        cmbZero.Text = FM302.Zero.ToString
        cmbZero.Enabled = True
        lblZeroSetting.Visible = False
    End Sub

    Private Sub FM302_ZeroOutOfRange(sender As Object, e As EventArgs) Handles FM302.ZeroOutOfRange
        MsgBox("Offset is out of range for zero compensation.", MsgBoxStyle.Information, "offset out of range")
    End Sub
#End Region

#Region "event handler buttons"
    Private Sub btnConnect_Click(sender As System.Object, e As System.EventArgs) Handles btnConnect.Click
        ' The same button toggles the connection. Disconnecting also stops continuous logging so
        ' the countdown does not run against a closed device.
        If Not FM302.IsConnected Then
            ConnectFM302()
        Else
            DisconnectFM302()
            StopContinuousLogging()
        End If
    End Sub

    Private Sub btnClearLog_Click(sender As System.Object, e As System.EventArgs) Handles btnClearLog.Click
        ' Only the screen list and the temp file are cleared. The next WriteLineToLog recreates
        ' the file through File.AppendText.
        If MsgBox("Do you really want to clear the logged data?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "clear data?") = MsgBoxResult.Yes Then
            txtLog.Text = String.Empty
            Try
                File.Delete(tempLogFileName)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub btnDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnDefault.Click
        If MsgBox("Do you really want to restore the factory default settings of the FM302?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "restore defaults") = MsgBoxResult.Yes Then
            FM302.RestoreDefault()
        End If
    End Sub

    Private Sub btnLogSingle_Click(sender As System.Object, e As System.EventArgs) Handles btnLogSingle.Click
        WriteLineToLog()
    End Sub

    Private Sub btnLogStart_Click(sender As System.Object, e As System.EventArgs) Handles btnLogStart.Click
        StartContinuousLogging()
    End Sub

    Private Sub btnLogStop_Click(sender As System.Object, e As System.EventArgs) Handles btnLogStop.Click
        StopContinuousLogging()
    End Sub

    Private Sub btnSaveImage_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveImage.Click
        ' The chart is rendered in all six formats before the dialog opens. Whichever format the
        ' user picks is then just a file copy.
        Dim file1 As String = Path.GetTempFileName
        Dim file2 As String = Path.GetTempFileName
        Dim file3 As String = Path.GetTempFileName
        Dim file4 As String = Path.GetTempFileName
        Dim file5 As String = Path.GetTempFileName
        Dim file6 As String = Path.GetTempFileName

        OsziChart.SaveImage(file1, ChartImageFormat.Jpeg)
        OsziChart.SaveImage(file2, ChartImageFormat.Png)
        OsziChart.SaveImage(file3, ChartImageFormat.Bmp)
        OsziChart.SaveImage(file4, ChartImageFormat.Tiff)
        OsziChart.SaveImage(file5, ChartImageFormat.Gif)
        OsziChart.SaveImage(file6, ChartImageFormat.Emf)

        sfdImage.Filter = "JPEG Image (*.jpeg)|*.jpeg|PNG Image (*.png)|*.png|BMP Image (*.bmp)|*.bmp|TIFF Image (*.tiff)|*.tiff|GIF Image (*.gif)|*.gif|EMF Image (*.emf)|*.emf|all files (*.*)|*.*"
        sfdImage.DefaultExt = "jpeg"
        sfdImage.FileName = "image " & Now.ToString("yyyy-MM-dd HH-mm-ss")

        If sfdImage.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ' The typed extension wins over the chosen filter. For example, "a.png" saved with
                ' the JPEG filter still gets the PNG rendering.
                Select Case sfdImage.FileName.Substring(sfdImage.FileName.LastIndexOf("."))
                    Case ".jpg", ".jpeg"
                        File.Copy(file1, sfdImage.FileName, True)
                    Case ".png"
                        File.Copy(file2, sfdImage.FileName, True)
                    Case ".bmp"
                        File.Copy(file3, sfdImage.FileName, True)
                    Case ".tif", ".tiff"
                        File.Copy(file4, sfdImage.FileName, True)
                    Case ".gif"
                        File.Copy(file5, sfdImage.FileName, True)
                    Case ".emf"
                        File.Copy(file6, sfdImage.FileName, True)
                    ' For an unrecognised extension, the filter index decides and its extension is
                    ' appended. With "all files" (index 7) the fallback is JPEG, so "chart.txt"
                    ' becomes "chart.txt.jpeg".
                    Case Else
                        Select Case sfdImage.FilterIndex
                            Case 1
                                File.Copy(file1, sfdImage.FileName & ".jpeg", True)
                            Case 2
                                File.Copy(file2, sfdImage.FileName & ".png", True)
                            Case 3
                                File.Copy(file3, sfdImage.FileName & ".bmp", True)
                            Case 4
                                File.Copy(file4, sfdImage.FileName & ".tiff", True)
                            Case 5
                                File.Copy(file5, sfdImage.FileName & ".gif", True)
                            Case 6
                                File.Copy(file6, sfdImage.FileName & ".emf", True)
                            Case Else
                                File.Copy(file1, sfdImage.FileName & ".jpeg", True)
                        End Select
                End Select
            Catch ex As Exception
                MsgBox("error while saving file", MsgBoxStyle.Critical)
            End Try
        End If

        Try
            ' The temporary renderings are removed whether or not the user saved.
            File.Delete(file1)
            File.Delete(file2)
            File.Delete(file3)
            File.Delete(file4)
            File.Delete(file5)
            File.Delete(file6)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnSaveLog_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveLog.Click
        ' Saving stops continuous logging first, after confirmation, so the copied file is not
        ' being appended to. Answering No leaves logging running and saves nothing.
        If LogContinuous Then
            If MsgBox("This will stop the currently running logging." & vbCrLf & _
                      vbCrLf & _
                      "Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "abort logging?") = MsgBoxResult.No Then Return
            StopContinuousLogging()
        End If

        sfdLog.FileName = "logfile " & Now.ToString("yyyy-MM-dd HH-mm-ss") & ".log"

        If sfdLog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ' The saved file is a straight copy of the temp log, including lines that no
                ' longer show in txtLog.
                File.Copy(tempLogFileName, sfdLog.FileName, True)
            Catch ex As Exception
                MsgBox("error while saving file", MsgBoxStyle.Critical)
            End Try
        End If
    End Sub
#End Region

#Region "event handler checkboxes"
    Private Sub chkKeyboard_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkKeyboard.CheckedChanged
        Dim target As KeyState
        ' The mapping is the inverse of FM302_NewKeyLock: checked means unlocked.
        Select Case chkKeyboard.Checked
            Case False
                target = KeyState.KeyboardLocked
            Case True
                target = KeyState.KeyboardUnlocked
        End Select

        ' The comparison stops a loop: when FM302_NewKeyLock sets the checkbox, this handler runs
        ' and finds the states equal.
        If FM302.KeyLock <> target Then FM302.KeyLock = target
    End Sub

    Private Sub chkSound_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSound.CheckedChanged
        Dim target As SoundState
        Select Case chkSound.Checked
            Case False
                target = SoundState.SoundOff
            Case True
                target = SoundState.SoundOn
        End Select

        ' The guard works as in chkKeyboard: device-driven checkbox updates are not echoed back.
        If FM302.Sound <> target Then FM302.Sound = target
    End Sub
#End Region

#Region "event handler combo boxes"
    Private Sub cmbCoupling_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCoupling.SelectedIndexChanged
        Dim target As CouplingState
        ' This matches on the displayed item text, the same strings FM302_NewCoupling looks up
        ' with FindString.
        Select Case cmbCoupling.SelectedItem.ToString
            Case "DC"
                target = CouplingState.CouplingDC
            Case "AC"
                target = CouplingState.CouplingAC
        End Select

        If FM302.Coupling <> target Then FM302.Coupling = target
    End Sub

    Private Sub cmbGain_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbGain.SelectedIndexChanged
        Dim target As GainState
        Select Case cmbGain.SelectedItem.ToString
            Case "x1"
                target = GainState.GainX1
            Case "x10"
                target = GainState.GainX10
            Case "x100"
                target = GainState.GainX100
        End Select

        If FM302.Gain <> target Then FM302.Gain = target
    End Sub

    Private Sub cmbUnit_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbUnit.SelectedIndexChanged
        ' The item is the KeyValuePair added in FM302_NewUnits. The Key is the state sent to the
        ' device.
        Dim keyvalue As KeyValuePair(Of UnitState, String) = DirectCast(cmbUnit.SelectedItem, KeyValuePair(Of UnitState, String))
        Dim target As UnitState = keyvalue.Key
        If FM302.Unit <> target Then FM302.Unit = target
    End Sub

    Private Sub cmbMode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbMode.SelectedIndexChanged
        Dim keyvalue As KeyValuePair(Of ModeState, String) = DirectCast(cmbMode.SelectedItem, KeyValuePair(Of ModeState, String))
        Dim target As ModeState = keyvalue.Key
        ' The reference/min/max label is blanked only on a real change, and FM302_NewMode refills
        ' it when the device confirms.
        If FM302.Mode <> target Then
            FM302.Mode = target
            lblRefMinMaxCaption.Text = String.Empty
            lblRefMinMaxValue.Text = String.Empty
        End If
    End Sub

    Private Sub cmbTime_Leave(sender As Object, e As System.EventArgs) Handles cmbTime.Leave
        ' Accepted times are multiples of 100 from 100 to 25500. Anything else, such as 250, 25600
        ' or non-numeric text (Val gives 0), reverts to the device's value when focus leaves.
        Dim Value As Integer = CInt(Val(cmbTime.Text))
        lblTimeInvalid.Visible = False
        If (Value Mod 100 <> 0) Or (Value < 100) Or (Value > 25500) Then
            cmbTime.Text = FM302.Time.ToString
        Else
            If FM302.Time <> Val(cmbTime.Text) Then FM302.Time = CInt(Val(cmbTime.Text))
        End If
    End Sub

    Private Sub cmbTime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTime.SelectedIndexChanged
        ' Picking a preset sends it at once. Typed text waits for Leave.
        If FM302.Time <> Val(cmbTime.SelectedItem.ToString) Then FM302.Time = CInt(Val(cmbTime.SelectedItem.ToString))
    End Sub

    Private Sub cmbTime_TextChanged(sender As Object, e As System.EventArgs) Handles cmbTime.TextChanged
        ' This uses the same range rule as cmbTime_Leave but only toggles the warning label while
        ' typing. Nothing is sent to the device here.
        Dim Value As Integer = CInt(Val(cmbTime.Text))
        If (Value Mod 100 <> 0) Or (Value < 100) Or (Value > 25500) Then
            lblTimeInvalid.Visible = True
        Else
            lblTimeInvalid.Visible = False
        End If
    End Sub

    Private Sub cmbFilter_Leave(sender As Object, e As EventArgs) Handles cmbFilter.Leave
        Dim Value As Integer = CInt(Val(cmbFilter.Text))
        lblFilterInvalid.Visible = False
        ' Filter values from 1 to 64 are accepted. Others revert to the device value on leaving.
        If (Value < 1) Or (Value > 64) Then
            cmbFilter.Text = FM302.Filter.ToString
        Else
            If FM302.Filter <> Val(cmbFilter.Text) Then FM302.Filter = CInt(Val(cmbFilter.Text))
        End If
    End Sub

    Private Sub cmbFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFilter.SelectedIndexChanged
        If FM302.Filter <> Val(cmbFilter.SelectedItem.ToString) Then FM302.Filter = CInt(Val(cmbFilter.SelectedItem.ToString))
    End Sub

    Private Sub cmbFilter_TextChanged(sender As Object, e As EventArgs) Handles cmbFilter.TextChanged
        Dim Value As Integer = CInt(Val(cmbFilter.Text))
        If (Value < 1) Or (Value > 64) Then
            lblFilterInvalid.Visible = True
        Else
            lblFilterInvalid.Visible = False
        End If
    End Sub

    Private Sub cmbReference_Leave(sender As Object, e As EventArgs) Handles cmbReference.Leave
        ' The reference is sent on leaving only in relative mode. In other modes typed text is
        ' kept but not applied.
        If DirectCast(cmbMode.SelectedItem, KeyValuePair(Of ModeState, String)).Key = ModeState.NotSet Then Return
        If DirectCast(cmbMode.SelectedItem, KeyValuePair(Of ModeState, String)).Key = ModeState.Relative Then
            FM302.RelativeSet(Val(cmbReference.Text))
        End If
    End Sub

    Private Sub cmbReference_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReference.SelectedIndexChanged
        ' Picking a preset applies it as the reference whatever the current mode.
        FM302.RelativeSet(Val(cmbReference.Text))
    End Sub

    Private Sub cmbZero_Leave(sender As Object, e As EventArgs) Handles cmbZero.Leave
        Dim Value As Integer = CInt(Val(cmbZero.Text))
        lblZeroInvalid.Visible = False
        ' The "auto" entry is handled by cmbZero_SelectedIndexChanged, so leaving the box with it
        ' shows nothing more to send.
        If cmbZero.Text = "auto" Then Return
        ' Accepted zero offsets span −39320 to 26213. An out-of-range entry reverts to the device
        ' value.
        If (Value < -39320) Or (Value > 26213) Then
            cmbZero.Text = FM302.Zero.ToString
        Else
            If FM302.Zero <> Value Then
                FM302.Zero = Value
                ' The box stays disabled with lblZeroSetting shown until FM302_NewZero reports the
                ' applied value.
                cmbZero.Enabled = False
                lblZeroSetting.Visible = True
            End If
        End If
    End Sub

    Private Sub cmbZero_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbZero.SelectedIndexChanged
        Dim Value As Integer = CInt(Val(cmbZero.Text))
        ' "auto" asks the device to set zero itself through ZeroSet. Any other item is sent as a
        ' number.
        If cmbZero.SelectedItem.ToString = "auto" Then
            FM302.ZeroSet()
            cmbZero.Enabled = False
            lblZeroSetting.Visible = True
        Else
            If FM302.Zero <> Value Then
                FM302.Zero = Value
                cmbZero.Enabled = False
                lblZeroSetting.Visible = True
            End If
        End If
    End Sub

    Private Sub cmbZero_TextChanged(sender As Object, e As EventArgs) Handles cmbZero.TextChanged
        Dim Value As Integer = CInt(Val(cmbZero.Text))
        ' The range matches cmbZero_Leave. Only the warning label changes while typing.
        If (Value < -39320) Or (Value > 26213) Then
            lblZeroInvalid.Visible = True
        Else
            lblZeroInvalid.Visible = False
        End If
    End Sub
#End Region

#Region "event handler numeric up down"
    Private Sub nudLogDivider_ValueChanged(sender As Object, e As EventArgs) Handles nudLogDivider.ValueChanged
        If nudLogDivider.Value > nudLogDivider.Maximum Then
            nudLogDivider.Value = nudLogDivider.Maximum
        ElseIf nudLogDivider.Value < nudLogDivider.Minimum Then
            nudLogDivider.Value = nudLogDivider.Minimum
        End If

        ' Only whole dividers are used, because LogDivider and the progress maximum are integers.
        ' Decimal.Round rounds to even, so 2.5 becomes 2.
        nudLogDivider.Value = Decimal.Round(nudLogDivider.Value)
        ' The interval label is Time × divider, so it is refreshed whenever the divider changes.
        SetLogIntervalLabel()
    End Sub
#End Region

#Region "event handler radio buttons"
    Private Sub rbLog_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbLogContinuous.CheckedChanged, rbLogSingle.CheckedChanged
        ' Switching between single and continuous logging enables the matching group box and ends
        ' any running continuous log.
        EnableLoggingGroupBox(True)
        StopContinuousLogging()
    End Sub
#End Region

#Region "timer"
    Private Sub TimerComPorts_Tick(sender As Object, e As System.EventArgs) Handles TimerComPorts.Tick
        ' Newly appeared ports are added without disturbing the current selection.
        For Each current As String In My.Computer.Ports.SerialPortNames
            Dim nr As Integer = cmbPort.FindStringExact(current)
            If nr = -1 Then cmbPort.Items.Add(current)
        Next

        ' Only one vanished port is handled per tick. Exit For is needed because removing an item
        ' while enumerating cmbPort.Items would break the loop; any further vanished ports are
        ' removed on later ticks.
        For Each port As String In cmbPort.Items
            If Not My.Computer.Ports.SerialPortNames.Contains(port) Then
                ' If the vanished port is the connected one, the device is disconnected, the
                ' controls are reset and continuous logging stops first, as with the button.
                If FM302.PortName = port Then
                    DisconnectFM302()
                    StopContinuousLogging()
                End If
                cmbPort.Items.Remove(port)
                Exit For
            End If
        Next
    End Sub
#End Region

#Region "oscilloscope"
    Private Sub txtUpperLimit_TextChanged(sender As Object, e As EventArgs) Handles txtUpperLimit.TextChanged
        ' If upper is below lower, both limit lines are hidden and the series is left as it was.
        ' The same check runs in txtLowerLimit_TextChanged.
        If Val(txtUpperLimit.Text) < Val(txtLowerLimit.Text) Then
            lblLimitInvalid.Visible = True
            OsziChart.Series("UpperLimit").Enabled = False
            OsziChart.Series("LowerLimit").Enabled = False
            Return
        End If

        lblLimitInvalid.Visible = False

        Dim value As Double = Val(txtUpperLimit.Text)

        Try
            OsziChart.Series("UpperLimit").Points.Clear()
            ' Draws 101 points to match the trace width. Every fourth point, where i Mod 4 = 0 (i
            ' = 0, 4, 8, …), is empty, so the limit shows as a dashed line.
            For i As Integer = 0 To 100
                If i Mod 4 < 1 Then
                    Dim osziUpper As DataPoint = New DataPoint()
                    osziUpper.IsEmpty = True
                    OsziChart.Series("UpperLimit").Points.Add(osziUpper)
                Else
                    OsziChart.Series("UpperLimit").Points.AddY(value)
                End If
            Next
        Catch ex As Exception

        End Try
        ' Both lines are re-enabled together, because an earlier invalid entry in either box hid
        ' both.
        OsziChart.Series("UpperLimit").Enabled = chkShowLimitInOszi.Checked
        OsziChart.Series("LowerLimit").Enabled = chkShowLimitInOszi.Checked
    End Sub

    Private Sub txtUpperLimit_Leave(sender As Object, e As EventArgs) Handles txtUpperLimit.Leave
        Dim value As Double = Val(txtUpperLimit.Text)
        ' Rewrites the box in invariant form, e.g. "1.50" becomes "1.5" and text Val cannot read
        ' becomes "0". Setting Text refires TextChanged.
        txtUpperLimit.Text = value.ToString(CultureInfo.InvariantCulture)
    End Sub

    Private Sub txtLowerLimit_TextChanged(sender As Object, e As EventArgs) Handles txtLowerLimit.TextChanged
        ' Same validity check as for the upper limit: both boxes must agree before either line is
        ' drawn.
        If Val(txtUpperLimit.Text) < Val(txtLowerLimit.Text) Then
            lblLimitInvalid.Visible = True
            OsziChart.Series("UpperLimit").Enabled = False
            OsziChart.Series("LowerLimit").Enabled = False
            Return
        End If

        lblLimitInvalid.Visible = False

        Dim value As Double = Val(txtLowerLimit.Text)

        Try
            OsziChart.Series("LowerLimit").Points.Clear()
            ' The dashed pattern is the same as the upper limit, so both lines have matching gaps.
            For i As Integer = 0 To 100
                If i Mod 4 < 1 Then
                    Dim osziLower As DataPoint = New DataPoint()
                    osziLower.IsEmpty = True
                    OsziChart.Series("LowerLimit").Points.Add(osziLower)
                Else
                    OsziChart.Series("LowerLimit").Points.AddY(value)
                End If
            Next
        Catch ex As Exception

        End Try
        OsziChart.Series("UpperLimit").Enabled = chkShowLimitInOszi.Checked
        OsziChart.Series("LowerLimit").Enabled = chkShowLimitInOszi.Checked
    End Sub

    Private Sub txtLowerLimit_Leave(sender As Object, e As EventArgs) Handles txtLowerLimit.Leave
        Dim value As Double = Val(txtLowerLimit.Text)
        txtLowerLimit.Text = value.ToString(CultureInfo.InvariantCulture)
    End Sub
#End Region

#Region "private functions"
    Private Sub ConnectFM302()
        Try
            ' If no port is selected, SelectedItem is Nothing and ToString throws, so the method
            ' returns without connecting.
            FM302.PortName = cmbPort.SelectedItem.ToString
        Catch
            Return
        End Try

        Try
            FM302.Connect()
        Catch ex As Exception
            MsgBox("Error while trying to connect.")
            Return
        End Try

        ' Controls are unlocked only when the device reports the connection. A failed connect
        ' leaves the form in its disconnected state.
        If FM302.IsConnected Then
            btnConnect.Text = "disconnect"
            EnableControls()
        End If
    End Sub

    Private Sub DisconnectFM302()
        ' The UI is reset before the device is disconnected.
        SetControlsDisconnected()
        FM302.Disconnect()
    End Sub

    Private Sub EnableControls()
        EnableControls(True)
    End Sub

    Private Sub DisableControls()
        EnableControls(False)
    End Sub

    ''' <summary>
    ''' Disconnected and connected share one list of controls. It also resets the limit indicators
    ''' to inactive colors, so no stale pass/fail state shows.
    ''' </summary>
    Private Sub EnableControls(enable As Boolean)
        chkKeyboard.Enabled = enable
        chkSound.Enabled = enable
        cmbCoupling.Enabled = enable
        cmbGain.Enabled = enable
        cmbUnit.Enabled = enable
        cmbMode.Enabled = enable
        cmbOsziY.Enabled = enable
        cmbTime.Enabled = enable
        cmbFilter.Enabled = enable
        cmbReference.Enabled = enable
        cmbZero.Enabled = enable
        btnDefault.Enabled = enable
        btnClearLog.Enabled = enable
        gpbLogging.Enabled = enable
        EnableLoggingGroupBox(enable)

        txtUpperLimit.Enabled = enable
        txtLowerLimit.Enabled = enable
        chkIgnorePolarity.Enabled = enable
        chkShowLimitInOszi.Enabled = enable
        lblLimitHigher.BackColor = My.Settings.limitHighColorInactive
        lblLimitOK.BackColor = My.Settings.limitOKColorInactive
        lblLimitLower.BackColor = My.Settings.limitLowColorInactive
    End Sub

    Private Sub EnableLoggingGroupBox(enable As Boolean)
        ' When enabling, only the group matching the chosen logging mode is enabled. If neither
        ' radio button is checked, both groups keep their current state.
        If enable Then
            If rbLogContinuous.Checked Then
                gpbSingleLog.Enabled = False
                gpbContinuousLog.Enabled = True
            ElseIf rbLogSingle.Checked Then
                gpbSingleLog.Enabled = True
                gpbContinuousLog.Enabled = False
            End If
        Else
            gpbSingleLog.Enabled = False
            gpbContinuousLog.Enabled = False
        End If
    End Sub

    Private Sub SetControlsDisconnected()
        btnConnect.Text = "connect"
        lblDisplay.Text = String.Empty
        lblRefMinMaxCaption.Text = String.Empty
        lblRefMinMaxValue.Text = String.Empty
        lblRangeValue.Text = String.Empty
        ' The captions are kept and only the values are removed, so the labels read empty until
        ' the next connect.
        lblSerial.Text = "serial number:"
        lblVersion.Text = "firmware version:"

        DisableControls()
    End Sub

    Private Sub SetLogIntervalLabel()
        ' Time is divided by 1000 and multiplied by the divider, giving seconds per log line.
        ' Example: Time 500 and divider 5 give 2.5 s, shown as "log every 2.5 s".
        Dim s As Double = FM302.Time / 1000
        s *= Convert.ToDouble(nudLogDivider.Value)
        Dim d As Date
        ' A default Date starts at midnight, so adding the seconds yields a time of day that the
        ' format strings can print as m:ss or H:mm:ss.
        d = d.AddSeconds(s)
        If s < 60 Then
            lblLogInterval.Text = "log every " & d.ToString("s.f") & " s"
        ElseIf s < 3600 Then
            lblLogInterval.Text = "log every " & d.ToString("m:ss.f") & " m"
        Else
            lblLogInterval.Text = "log every " & d.ToString("H:mm:ss.f") & " h"
        End If
    End Sub

    Private Sub SetOsziScaleY()
        Dim max As Double
        Dim offset As Double = 0

        Try
            max = Val(FM302.Range.Value)
            ' A range value that is missing or non-numeric (0 after Val) leaves the axis
            ' unchanged.
            If max = 0 Then Return
            If FM302.Mode = ModeState.Relative Then offset = Val(FM302.Reference.Value)
            ' Zooming divides the visible span. The relative-mode offset applies only at x1, so
            ' zoomed views are centered on zero.
            Select Case cmbOsziY.SelectedItem.ToString
                Case "x1"
                    max = max / 1
                Case "x10"
                    max = max / 10
                    offset = 0
                Case "x100"
                    max = max / 100
                    offset = 0
                Case "x1000"
                    max = max / 1000
                    offset = 0
            End Select
            ' The axis spans ±1.255 × max around −offset. Example: range 200 at x1 in absolute
            ' mode gives −251 to 251 with ticks every 50.
            OsziChart.ChartAreas("OsziChartArea").AxisY.Maximum = max / 2 * 2.51 - offset
            OsziChart.ChartAreas("OsziChartArea").AxisY.Minimum = -(max / 2) * 2.51 - offset
            OsziChart.ChartAreas("OsziChartArea").AxisY.Interval = max / 4
            ' Shifts the gridlines so they follow the offset. For range 200: (1 + 0) Mod 50 = 1.
            OsziChart.ChartAreas("OsziChartArea").AxisY.IntervalOffset = (max / 200 + offset) Mod (max / 4)
            ' The label precision grows as the span shrinks: max 20 shows "0", max 2 shows "0.0",
            ' and so on down to four decimals below 0.01.
            If max > 10 Then
                OsziChart.ChartAreas("OsziChartArea").AxisY.LabelStyle.Format = "0 " & FM302.Range.Unit
            ElseIf max > 1 Then
                OsziChart.ChartAreas("OsziChartArea").AxisY.LabelStyle.Format = "0.0 " & FM302.Range.Unit
            ElseIf max > 0.1 Then
                OsziChart.ChartAreas("OsziChartArea").AxisY.LabelStyle.Format = "0.00 " & FM302.Range.Unit
            ElseIf max > 0.01 Then
                OsziChart.ChartAreas("OsziChartArea").AxisY.LabelStyle.Format = "0.000 " & FM302.Range.Unit
            Else
                OsziChart.ChartAreas("OsziChartArea").AxisY.LabelStyle.Format = "0.0000 " & FM302.Range.Unit
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub WriteLineToLog()
        ' Without a probe, no line is written, whether the call comes from the button or from
        ' continuous logging.
        If FM302.NoProbe Then Return

        Dim date_ As String = Now.ToString("yyyy-MM-dd HH:mm:ss.f")
        Dim line As String
        ' An overload line holds only the timestamp. Otherwise value and unit follow, plus the
        ' reference, min or max in those modes.
        If FM302.Overload Then
            line = date_ & ", overload"
        Else
            line = date_ & ", " & FM302.MeasuredValue.Value & ", " & FM302.MeasuredValue.Unit
            Select Case FM302.Mode
                Case ModeState.Relative
                    line = line & ", ref, " & FM302.Reference.Value & ", " & FM302.Reference.Unit
                Case ModeState.Minimum
                    line = line & ", min, " & FM302.Minimum.Value & ", " & FM302.Minimum.Unit
                Case ModeState.Maximum
                    line = line & ", max, " & FM302.Maximum.Value & ", " & FM302.Maximum.Unit
            End Select
        End If
        ' Separator index 1 swaps commas for semicolons first and then periods for commas, the
        ' order that keeps the two apart. Example: "…, 12.5, mT" becomes "…; 12,5; mT", and the
        ' timestamp's tenths separator changes too.
        If cmbSeparator.SelectedIndex = 1 Then
            line = line.Replace(",", ";")
            line = line.Replace(".", ",")
        End If

        Try
            ' The file is opened and closed for each line, so btnSaveLog can copy it at any
            ' moment.
            Dim writer As StreamWriter = File.AppendText(tempLogFileName)
            writer.WriteLine(line)
            writer.Close()
        Catch ex As Exception
        End Try

        ' Text after the last line break is cut until at most 19 lines remain. The new line is
        ' then put on top, so newest entries come first and the view stays short.
        While txtLog.Lines.Count > 19
            txtLog.Text = txtLog.Text.Substring(0, txtLog.Text.LastIndexOf(vbCrLf))
        End While
        txtLog.Text = line & vbCrLf & txtLog.Text
    End Sub

    Private Sub StartContinuousLogging()
        LogContinuous = True
        btnLogStart.Enabled = False
        btnLogStop.Enabled = True
        nudLogDivider.Enabled = False
        chkLogOverload.Enabled = False
        gpbLogging.Enabled = False

        ' The countdown and progress bar start from the current divider. Divider N gives a bar
        ' maximum of N−1, which is the step count before the write resets it.
        LogDivider = Convert.ToInt32(nudLogDivider.Value)
        pgbLoging.Maximum = Convert.ToInt32(nudLogDivider.Value - 1)
    End Sub

    Private Sub StopContinuousLogging()
        LogContinuous = False
        btnLogStart.Enabled = True
        btnLogStop.Enabled = False
        nudLogDivider.Enabled = True
        chkLogOverload.Enabled = True
        ' The logging group is re-enabled only when FM302 reports a connection. After a disconnect
        ' it stays disabled with the other controls.
        If FM302.IsConnected Then gpbLogging.Enabled = True
        pgbLoging.Value = 0
    End Sub
#End Region

    Private Sub chkShowLimitInOszi_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLimitInOszi.CheckedChanged
        Try
            ' Only visibility changes here. The limit points themselves are rebuilt by the limit
            ' text boxes.
            OsziChart.Series("UpperLimit").Enabled = chkShowLimitInOszi.Checked
            OsziChart.Series("LowerLimit").Enabled = chkShowLimitInOszi.Checked
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbOsziY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOsziY.SelectedIndexChanged
        ' The zoom factor is read inside SetOsziScaleY, so the axis is recomputed from the current
        ' range, mode and reference.
        SetOsziScaleY()
    End Sub
End Class
