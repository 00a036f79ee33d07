''' <summary>
''' Stand-in for the meter (not part of the program): speaks the meter's line protocol, as the
''' program's FM302 class implies it, on standard input and output, for a socat pseudo-terminal.
''' It holds the settings it is sent and answers each with its "... is ..." line. While logged on
''' it sends one reading each integration time, computed from a field profile: a text file of
''' values in tesla, one a line, cycled; a line "no probe" sends "no probe".
''' Arguments: profile file, serial number (default 18088270001), firmware version (default V1.40).
''' </summary>
Module Meter

#Region "declarations"
    ' One count of the zero compensation is 10 µT.
    Const ZeroStep As Double = 0.00001
    Const ZeroLowest As Integer = -39320
    Const ZeroHighest As Integer = 26213

    Dim Profile() As String
    Dim ProfileIndex As Integer
    Dim Serial As String = "18088270001"
    Dim Firmware As String = "V1.40"
    Dim Output As IO.StreamWriter
    Dim WriteLock As New Object

    Dim Coupling, Unit, Mode As String
    Dim Gain, Time, Filter, Zero As Integer
    Dim KeysLocked, SoundOn, LogOn As Boolean
    ' Reference, minimum, maximum and |m| are held in tesla.
    Dim Reference, Minimum, Maximum, AbsMax As Double
    ' The reading before the reference, in tesla; NaN while there is none.
    Dim Present As Double = Double.NaN
