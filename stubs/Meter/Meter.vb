''' <summary>
''' Stand-in for the milliohm meter. It holds the meter's end of the pseudo-terminal pair, prints
''' each 8-byte frame the panel sends, and sends each reading typed on its input once, one line
''' "STATUS COUNT UNIT DECIMALS" (status and unit in hex). It does not act on the panel's
''' commands. End of input ends it.
''' </summary>
Module Meter
    Private ReadOnly Port As New IO.Ports.SerialPort
    Private ReadOnly Received(7) As Byte
    Private ReceivedCount As Integer = 0

    Sub Main(ByVal Args As String())
        Port.PortName = Args(0)
        Port.Open()
        Dim Printer As New Threading.Timer(AddressOf PrintReceived, Nothing, 0, 100)
        Dim Line As String = Console.ReadLine()
        Do Until Line Is Nothing
            Dim Frame As Byte() = ReadingFrame(Line)
            If Frame Is Nothing Then
                Console.WriteLine("Not a reading: type STATUS COUNT UNIT DECIMALS, e.g. F3 12345 3 2")
            Else
                Port.Write(Frame, 0, Frame.Length)
            End If
            Line = Console.ReadLine()
        Loop
        Printer.Dispose()
    End Sub

    ''' <summary>Byte 7 of every frame: 255 - (sum of bytes 1..6 mod 256).</summary>
    Function Checksum(ByVal Frame As Byte()) As Byte
        Dim Sum As Integer = 0
        For Count As Integer = 1 To 6
            Sum += Frame(Count)
        Next
        Return CByte(255 - Sum Mod 256)
    End Function

    ''' <summary>The frame 88 STATUS count-low count-mid count-high UNIT DECIMALS checksum, or
    ''' Nothing for a line that is not a reading.</summary>
    Function ReadingFrame(ByVal Line As String) As Byte()
        Dim Parts As String() = Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim Status, Unit, Decimals As Byte
        Dim Count As Integer
        Dim Hex As Globalization.NumberStyles = Globalization.NumberStyles.HexNumber
        If Parts.Length <> 4 OrElse Not Byte.TryParse(Parts(0), Hex, Nothing, Status) OrElse
            Not Integer.TryParse(Parts(1), Count) OrElse Count < 0 OrElse Count > &HFFFFFF OrElse
            Not Byte.TryParse(Parts(2), Hex, Nothing, Unit) OrElse Not Byte.TryParse(Parts(3), Decimals) Then
            Return Nothing
        End If
        Dim Frame As Byte() = {&H88, Status, CByte(Count And &HFF), CByte((Count >> 8) And &HFF), CByte(Count >> 16), Unit, Decimals, 0}
        Frame(7) = Checksum(Frame)
        Return Frame
    End Function

    ''' <summary>Prints the frames that arrived.</summary>
    Sub PrintReceived(ByVal State As Object)
        Do While Port.BytesToRead > 0
            ReceivedCount += Port.Read(Received, ReceivedCount, 8 - ReceivedCount)
            If ReceivedCount = 8 Then
                Console.WriteLine(BitConverter.ToString(Received).Replace("-", " ") & If(Received(7) = Checksum(Received), " ok", " bad checksum"))
                ReceivedCount = 0
            End If
        Loop
    End Sub
End Module
