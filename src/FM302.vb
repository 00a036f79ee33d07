''' <summary>
''' Drives a magnetic field meter over a serial line, where readings come as text in T, Gs, Oe, A/m
''' or A/cm. Property setters and public methods only send text commands, so their getters return
''' cached fields. A cached field changes only when the device's reply arrives through
''' DataReceivedSync and is parsed by ParseString, which stores the value and raises the matching
''' New* event. Connect and RestoreDefault request a full status report, and Disconnect clears most
''' cached state. The Modes and Units lists are rebuilt whenever the firmware version, serial
''' number, probe presence or port state changes, because their contents depend on all four.
''' </summary>
Public Class FM302

#Region "Enumerations"

	Public Enum CouplingState
		CouplingDC
		CouplingAC
	End Enum

	Public Enum GainState
		GainX1
		GainX10
		GainX100
	End Enum

	Public Enum KeyState
		KeyboardLocked
		KeyboardUnlocked
	End Enum

	''' <summary>
	''' NotSet is the state before the first reading is parsed and again after Disconnect; assigning
	''' it to Mode sends nothing.
	''' </summary>
	Public Enum ModeState
		NotSet
		Absolute
		Relative
		Minimum
		Maximum
		AbsMax
	End Enum

	Public Enum SoundState
		SoundOn
		SoundOff
	End Enum

	''' <summary>
	''' UnitNotSet is also forced by SetNewUnit whenever a unit reply arrives while the port is
	''' closed or the probe is flagged missing.
	''' </summary>
	Public Enum UnitState
		UnitNotSet
		UnitTesla
		UnitGauss
		UnitOersted
		UnitA_per_m
		UnitA_per_cm
	End Enum

#End Region ' Enumerations

#Region "Constructor"

	''' <summary>
	''' Fixes the line settings at 9600 baud, 8 data bits, no parity, one stop bit and no handshake,
	''' with CRLF ending every command. The encoding decides how non-ASCII bytes, such as the µ
	''' prefix the reading pattern accepts, become text. PortName has to be set before Connect.
	''' </summary>
	Public Sub New()
		SerialPort = New RS232
		With SerialPort
			.BaudRate = 9600
			.DataBits = 8
			.Handshake = IO.Ports.Handshake.None
			.NewLine = vbCrLf
			.Parity = IO.Ports.Parity.None
			.StopBits = IO.Ports.StopBits.One
			.Encoding = System.Text.Encoding.GetEncoding("windows-1250")
		End With
	End Sub

#End Region ' Constructor

