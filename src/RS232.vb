Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading


''' <summary>
''' The event is generated when data is tupled up to a cr-lf
''' </summary>
Public Class DataReceivedSyncEventArgs
    Inherits EventArgs

    Private _ReceivedData As String

    ''' <summary>
    ''' Creates the event data for a received line
    ''' </summary>
    ''' <param name="ReceivedData">String containing the data up to the cr-lf</param>
    Public Sub New(ByVal ReceivedData As String)

        _ReceivedData = ReceivedData

    End Sub

    ''' <summary>
    ''' The data that was received
    ''' </summary>
    ''' <value>String containing data up to cr-lf</value>
    ''' <returns>String containing data up to cr-lf</returns>
    Public ReadOnly Property ReceivedData() As Object

        Get

            Return _ReceivedData

        End Get

    End Property

End Class

''' <summary>
''' Handlers receive only the event data, with no sender.
''' </summary>
Public Delegate Sub DataReceivedSyncEventHandler(ByVal e As DataReceivedSyncEventArgs)

Public Class RS232
    Private onDataReceivedSyncDelegate As SendOrPostCallback
    Private SerialPort As System.IO.Ports.SerialPort


    Public Sub New()


        SerialPort = New System.IO.Ports.SerialPort
        ' One callback is built here and reused for every posted line.
        onDataReceivedSyncDelegate = New SendOrPostCallback(AddressOf DataRx)
    End Sub

    ''' <summary>
    ''' Open the COM Port
    ''' </summary>
    Public Sub Open()
        ' The port is opened before the reader starts because the read loop ends as soon as
        ' IsOpen is False.
        SerialPort.Open()

        'Set the SynchronisingObject so you can safely update the user interface in the OnDataReceived event.


        Dim asyncOp As AsyncOperation = AsyncOperationManager.CreateOperation(Nothing)
        Dim RxEventHandler As New DataRxEventHandler(AddressOf ReceiveData)
        ' ReceiveData runs on a thread-pool thread, and asyncOp holds the synchronisation
        ' context that was current when Open ran. Call Open from the GUI thread if
        ' DataReceivedSync handlers must update controls.
        RxEventHandler.BeginInvoke(asyncOp, Nothing, Nothing)


    End Sub

    Private Sub DataRx(ByVal ReceivedData As Object)

        Dim e As DataReceivedSyncEventArgs

        ' The posted state is always a DataReceivedSyncEventArgs, because ReceiveData posts
        ' nothing else.
        e = ReceivedData

        ' This runs on the context captured in Open, not on the reader thread.
        RaiseEvent DataReceivedSync(e)
    End Sub

    Private Sub ReceiveData(ByVal asyncOp As AsyncOperation)
        Dim e As DataReceivedSyncEventArgs = Nothing

        Do
            ' An exception ends the loop: the one ReadLine raises when Close is called, any from
            ' a port that fails while it still reports open, and the one BytesToRead raises at end
            ' of file.
            Try
                ' ReadLine blocks until the NewLine text arrives and returns the line without
                ' that terminator. When the far end hangs up, it returns "" at once instead; a
                ' blank line also reads as "", but only a hung-up line makes BytesToRead fail.
                Dim ReceivedLine As String = SerialPort.ReadLine
                If ReceivedLine = "" Then Dim Pending As Integer = SerialPort.BytesToRead

                ' A new args object is made for each line, so every queued post keeps its own
                ' string.
                e = New DataReceivedSyncEventArgs(ReceivedLine)
                'Send the DataRx subroutine to run in the calling thread. In this case the main GUI thread.
                asyncOp.Post(onDataReceivedSyncDelegate, e)
            Catch ex As Exception
                Exit Do
            End Try

        Loop While SerialPort.IsOpen

    End Sub

    ''' <summary>
    ''' This delegate exists so that BeginInvoke can run ReceiveData asynchronously.
    ''' </summary>
    Private Delegate Sub DataRxEventHandler(ByVal asyncOp As AsyncOperation)

    ''' <summary>
    ''' Close the COM Port
    ''' </summary>
    Public Sub Close()
        SerialPort.Close()
    End Sub

    ''' <summary>
    '''  This gets the names of all the COM Ports (strings) that are available for you to create a NET Framework System.IO.Ports.SerialPort object
    ''' </summary>
    ''' <returns>A string array containing the names of all the ports</returns>
    Public Function GetPortNames() As String()

        ' GetPortNames is shared and does not depend on this port being open.
        Return SerialPort.GetPortNames()

    End Function

    ''' <summary>
    ''' Write String To the COM Port
    ''' </summary>
    ''' <param name="text">Text to write to port</param>
    Public Sub Write(ByVal text As String)
        ' Exceptions from the port reach the caller.
        SerialPort.Write(text)
    End Sub

    ''' <summary>
    ''' Write line to the COM Port
    ''' </summary>
    ''' <param name="text">line to write</param>
    Public Sub WriteLine(ByVal text As String)

        Try
            ' WriteLine appends NewLine to the text. Any exception is dropped, unlike in
            ' Write.
            SerialPort.WriteLine(text)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Occurs when the port receives data
    ''' </summary>
    Public Event DataReceivedSync As DataReceivedSyncEventHandler


    ''' <summary>
    ''' BaudRate 
    ''' </summary>
    ''' <value>integer BaudRate</value>
    ''' <returns>integer BaudRate</returns>
    Public Property BaudRate() As Integer
        Get
            Return SerialPort.BaudRate
        End Get
        Set(ByVal value As Integer)
            SerialPort.BaudRate = value
        End Set
    End Property

    ''' <summary>
    ''' Data Bits per charactor
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    Public Property DataBits() As Integer
        Get
            Return SerialPort.DataBits
        End Get
        Set(ByVal value As Integer)
            SerialPort.DataBits = value
        End Set
    End Property

    ''' <summary>
    ''' Encoding used to transmitt text
    ''' </summary>
    ''' <value>Encoding</value>
    ''' <returns>Encoding</returns>
    Public Property Encoding() As System.Text.Encoding
        Get
            Return SerialPort.Encoding
        End Get
        Set(ByVal value As System.Text.Encoding)
            SerialPort.Encoding = value
        End Set
    End Property

    ''' <summary>
    ''' Handshake signal type
    ''' </summary>
    ''' <value>System.IO.Ports.Handshake</value>
    ''' <returns>System.IO.Ports.Handshake</returns>
    Public Property Handshake() As System.IO.Ports.Handshake
        Get
            Return SerialPort.Handshake
        End Get
        Set(ByVal value As System.IO.Ports.Handshake)
            SerialPort.Handshake = value
        End Set
    End Property

    ''' <summary>
    ''' IsOpen - True if the port is open
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return SerialPort.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' Line terminator
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property NewLine() As String
        Get
            Return SerialPort.NewLine
        End Get
        Set(ByVal value As String)
            ' Received data is split into lines on this value, so it must match the device's
            ' terminator, for example vbCrLf for cr-lf lines.
            SerialPort.NewLine = value
        End Set
    End Property

    ''' <summary>
    ''' Parity Bit
    ''' </summary>
    ''' <value>Parity Bit type</value>
    ''' <returns>Parity Bit type</returns>
    Public Property Parity() As System.IO.Ports.Parity
        Get
            Return SerialPort.Parity
        End Get
        Set(ByVal value As System.IO.Ports.Parity)
            SerialPort.Parity = value
        End Set
    End Property

    ''' <summary>
    ''' Number of Stop Bits
    ''' </summary>
    ''' <value>Stop Bits</value>
    ''' <returns>Stop bits</returns>
    Public Property StopBits() As System.IO.Ports.StopBits
        Get
            Return SerialPort.StopBits
        End Get
        Set(ByVal value As System.IO.Ports.StopBits)
            SerialPort.StopBits = value
        End Set
    End Property

    ''' <summary>
    '''  PortName is value of COM Port
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property PortName() As String
        Get
            Return SerialPort.PortName
        End Get
        Set(ByVal value As String)
            ' SerialPort refuses a new name while the port is open, so set it before Open.
            SerialPort.PortName = value
        End Set
    End Property
End Class