#End Region

    Sub Main(args() As String)
        Profile = IO.File.ReadAllLines(args(0)).Where(Function(line) line.Trim <> String.Empty).ToArray
        If args.Length > 1 Then Serial = args(1)
        If args.Length > 2 Then Firmware = args(2)
        Dim encoding As Text.Encoding = Text.Encoding.GetEncoding("windows-1250")
        Output = New IO.StreamWriter(Console.OpenStandardOutput, encoding) With {.AutoFlush = True, .NewLine = vbCrLf}
        Dim input As New IO.StreamReader(Console.OpenStandardInput, encoding)
        RestoreDefault()

        Dim readings As New Threading.Thread(AddressOf SendReadings) With {.IsBackground = True}
        readings.Start()
        Do
            Dim line As String = input.ReadLine
            If line Is Nothing Then Exit Do
            SyncLock WriteLock
                Execute(line.Trim)
            End SyncLock
        Loop
    End Sub

    Private Sub RestoreDefault()
        Coupling = "DC"
        Gain = 1
        Unit = "T"
        Time = 500
        Filter = 1
        KeysLocked = False
        SoundOn = True
        Zero = 0
        LogOn = False
        SetMode("absolute")
    End Sub

    Private Sub Execute(command As String)
        Dim argument As String = command.Substring(command.IndexOf(" "c) + 1)
        Select Case command.Split(" "c)(0)
            Case "status"
                Send("serial no. is " & Serial)
                Send("firmware version is " & Firmware)
                Send("coupling is " & Coupling)
                Send("analog gain is x" & Gain)
                Send("unit is " & Unit)
                SendRange()
                Send("integration time is " & Time)
                Send("filter is " & Filter)
                Send("keys are " & If(KeysLocked, "locked", "unlocked"))
                Send("sound is " & If(SoundOn, "on", "off"))
                Send("zero compensation value is " & Zero)
            Case "coupling"
                Coupling = argument
                Send("coupling is " & Coupling)
            Case "gain"
                Gain = CInt(argument)
                Send("analog gain is x" & Gain)
            Case "unit"
                Unit = If(argument = "G", "Gs", argument)
                Send("unit is " & Unit)
            Case "range"
                SendRange()
            Case "keys"
                KeysLocked = (argument = "off")
                Send("keys are " & If(KeysLocked, "locked", "unlocked"))
            Case "sound"
                SoundOn = (argument = "on")
                Send("sound is " & If(SoundOn, "on", "off"))
            Case "time"
                Time = CInt(argument)
                Send("integration time is " & Time)
            Case "filter"
                Filter = CInt(argument)
                Send("filter is " & Filter)
            Case "zero"
                If argument = "set" Then
                    Dim needed As Double = Math.Round(-(Present - Zero * ZeroStep) / ZeroStep)
                    If Double.IsNaN(needed) Then needed = Zero
                    Zero = CInt(Math.Min(Math.Max(needed, ZeroLowest), ZeroHighest))
                    If Zero <> needed Then
                        Send("offset out of range, hence zero compensation value is " & Zero)
                        Return
                    End If
                Else
                    Zero = CInt(argument)
                End If
                Send("zero compensation value is " & Zero)
            Case "absolute", "minimum", "maximum", "amax"
                SetMode(command)
            Case "relative"
                If argument = "set" Then
                    Reference = If(Double.IsNaN(Present), 0, Present)
                Else
                    Reference = Val(argument) * Scale() / PerTesla()
                End If
                SetMode("relative")
            Case "default"
                RestoreDefault()
            Case "Log"
                LogOn = (argument = "on")
        End Select
    End Sub

    Private Sub SetMode(newMode As String)
        Mode = newMode
        Minimum = Double.PositiveInfinity
        Maximum = Double.NegativeInfinity
        AbsMax = 0
    End Sub

    Private Sub SendReadings()
        Do
            Threading.Thread.Sleep(Time)
            SyncLock WriteLock
                If LogOn Then SendReading()
            End SyncLock
        Loop
    End Sub

    Private Sub SendReading()
        Dim line As String = Profile(ProfileIndex).Trim
        ProfileIndex = (ProfileIndex + 1) Mod Profile.Length
        If line = "no probe" Then
            Present = Double.NaN
            Send("no probe")
            Return
        End If
        Present = Val(line) + Zero * ZeroStep
        If Math.Abs(Present) > RangeTesla() Then
            Send("overload")
            Return
        End If
        Dim value As Double = Present
        Dim suffix As String = String.Empty
        Select Case Mode
            Case "relative"
                value -= Reference
                suffix = ", ref " & Shown(Reference)
            Case "minimum"
                Minimum = Math.Min(Minimum, value)
                suffix = ", min " & Shown(Minimum)
            Case "maximum"
                Maximum = Math.Max(Maximum, value)
                suffix = ", max " & Shown(Maximum)
            Case "amax"
                AbsMax = Math.Max(AbsMax, Math.Abs(value))
                suffix = ", |m| " & Shown(AbsMax)
        End Select
        Send(Shown(value) & suffix)
    End Sub

    ''' <summary>
    ''' A value in tesla as the meter shows it: in the current unit with the range's SI prefix,
    ''' five digits at full range.
    ''' </summary>
    Private Function Shown(tesla As Double) As String
        Dim number As Double = tesla * PerTesla() / Scale()
        Dim decimals As Integer = Math.Max(1, 4 - CInt(Math.Floor(Math.Log10(RangeTesla() * PerTesla() / Scale()))))
        Return number.ToString("F" & decimals, Globalization.CultureInfo.InvariantCulture) & " " & Prefix() & Unit
    End Function

    Private Sub SendRange()
        Dim number As Double = RangeTesla() * PerTesla() / Scale()
        Send("range is " & number.ToString("0.###", Globalization.CultureInfo.InvariantCulture) & " " & Prefix() & Unit)
    End Sub

    ''' <summary>
    ''' The range is 2 T at gain x1, 200 mT at x10 and 20 mT at x100.
    ''' </summary>
    Private Function RangeTesla() As Double
        Return 2.0 / Gain
    End Function

    Private Function PerTesla() As Double
        Select Case Unit
            Case "Gs", "Oe"
                Return 10000.0
            Case "A/m"
                Return 1 / (4 * Math.PI * 0.0000001)
            Case "A/cm"
                Return 1 / (4 * Math.PI * 0.00001)
            Case Else
                Return 1.0
        End Select
    End Function

    ''' <summary>
    ''' The power of 1000 that puts the range between 1 and 1000 in the current unit.
    ''' </summary>
    Private Function Exponent() As Integer
        Return CInt(Math.Floor(Math.Log10(RangeTesla() * PerTesla()) / 3))
    End Function

    Private Function Scale() As Double
        Return Math.Pow(1000, Exponent())
    End Function

    Private Function Prefix() As String
        Return {"n", "µ", "m", "", "k", "M"}(Exponent() + 3)
    End Function

    Private Sub Send(line As String)
        Output.WriteLine(line)
    End Sub

End Module