#Region "Public Methods"

	''' <summary>
	''' Sends a blank line, then "status", then "Log on". The replies are parsed later as they
	''' arrive, so the cached properties are still empty when this returns.
	''' </summary>
	Public Sub Connect()
		SerialPort.Open()
		If SerialPort.IsOpen = True Then
			SerialPort.WriteLine("")
			UpdateState()
			SerialPort.WriteLine("Log on")
		End If
	End Sub

	''' <summary>
	''' Does nothing if the port is already closed. The lists are rebuilt after Close, so IsOpen is
	''' False and both come out empty, with NewModes and NewUnits raised. Coupling, Digits, Gain,
	''' KeyLock, Sound and Zero keep their last values, and none of the other per-field events fire.
	''' </summary>
	Public Sub Disconnect()
		If SerialPort.IsOpen = True Then
			SerialPort.WriteLine("Log off")
			SerialPort.Close()
			SetNewModes()
			SetNewUnits()
			_AbsMax.Value = String.Empty
			_AbsMax.Unit = String.Empty
			_Filter = 0
			_Maximum.Value = String.Empty
			_Maximum.Unit = String.Empty
			_MeasuredValue.Value = String.Empty
			_MeasuredValue.Unit = String.Empty
			_Minimum.Value = String.Empty
			_Minimum.Unit = String.Empty
			_Mode = ModeState.NotSet
			_NoProbe = False
			_Overload = False
			_Range.Value = String.Empty
			_Range.Unit = String.Empty
			_Reference.Value = String.Empty
			_Reference.Unit = String.Empty
			_Serial = String.Empty
			_Time = 0
			_Unit = UnitState.UnitNotSet
			_Version.Value = String.Empty
			_Version.Major = 0
			_Version.Minor = 0
		End If
	End Sub

	''' <summary>
	''' Str always uses a period as the decimal separator and puts a leading space before
	''' non-negative numbers, so 0.5 is sent as "relative  .5".
	''' </summary>
	Public Sub RelativeSet(ByVal Reference As Double)
		SerialPort.WriteLine("relative " & Str(Reference))
	End Sub

	''' <summary>
	''' Follows "default" with the same status request and "Log on" as Connect, so every setting the
	''' device reports after the reset is read back.
	''' </summary>
	Public Sub RestoreDefault()
		SerialPort.WriteLine("default")
		UpdateState()
		SerialPort.WriteLine("Log on")
	End Sub

	''' <summary>
	''' Only sends the request; each reported setting comes back as its own reply line for
	''' ParseString.
	''' </summary>
	Public Sub UpdateState()
		SerialPort.WriteLine("status")
	End Sub

	Public Sub ZeroSet()
		SerialPort.WriteLine("zero set")
	End Sub

#End Region ' Public Methods

#Region "Public Properties"

	Public ReadOnly Property AbsMax() As MeasuredValueStruct
		Get
			Return _AbsMax
		End Get
	End Property

	''' <summary>
	''' The cached value stays as it was until the device answers with "coupling is DC" or "coupling
	''' is AC".
	''' </summary>
	Public Property Coupling() As CouplingState
		Get
			Return _Coupling
		End Get
		Set(ByVal value As CouplingState)
			Select Case value
				Case CouplingState.CouplingDC
					SerialPort.WriteLine("coupling DC")
				Case CouplingState.CouplingAC
					SerialPort.WriteLine("coupling AC")
			End Select
		End Set
	End Property

	Public Property Digits() As Integer
		Get
			Return _Digits
		End Get
		Set(ByVal value As Integer)
			SerialPort.WriteLine("digits " & value.ToString)
		End Set
	End Property

	Public Property Filter() As Integer
		Get
			Return _Filter
		End Get
		Set(ByVal value As Integer)
			SerialPort.WriteLine("filter " & value.ToString)
		End Set
	End Property

	''' <summary>
	''' Each gain command is followed by "range", so the device reports the new measuring range and
	''' Range and NewRange update from that reply.
	''' </summary>
	Public Property Gain() As GainState
		Get
			Return _Gain
		End Get
		Set(ByVal value As GainState)
			Select Case value
				Case GainState.GainX1
					SerialPort.WriteLine("gain 1")
					SerialPort.WriteLine("range")
				Case GainState.GainX10
					SerialPort.WriteLine("gain 10")
					SerialPort.WriteLine("range")
				Case GainState.GainX100
					SerialPort.WriteLine("gain 100")
					SerialPort.WriteLine("range")
			End Select
		End Set
	End Property

	Public ReadOnly Property IsConnected() As Boolean
		Get
			Return SerialPort.IsOpen
		End Get
	End Property

	Public Property KeyLock() As KeyState
		Get
			Return _KeyLock
		End Get
		Set(ByVal value As KeyState)
			Select Case value
				Case KeyState.KeyboardLocked
					SerialPort.WriteLine("keys off")
				Case KeyState.KeyboardUnlocked
					SerialPort.WriteLine("keys on")
			End Select
		End Set
	End Property

	Public ReadOnly Property Maximum() As MeasuredValueStruct
		Get
			Return _Maximum
		End Get
	End Property

	Public ReadOnly Property MeasuredValue() As MeasuredValueStruct
		Get
			Return _MeasuredValue
		End Get
	End Property

	Public ReadOnly Property Minimum() As MeasuredValueStruct
		Get
			Return _Minimum
		End Get
	End Property

	''' <summary>
	''' Relative sends "relative set", which differs from RelativeSet, since that method sends an
	''' explicit reference number.
	''' </summary>
	Public Property Mode() As ModeState
		Get
			Return _Mode
		End Get
		Set(ByVal value As ModeState)
			Select Case value
				Case ModeState.Absolute
					SerialPort.WriteLine("absolute")
				Case ModeState.Relative
					SerialPort.WriteLine("relative set")
				Case ModeState.Minimum
					SerialPort.WriteLine("minimum")
				Case ModeState.Maximum
					SerialPort.WriteLine("maximum")
				Case ModeState.AbsMax
					SerialPort.WriteLine("amax")
			End Select
		End Set
	End Property

	''' <summary>
	''' Returns the same dictionary object that SetNewModes clears and refills in place, so its
	''' contents change on every NewModes event.
	''' </summary>
	Public ReadOnly Property Modes() As Dictionary(Of ModeState, String)
		Get
			Return _ModeList
		End Get
	End Property

	Public ReadOnly Property NoProbe() As Boolean
		Get
			Return _NoProbe
		End Get
	End Property

	Public ReadOnly Property Overload() As Boolean
		Get
			Return _Overload
		End Get
	End Property

	Public Property PortName() As String
		Get
			Return SerialPort.PortName
		End Get
		Set(ByVal value As String)
			SerialPort.PortName = value
		End Set
	End Property

	Public ReadOnly Property Range() As MeasuredValueStruct
		Get
			Return _Range
		End Get
	End Property

	Public ReadOnly Property Reference() As MeasuredValueStruct
		Get
			Return _Reference
		End Get
	End Property

	Public ReadOnly Property Serial() As String
		Get
			Return _Serial
		End Get
	End Property

	Public Property Sound() As SoundState
		Get
			Return _Sound
		End Get
		Set(ByVal value As SoundState)
			Select Case value
				Case SoundState.SoundOff
					SerialPort.WriteLine("sound off")
				Case SoundState.SoundOn
					SerialPort.WriteLine("sound on")
			End Select
		End Set
	End Property

	Public Property Time() As Integer
		Get
			Return _Time
		End Get
		Set(ByVal value As Integer)
			SerialPort.WriteLine("time " & value.ToString)
		End Set
	End Property

	''' <summary>
	''' "range" is sent after every value, including UnitNotSet, which sends nothing but "range".
	''' Gauss is requested as "G" but reported by the device as "Gs".
	''' </summary>
	Public Property Unit() As UnitState
		Get
			Return _Unit
		End Get
		Set(ByVal value As UnitState)
			Select Case value
				Case UnitState.UnitTesla
					SerialPort.WriteLine("unit T")
				Case UnitState.UnitGauss
					SerialPort.WriteLine("unit G")
				Case UnitState.UnitOersted
					SerialPort.WriteLine("unit Oe")
				Case UnitState.UnitA_per_m
					SerialPort.WriteLine("unit A/m")
				Case UnitState.UnitA_per_cm
					SerialPort.WriteLine("unit A/cm")
			End Select
			SerialPort.WriteLine("range")
		End Set
	End Property

	Public ReadOnly Property Units() As Dictionary(Of UnitState, String)
		Get
			Return _UnitList
		End Get
	End Property

	''' <summary>
	''' Returns the whole text after "firmware version is "; the parsed major and minor numbers stay
	''' private.
	''' </summary>
	Public ReadOnly Property Version() As String
		Get
			Return _Version.Value
		End Get
	End Property

	Public Property Zero() As Integer
		Get
			Return _Zero
		End Get
		Set(ByVal value As Integer)
			SerialPort.WriteLine("zero " & value.ToString)
		End Set
	End Property

	''' <summary>
	''' Value and unit are kept exactly as received, for example "-12.345" and "mT". Empty strings
	''' mean no value has been received.
	''' </summary>
	Public Structure MeasuredValueStruct
		Public Value As String
		Public Unit As String
	End Structure

#End Region ' Public Properties

#Region "Public Events"

	Public Event NewAbsMax As EventHandler
	Public Event NewCoupling As EventHandler
	Public Event NewDigits As EventHandler
	Public Event NewFilter As EventHandler
	Public Event NewGain As EventHandler
	Public Event NewKeyLock As EventHandler
	Public Event NewMaximum As EventHandler
	Public Event NewMeasuredValue As EventHandler
	Public Event NewMinimum As EventHandler
	Public Event NewMode As EventHandler
	Public Event NewModes As EventHandler
	Public Event NewNoProbe As EventHandler
	Public Event NewOverload As EventHandler
	Public Event NewRange As EventHandler
	Public Event NewReference As EventHandler
	Public Event NewSerial As EventHandler
	Public Event NewSound As EventHandler
	Public Event NewTime As EventHandler
	Public Event NewUnit As EventHandler
	Public Event NewUnits As EventHandler
	Public Event NewVersion As EventHandler
	Public Event NewZero As EventHandler
	Public Event ZeroOutOfRange As EventHandler

#End Region ' Public Events

#Region "Private Methods"

	''' <summary>
	''' ParseString treats each call's text as one complete reply, since it matches against the
	''' start of the text and compares whole strings.
	''' </summary>
	Private Sub SerialPort_DataReceivedSync(ByVal e As DataReceivedSyncEventArgs) Handles SerialPort.DataReceivedSync
		ParseString(e.ReceivedData)
	End Sub

	Private Sub ParseString(ByVal Data As String)
		' Matches a leading reading: optional minus, digits, a period, digits, one space, an
		' optional prefix and a unit. For "12.345 mT, max 15.000 mT" the match is "12.345 mT" and
		' Data2 becomes ", max 15.000 mT".
		Dim RegEx As New System.Text.RegularExpressions.Regex("^-?\d+\.\d+ (M|k|m|µ|n)?(T|Gs|Oe|A/m|A/cm)", System.Text.RegularExpressions.RegexOptions.Compiled)
		Dim M = RegEx.Match(Data)
		Dim Data2 = RegEx.Replace(Data, String.Empty)
		If M.Success = True Then
			Dim S() As String = M.Value.Split(New Char() {" "c})
			_MeasuredValue.Value = S(0)
			_MeasuredValue.Unit = S(1)
			_Overload = False
			' A valid reading proves a probe is attached, so a missing-probe flag is cleared and a
			' fresh status is requested.
			ResetNoProbe()
			RaiseEvent NewMeasuredValue(Me, New EventArgs)
			' Each suffix tag is six characters long, so Substring(6) leaves "15.000 mT". The text
			' must hold a value and a unit separated by one space for S2(1) to exist.
			If Data2.StartsWith(", ref ") = True Then
				SetNewMode(ModeState.Relative)
				Dim S2() As String = Data2.Substring(6).Split(New Char() {" "c})
				Dim V As MeasuredValueStruct
				V.Value = S2(0)
				V.Unit = S2(1)
				SetNewReference(V)
			ElseIf Data2.StartsWith(", min ") = True Then
				SetNewMode(ModeState.Minimum)
				Dim S2() As String = Data2.Substring(6).Split(New Char() {" "c})
				Dim V As MeasuredValueStruct
				V.Value = S2(0)
				V.Unit = S2(1)
				SetNewMinimum(V)
			ElseIf Data2.StartsWith(", max ") = True Then
				SetNewMode(ModeState.Maximum)
				Dim S2() As String = Data2.Substring(6).Split(New Char() {" "c})
				Dim V As MeasuredValueStruct
				V.Value = S2(0)
				V.Unit = S2(1)
				SetNewMaximum(V)
			ElseIf Data2.StartsWith(", |m| ") Then
				SetNewMode(ModeState.AbsMax)
				Dim S2() As String = Data2.Substring(6).Split(New Char() {" "c})
				Dim V As MeasuredValueStruct
				V.Value = S2(0)
				V.Unit = S2(1)
				SetNewAbsMax(V)
			Else
				SetNewMode(ModeState.Absolute)
				Dim V As MeasuredValueStruct
				V.Value = String.Empty
				V.Unit = String.Empty
				_Maximum = V
				_Minimum = V
				_Reference = V
			End If
		ElseIf Data.StartsWith("overload") = True Then
			_Overload = True
			RaiseEvent NewOverload(Me, New EventArgs)
		ElseIf Data = "no probe" Then
			SetNewNoProbe()
		ElseIf Data.StartsWith("coupling is ") = True Then
			Dim S = Data.Substring(12)
			Select Case S
				Case "DC"
					_Coupling = CouplingState.CouplingDC
					RaiseEvent NewCoupling(Me, New EventArgs)
				Case "AC"
					_Coupling = CouplingState.CouplingAC
					RaiseEvent NewCoupling(Me, New EventArgs)
			End Select
		ElseIf Data.StartsWith("filter is ") = True Then
			' Val reads the leading number and returns 0 when there is none, so "filter is 3"
			' gives 3.
			_Filter = Val(Data.Substring(10))
			RaiseEvent NewFilter(Me, New EventArgs)
		ElseIf Data.StartsWith("analog gain is ") = True Then
			Dim S = Data.Substring(15)
			Select Case S
				Case "x1"
					_Gain = GainState.GainX1
					RaiseEvent NewGain(Me, New EventArgs)
				Case "x10"
					_Gain = GainState.GainX10
					RaiseEvent NewGain(Me, New EventArgs)
				Case "x100"
					_Gain = GainState.GainX100
					RaiseEvent NewGain(Me, New EventArgs)
			End Select
		ElseIf Data.StartsWith("keys are ") = True Then
			Dim S = Data.Substring(9)
			Select Case S
				Case "unlocked"
					_KeyLock = KeyState.KeyboardUnlocked
					RaiseEvent NewKeyLock(Me, New EventArgs)
				Case "locked"
					_KeyLock = KeyState.KeyboardLocked
					RaiseEvent NewKeyLock(Me, New EventArgs)
			End Select
		ElseIf Data.StartsWith("range is ") = True Then
			' "range is 2 T" gives Value "2" and Unit "T"; a reply without a space-separated unit
			' leaves no S(1).
			Dim S() As String = Data.Substring(9).Split(New Char() {" "c})
			_Range.Value = S(0)
			_Range.Unit = S(1)
			RaiseEvent NewRange(Me, New EventArgs)
		ElseIf Data.StartsWith("serial no. is ") = True Then
			SetNewSerial(Data.Substring(14))
		ElseIf Data.StartsWith("sound is ") = True Then
			Dim S = Data.Substring(9)
			Select Case S
				Case "on"
					_Sound = SoundState.SoundOn
					RaiseEvent NewSound(Me, New EventArgs)
				Case "off"
					_Sound = SoundState.SoundOff
					RaiseEvent NewSound(Me, New EventArgs)
			End Select
		ElseIf Data.StartsWith("integration time is ") Then
			_Time = Val(Data.Substring(20))
			RaiseEvent NewTime(Me, New EventArgs)
		ElseIf Data.StartsWith("unit is ") Then
			Dim S = Data.Substring(8)
			Select Case S
				Case "T"
					SetNewUnit(UnitState.UnitTesla)
				Case "Gs"
					SetNewUnit(UnitState.UnitGauss)
				Case "Oe"
					SetNewUnit(UnitState.UnitOersted)
				Case "A/m"
					SetNewUnit(UnitState.UnitA_per_m)
				Case "A/cm"
					SetNewUnit(UnitState.UnitA_per_cm)
			End Select
		ElseIf Data.StartsWith("firmware version is ") Then
			SetNewVersion(Data.Substring(20))
		ElseIf Data.StartsWith("zero compensation value is ") Then
			_Zero = Val(Data.Substring(27))
			RaiseEvent NewZero(Me, New EventArgs)
		ElseIf Data.StartsWith("offset out of range, hence zero compensation value is ") Then
			_Zero = Val(Data.Substring(54))
			RaiseEvent ZeroOutOfRange(Me, New EventArgs)
			RaiseEvent NewZero(Me, New EventArgs)
		End If
	End Sub

	''' <summary>
	''' The event fires only when the value or unit text differs, so "1.0" and "1.00" count as
	''' different. The same rule holds for the maximum, minimum and reference setters below.
	''' </summary>
	Private Sub SetNewAbsMax(ByVal AbsMax As MeasuredValueStruct)
		If _AbsMax.Value <> AbsMax.Value Or _AbsMax.Unit <> AbsMax.Unit Then
			_AbsMax = AbsMax
			RaiseEvent NewAbsMax(Me, New EventArgs)
		End If
	End Sub

	Private Sub SetNewMaximum(ByVal Maximum As MeasuredValueStruct)
		If _Maximum.Value <> Maximum.Value Or _Maximum.Unit <> Maximum.Unit Then
			_Maximum = Maximum
			RaiseEvent NewMaximum(Me, New EventArgs)
		End If
	End Sub

	Private Sub SetNewMinimum(ByVal Minimum As MeasuredValueStruct)
		If _Minimum.Value <> Minimum.Value Or _Minimum.Unit <> Minimum.Unit Then
			_Minimum = Minimum
			RaiseEvent NewMinimum(Me, New EventArgs)
		End If
	End Sub

	''' <summary>
	''' Repeated readings in the same mode raise NewMode only once.
	''' </summary>
	Private Sub SetNewMode(ByVal Mode As ModeState)
		If _Mode <> Mode Then
			_Mode = Mode
			RaiseEvent NewMode(Me, New EventArgs)
		End If
	End Sub

	''' <summary>
	''' The list stays empty while the port is closed or no probe is present. Because And binds
	''' tighter than Or, AbsMax is offered for firmware 1.4 or any major above 1, so 1.4 and 2.0
	''' qualify but 1.3 does not. NewModes fires even when the contents are unchanged.
	''' </summary>
	Private Sub SetNewModes()
		_ModeList.Clear()
		If SerialPort.IsOpen = True And _NoProbe = False Then
			_ModeList.Add(ModeState.Absolute, "absolute")
			_ModeList.Add(ModeState.Relative, "relative")
			_ModeList.Add(ModeState.Minimum, "Minimum")
			_ModeList.Add(ModeState.Maximum, "Maximum")
			If _Version.Major > 1 Or _Version.Major = 1 And _Version.Minor >= 4 Then
				_ModeList.Add(ModeState.AbsMax, "abs. Max")
			End If
		End If
		RaiseEvent NewModes(Me, New EventArgs)
	End Sub

	Private Sub SetNewReference(ByVal Reference As MeasuredValueStruct)
		If _Reference.Value <> Reference.Value Or _Reference.Unit <> Reference.Unit Then
			_Reference = Reference
			RaiseEvent NewReference(Me, New EventArgs)
		End If
	End Sub

	''' <summary>
	''' Reacts only to the change from present to missing. Both lists are rebuilt after the flag is
	''' set, so they come out empty.
	''' </summary>
	Private Sub SetNewNoProbe()
		If _NoProbe = False Then
			_NoProbe = True
			SetNewModes()
			SetNewUnits()
			RaiseEvent NewNoProbe(Me, New EventArgs)
		End If
	End Sub

	''' <summary>
	''' Clearing the flag does not refill the lists; they are rebuilt only when a later serial or
	''' version reply is parsed.
	''' </summary>
	Private Sub ResetNoProbe()
		If _NoProbe = True Then
			_NoProbe = False
			UpdateState()
		End If
	End Sub

	''' <summary>
	''' Only the unit list depends on the serial number, so the mode list is not rebuilt here.
	''' </summary>
	Private Sub SetNewSerial(ByVal Serial As String)
		_Serial = Serial
		SetNewUnits()
		RaiseEvent NewSerial(Me, New EventArgs)
	End Sub

	''' <summary>
	''' Outside a connected state with a probe present, the unit is reset silently, with no NewUnit
	''' event.
	''' </summary>
	Private Sub SetNewUnit(ByVal Unit As UnitState)
		If SerialPort.IsOpen = True And _NoProbe = False Then
			If _Unit <> Unit Then
				_Unit = Unit
				RaiseEvent NewUnit(Me, New EventArgs)
			End If
		Else
			_Unit = UnitState.UnitNotSet
		End If
	End Sub

	Private Sub SetNewUnits()
		_UnitList.Clear()
		If SerialPort.IsOpen = True And _NoProbe = False Then
			' The serial must be four digits, then "827", then more digits, and only the first
			' four digits are kept. For "18098270012" that gives 1809, which passes the 1808 test.
			' A serial that does not match leaves Serial at 0, so A/cm is never offered for it.
			Dim RegEx As New System.Text.RegularExpressions.Regex("^(\d{4})827\d+", System.Text.RegularExpressions.RegexOptions.Compiled)
			Dim M = RegEx.Match(_Serial)
			Dim Serial As Integer
			If M.Success = True Then Serial = CInt(M.Result("$1"))
			_UnitList.Add(UnitState.UnitTesla, "Tesla")
			_UnitList.Add(UnitState.UnitGauss, "Gauss")
			_UnitList.Add(UnitState.UnitOersted, "Oersted")
			_UnitList.Add(UnitState.UnitA_per_m, "A/m")
			If Serial >= 1808 And (_Version.Major > 1 Or _Version.Major = 1 And _Version.Minor >= 4) Then
				_UnitList.Add(UnitState.UnitA_per_cm, "A/cm")
			End If
		End If
		RaiseEvent NewUnits(Me, New EventArgs)
	End Sub

	Private Sub SetNewVersion(ByVal Version As String)
		Dim RegEx As New System.Text.RegularExpressions.Regex("^\d+\.\d+", System.Text.RegularExpressions.RegexOptions.Compiled)
		' The first character is skipped and the number pair must follow right away. For "V1.04b"
		' the match is "1.04", giving Major 1 and Minor 4 after conversion. Text without a match
		' leaves S with a single empty element.
		Dim M = RegEx.Match(Version.Substring(1))
		Dim S() As String = M.Value.Split(New Char() {"."c})
		_Version.Major = S(0)
		_Version.Minor = S(1)
		_Version.Value = Version
		SetNewModes()
		SetNewUnits()
		RaiseEvent NewVersion(Me, New EventArgs)
	End Sub

