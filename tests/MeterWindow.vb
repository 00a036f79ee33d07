''' <summary>
''' The program's window, made through its own start, with the test playing the meter: socat
''' joins a pseudo-terminal linked as a port that the program lists to this class's pipes, so the
''' test reads the commands that the program sends and writes the meter's replies.
''' </summary>
Public NotInheritable Class MeterWindow
    Implements IDisposable

    Public Const Port As String = "/dev/ttyUSB9"
    Private Shared ReadOnly Encoding As Text.Encoding = Text.Encoding.GetEncoding("windows-1250")
    Public ReadOnly Form As Form
    ''' <summary>The title of the last modal box or dialog that Answer closed.</summary>
    Public LastDialog As String
    Private ReadOnly Commands As New Concurrent.BlockingCollection(Of String)
    Private ReadOnly Link As Process

    Public Sub New()
        ' The window's serial port posts the meter's lines to the context that is current when it
        ' opens, so the test thread gets the one that a Windows Forms program has.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Link = Process.Start(New ProcessStartInfo("socat", "PTY,link=" & Port & ",raw,echo=0 STDIO") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .StandardOutputEncoding = Encoding})
        Dim output As IO.StreamReader = Link.StandardOutput
        Dim reader As New Threading.Thread(Sub()
                                               Dim line As String = output.ReadLine
                                               While line IsNot Nothing
                                                   Commands.Add(line.TrimEnd(ChrW(13)))
                                                   line = output.ReadLine
                                               End While
                                           End Sub) With {.IsBackground = True}
        reader.Start()
        WaitFor(Function() IO.File.Exists(Port))

        Dim startType As Type = GetType(FM302_Control.FM302).Assembly.GetType("FM302_Control.My.MyApplication")
        Dim application As Object = Activator.CreateInstance(startType, True)
        Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        startType.GetMethod("OnCreateMainForm", Hidden).Invoke(application, Nothing)
        Form = startType.GetProperty("MainForm", Hidden).GetValue(application)
        Form.Show()
        Pump(100)
    End Sub

    Public Function Find(Of T As Control)(name As String) As T
        Return Form.Controls.Find(name, True)(0)
    End Function

    ''' <summary>A private field of the window.</summary>
    Public Function Field(name As String) As Object
        Return Form.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form)
    End Function

    ''' <summary>Connects through the window and answers the status request as a meter would.</summary>
    Public Sub Connect(Optional serial As String = "18088270001", Optional firmware As String = "V1.40")
        Find(Of ComboBox)("cmbPort").SelectedItem = Port
        Find(Of Button)("btnConnect").PerformClick()
        Expect("", "status", "Log on")
        Send("serial no. is " & serial, "firmware version is " & firmware, "coupling is DC", "analog gain is x1", "unit is T",
             "range is 2 T", "integration time is 500", "filter is 1", "keys are unlocked", "sound is on", "zero compensation value is 0")
        WaitFor(Function() Find(Of ComboBox)("cmbZero").Text = "0")
    End Sub

    ''' <summary>Writes lines as the meter, then lets the window handle them.</summary>
    Public Sub Send(ParamArray lines() As String)
        For Each line As String In lines
            Dim bytes() As Byte = Encoding.GetBytes(line & vbCrLf)
            Link.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
        Next
        Link.StandardInput.BaseStream.Flush()
        Pump(150)
    End Sub

    ''' <summary>Sends a reading and waits until the window shows it.</summary>
    Public Sub Reading(line As String)
        Send(line)
        WaitFor(Function() Find(Of Label)("lblDisplay").Text = line.Split(","c)(0))
    End Sub

    ''' <summary>Waits for each command in turn; commands between them are passed over.</summary>
    Public Sub Expect(ParamArray expected() As String)
        For Each command As String In expected
            Dim received As String = Nothing
            Dim deadline As Date = Now.AddSeconds(5)
            Do
                Application.DoEvents()
                If Commands.TryTake(received, 10) AndAlso received = command Then Exit Do
                If Now > deadline Then Assert.Fail("the program did not send """ & command & """")
            Loop
        Next
    End Sub

    ''' <summary>The commands that the program has sent and no test has taken yet.</summary>
    Public Function Sent() As String()
        Pump(200)
        Dim taken As New List(Of String)
        Dim command As String = Nothing
        While Commands.TryTake(command)
            taken.Add(command)
        End While
        Return taken.ToArray
    End Function

    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(5)
        While Not condition()
            If Now > deadline Then Assert.Fail("the window did not reach the expected state")
            Pump(10)
        End While
    End Sub

    Public Shared Sub Pump(milliseconds As Integer)
        Dim deadline As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < deadline
    End Sub

    ''' <summary>
    ''' Answers the next modal box or file dialog from a timer: a file dialog gets the file name and
    ''' filter index and is saved, a message box is closed with the given result.
    ''' </summary>
    Public Sub Answer(result As DialogResult, Optional fileName As String = Nothing, Optional filterIndex As Integer = 1)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(open) open IsNot Form)
                If dialog Is Nothing Then Return
                timer.Dispose()
                LastDialog = dialog.Text
                If fileName Is Nothing Then
                    dialog.DialogResult = result
                Else
                    Dim boxes = Descendants(dialog).OfType(Of ComboBox).Where(Function(box) box.GetType() Is GetType(ComboBox))
                    boxes.First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDownList).SelectedIndex = filterIndex - 1
                    boxes.First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                    Descendants(dialog).OfType(Of Button).First(Function(button) button.Text = "Save").PerformClick()
                End If
            End Sub
        timer.Start()
    End Sub

    ''' <summary>Raises a control's Leave event, as when the focus moves on.</summary>
    Public Shared Sub Leave(control As Control)
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Private Shared Function Descendants(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(child) {child}.Concat(Descendants(child)))
    End Function

    ''' <summary>Takes the port's name away while the link stays, as when the adapter is unplugged.</summary>
    Public Sub Unplug()
        IO.File.Delete(Port)
    End Sub

    ''' <summary>Ends the link's far end, as when the adapter itself is pulled: the line hangs up and the port goes.</summary>
    Public Sub HangUp()
        Link.StandardInput.Close()
        Link.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Close()
        Form.Dispose()
        Link.StandardInput.Close()
        Link.WaitForExit()
    End Sub

End Class
