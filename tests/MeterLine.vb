''' <summary>
''' The serial line for the tests: a socat pseudo-terminal pair whose panel end is linked as
''' /dev/ttyUSB&lt;n&gt; (a name SerialPort.GetPortNames lists), with the meter's end held here.
''' Also the helpers that drive a shown MR30Form as a user does.
''' </summary>
Public Class MeterLine
    Implements IDisposable

    Public ReadOnly PanelPort As String
    Private ReadOnly MeterEnd As String
    Private ReadOnly Socat As Process
    Private ReadOnly Meter As New IO.Ports.SerialPort

    Public Sub New()
        Dim Number As Integer = 40
        Do While IO.File.Exists("/dev/ttyUSB" & Number)
            Number += 1
        Loop
        PanelPort = "/dev/ttyUSB" & Number
        MeterEnd = "/tmp/meter-ttyUSB" & Number
        Socat = Process.Start("socat", "pty,raw,echo=0,link=" & PanelPort & " pty,raw,echo=0,link=" & MeterEnd)
        Dim Started As Date = Now
        Do Until IO.File.Exists(PanelPort) AndAlso IO.File.Exists(MeterEnd)
            If Now - Started > TimeSpan.FromSeconds(10) Then Throw New TimeoutException("socat made no pty pair")
            Threading.Thread.Sleep(50)
        Loop
        Meter.PortName = MeterEnd
        Meter.ReadTimeout = 3000
        Meter.Open()
    End Sub

    ''' <summary>Shows a new panel, picks the pty port and opens it through the menu.</summary>
    Public Function OpenPanel() As MR30Form
        Dim Panel As New MR30Form
        Panel.Show()
        Panel.ComPortComboBox.SelectedItem = PanelPort
        Boxes(Sub() Panel.ComPortMenuItem.PerformClick())
        Meter.DiscardInBuffer()
        Return Panel
    End Function

    ''' <summary>Runs the action while a timer closes each message box it shows, and returns
    ''' them as "title|text".</summary>
    Public Shared Function Boxes(ByVal Action As Action) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If TypeOf Box Is MR30Form Then Continue For
                                        Dim Text As Reflection.FieldInfo = Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        Seen.Add(Box.Text & "|" & CStr(Text.GetValue(Box)))
                                        Box.Close()
                                    Next
                                End Sub
        Closer.Start()
        Action()
        Closer.Stop()
        Return Seen
    End Function

    ''' <summary>Pumps the panel's messages until the condition holds or the seconds pass.</summary>
    Public Shared Function Until(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 5) As Boolean
        Dim Started As Date = Now
        Do Until Condition()
            If Now - Started > TimeSpan.FromSeconds(Seconds) Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>Reads the next 8-byte frame that reached the meter's end, as hex.</summary>
    Public Function Received() As String
        Dim Frame(7) As Byte
        Dim Count As Integer = 0
        Do While Count < 8
            Count += Meter.Read(Frame, Count, 8 - Count)
        Loop
        Return BitConverter.ToString(Frame).Replace("-", " ")
    End Function

    ''' <summary>Writes a frame in hex to the panel, as the meter does.</summary>
    Public Sub Send(ByVal Hex As String)
        Dim Frame As Byte() = Hex.Split(" "c).Select(Function(Part) Convert.ToByte(Part, 16)).ToArray()
        Meter.Write(Frame, 0, Frame.Length)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Meter.Close()
        Socat.Kill()
        Socat.WaitForExit()
        IO.File.Delete(PanelPort)
        IO.File.Delete(MeterEnd)
    End Sub
End Class