#End Region ' Private Methods

#Region "Private Structures"

	''' <summary>
	''' Holds the version parts that SetNewModes and SetNewUnits compare; Disconnect sets both
	''' numbers to 0.
	''' </summary>
	Private Structure _VersionStruct
		Public Value As String
		Public Major As Integer
		Public Minor As Integer
	End Structure

#End Region ' Private Structures

#Region "Private Variables"

	''' <summary>
	''' WithEvents is required for the Handles clause on SerialPort_DataReceivedSync.
	''' </summary>
	Private WithEvents SerialPort As RS232
	Private _AbsMax As MeasuredValueStruct
	Private _Coupling As CouplingState
	Private _Digits As Integer
	Private _Filter As Integer
	Private _Gain As GainState
	Private _KeyLock As KeyState
	Private _Maximum As MeasuredValueStruct
	Private _MeasuredValue As MeasuredValueStruct
	Private _Minimum As MeasuredValueStruct
	Private _Mode As ModeState = ModeState.NotSet
	Private _NoProbe As Boolean
	Private _Overload As Boolean
	Private _Range As MeasuredValueStruct
	Private _Reference As MeasuredValueStruct
	Private _Serial As String
	Private _Sound As SoundState
	Private _Time As Integer
	Private _Unit As UnitState = UnitState.UnitNotSet
	Private _Version As _VersionStruct
	Private _Zero As Integer

	''' <summary>
	''' Each dictionary is created once and reused, so references returned by Modes and Units always
	''' point to the current contents.
	''' </summary>
	Private _ModeList As New Dictionary(Of ModeState, String)
	Private _UnitList As New Dictionary(Of UnitState, String)

#End Region ' Private Variables

End Class
