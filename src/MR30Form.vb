''' <summary>
''' Drives a resistance and temperature meter over a serial link. After a port is opened, a 250 ms
''' timer reads incoming bytes, checks each 8-byte frame that starts with &amp;H88 against its
''' checksum, and passes it to Decode, which updates the readout and, in relative mode, a percent
''' deviation. Buttons fill SendData(1..6) with a command, and Execute adds the checksum and writes
''' the frame. The SortMode, RelMode, TempMode and DelayMode flags are set both by buttons and by
''' decoded frames, and they decide what the keypad edits and what EnterB sends.
''' </summary>
Public Class MR30Form
    ''' <summary>
    ''' Range selector sent in channel frames: &amp;H11 is auto range and &amp;H1 to &amp;H9 are the
    ''' fixed ranges that ChannelB cycles through.
    ''' </summary>
    Dim Channel As Byte
    ''' <summary>
    ''' Temperature scale code: &amp;H1 shows ℃ and &amp;H2 shows ℉. It is sent as data byte 3 of
    ''' temperature frames.
    ''' </summary>
    Dim TempUnit As Byte
    ''' <summary>
    ''' True after TemperatureB switched the meter to temperature; Execute then does not re-enable
    ''' the keypad.
    ''' </summary>
    Dim TempMode As Boolean
    Dim SortMode As Boolean
    Dim RelMode As Boolean
    ''' <summary>
    ''' While True, incoming frames are neither decoded nor shown, and the keypad edits DelayValue
    ''' instead of a standard or reference value.
    ''' </summary>
    Dim DelayMode As Boolean
    Dim RangeChangeFlag As Boolean
    ''' <summary>
    ''' Set by keypad digits, FloatB and RelB. When True, EnterB sends the standard or reference
    ''' value rather than the sort limits.
    ''' </summary>
    Dim RelSortChangeFlag As Boolean
    ''' <summary>
    ''' True selects a single ± tolerance that uses only NegValue, instead of separate positive and
    ''' negative limits.
    ''' </summary>
    Dim PNRangeFlag As Boolean
    ''' <summary>
    ''' &amp;H20 means sound on and &amp;H10 means muted. The value goes out as data byte 3 of the
    ''' mute frame.
    ''' </summary>
    Dim MuteFlag As Byte
    Dim ScanFlag As Boolean
    Dim PosV As Double
    Dim NegV As Double
    ''' <summary>
    ''' Standard value held as the plain number formed by the typed digits. UserSFPos tells how many
    ''' of those digits follow the decimal point.
    ''' </summary>
    Dim StandV As Double
    ''' <summary>
    ''' Reference for relative mode, stored the same way as StandV, with UserRFPos giving the
    ''' decimal count.
    ''' </summary>
    Dim RelV As Double
    ''' <summary>
    ''' Limits scaled to whole numbers by the PosValue and NegValue handlers. EnterB sends each as
    ''' two little-endian bytes.
    ''' </summary>
    Dim PosD As UInt32
    Dim NegD As UInt32
    Dim StandD As UInt32
    Dim RelD As UInt32
    ''' <summary>
    ''' Unit codes are 9, 6, 3 and 1 for MΩ, kΩ, Ω and mΩ, the same codes that arrive in byte 5 of
    ''' resistance frames.
    ''' </summary>
    Dim Unit As Byte
    Dim StandUnit As Byte
    Dim RelUnit As Byte
    ''' <summary>
    ''' High nibble holds the positive limit's decimal count and low nibble the negative limit's. In
    ''' ± form the high part is &amp;H40. EnterB sends it as data byte 6.
    ''' </summary>
    Dim SortFPos As UInt32
    ''' <summary>
    ''' 0 means no decimal point has been typed and 1 means the point was just typed. Each later
    ''' digit adds 1, so the entry has UserSFPos - 1 decimals.
    ''' </summary>
    Dim UserSFPos As UInt32
    Dim UserRFPos As UInt32
    Dim TransFlag As Boolean
    ''' <summary>
    ''' Outgoing frame: byte 0 is the header, byte 1 the command, bytes 2 to 6 the data, and byte 7
    ''' the checksum that Execute writes.
    ''' </summary>
    Dim SendData(0 To 7) As Byte
    ''' <summary>
    ''' Incoming frame buffer. Bytes 0 to 7 are checked and decoded; the remaining slots only take
    ''' extra bytes from the same read.
    ''' </summary>
    Dim ReadData(0 To 15) As Byte
    ''' <summary>
    ''' Number of bytes captured into ReadData during the current timer tick.
    ''' </summary>
    Dim ReadIndex As Byte
    Dim ReceieveDone As Boolean
    ''' <summary>
    ''' Delay typed on the keypad, up to six digits. EnterB sends it as three little-endian bytes.
    ''' </summary>
    Dim DelayValue As UInt32
    Dim PreStandV As Double
    Private Sub MR30Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '--------------------------------------------------------------
        ' Load Procedure
        '--------------------------------------------------------------

        Dim Port As String
        SortRelValue.Text = "0"
        PosValue.Text = "0"
        NegValue.Text = "0"
        ' The readout shows "Wait..." until the first valid frame is decoded.
        ResistorValue.Text = "Wait..."
        ChannelLabel.Text = "  AUTO "
        MuteLabel.Visible = False
        ScanLabel.Visible = False
        ScanFlag = False
        TempMode = False
        SortMode = True
        RelMode = False
        DelayMode = False
        ' Start-up state: sound on, auto range, sort mode, and kΩ for the reading, the standard
        ' and the reference.
        MuteFlag = &H20
        RangeChangeFlag = False
        RelSortChangeFlag = False
        PNRangeFlag = False
        UserSFPos = 0
        UserRFPos = 0
        Channel = &H11
        SortFPos = 0
        PosV = 0
        NegV = 0
        StandV = 0
        PosD = 0
        NegD = 0
        StandD = 0
        ' RelV starts above 999, so the first digit typed in relative mode restarts the reference
        ' instead of appending to 1000.
        RelV = 1000
        DelayValue = 0
        StandUnit = &H6
        RelUnit = &H6
        Unit = &H6

        TempUnit = &H1
        ' Meter controls stay disabled until ComPortMenuItem_Click opens a port.
        MR30Panel.Enabled = False
        PosValue.Enabled = False
        NegValue.Enabled = False
        RelVLabel.Visible = False

        ' Header bytes: every outgoing frame starts with &H86, and ReadData(0) is preset to the
        ' &H88 that incoming frames must start with.
        SendData(0) = &H86
        ReadData(0) = &H88

        ' Fills the selector with every serial port name the system reports.
        For Each Port In IO.Ports.SerialPort.GetPortNames
            ComPortComboBox.Items.Add(Port)
        Next

        If ComPortComboBox.Items.Count = 0 Then
            MsgBox("No Serial Communication Port can use!", MsgBoxStyle.Critical, "Milliohm Meter")
        Else
            ' Sorting is switched on after the items are added, which re-sorts the list once.
            ComPortComboBox.Sorted = True             '指令清單排序

        End If

    End Sub
    Private Sub ComPortSelectToolStripMenuItem_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComPortSelectToolStripMenuItem.DropDownClosed
        Try
            ' SelectedItem is Nothing when no port was picked, so ToString raises the
            ' NullReferenceException handled below.
            ComPortSelectToolStripMenuItem.Text = "Select " + ComPortComboBox.SelectedItem.ToString
        Catch ex As System.NullReferenceException
            MsgBox("Must Select A COM Port!", MsgBoxStyle.Critical, "Milliohm Meter")
        End Try
    End Sub

    Private Sub ComPortMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComPortMenuItem.Click

        If ComPortComboBox.Text = "None" Then
            MsgBox("No Serial Communication Port be Selected!", MsgBoxStyle.Critical, "Function Generator")
            Exit Sub
        End If
        ' The menu item toggles: it opens the port when it is closed and closes it when it is
        ' open.
        If Not RS232.IsOpen Then
            RS232.PortName = ComPortComboBox.SelectedItem.ToString
            ' Link settings are 115200 baud, odd parity, 8 data bits and 1 stop bit.
            RS232.BaudRate = 115200                           '設定傳輸速率(Bit/Sec)=115200   
            RS232.Parity = IO.Ports.Parity.Odd
            RS232.DataBits = 8
            RS232.StopBits = IO.Ports.StopBits.One

            Try
                RS232.Open()                                     '開啟通訊埠 
            Catch ex As Exception
                MsgBox("Can not Open Serial Communication Port " + ComPortComboBox.SelectedItem.ToString + "!", MsgBoxStyle.Critical, "Milliohm Meter")
                Exit Sub
            End Try
            MsgBox("Open Serial Communication Port " + ComPortComboBox.SelectedItem.ToString + "!", MsgBoxStyle.Information, "Milliohm Meter")
            ' Polling starts only once the port is open. Each 250 ms tick reads whatever has
            ' arrived since the last tick.
            GetTimer.Interval = 250
            GetTimer.Enabled = True
            ComPortMenuItem.Text = "Com Port Close"
            MR30Panel.Enabled = True
            NumberGroup.Enabled = True
            FunctionGroup.Enabled = True

        Else
            RS232.Close()
            ' Closing stops the timer so no tick touches the closed port.
            GetTimer.Enabled = False
            ComPortMenuItem.Text = "Com Port Open"
            MsgBox("Close Serial Communication Port " + ComPortComboBox.SelectedItem.ToString + "!", MsgBoxStyle.Information, "Milliohm Meter")
            MR30Panel.Enabled = False

        End If
    End Sub

    Private Sub GetTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetTimer.Tick
        Dim Count As Integer
        Dim Response As Byte
        Dim Sum As Integer

        ' Nothing has arrived, so there is nothing to parse this tick.
        If RS232.BytesToRead <= 0 Then Exit Sub  '接收緩衝處大小 < 0, 離開副程式

        ' The array is sized to the byte count at this moment. Bytes that arrive later are dropped
        ' by the discard below.
        Dim DataBlock(RS232.BytesToRead - 1) As Byte     '設定緩衝區Array的大小
        Dim ReadByteRet As Integer
        ReadByteRet = RS232.Read(DataBlock, 0, DataBlock.Length)    '讀取接收緩衝區資料
        If ReadByteRet = 0 Then
            Exit Sub
        End If
        ' Each tick starts a fresh frame. No partial frame is carried over between ticks.
        ReadIndex = 0
        For Each Response In DataBlock
            ' Bytes beyond the 16-slot buffer are ignored.
            If ReadIndex > ReadData.GetUpperBound(0) Then Exit For
            ' Capture starts only if the first byte of this read is &H88. Otherwise the read is
            ' dropped through Skip_One, which leaves the port buffer undiscarded.
            If ReadIndex = 0 Then
                If Response = &H88 Then
                    ReadData(ReadIndex) = Response
                    ReadIndex = ReadIndex + 1
                Else
                    GoTo Skip_One
                End If
            Else
                ReadData(ReadIndex) = Response
                ReadIndex = ReadIndex + 1
            End If
        Next
        ' Lets the form process pending UI messages before the frame is checked.
        Application.DoEvents()

        ' Bytes 1 to 6 are summed with wrap at 256, then inverted. For F3 39 30 00 06 02 the sum
        ' is 243, then 300 wraps to 44, then 92, 92, 98, 100, so byte 7 must be 255 - 100 = 155.
        If ReadIndex > 7 Then
            Sum = 0
            For Count = 1 To 6
                Sum = Sum + ReadData(Count)
                If Sum > 255 Then Sum = Sum - 256
            Next
            Sum = 255 - Sum
        End If
        ' A frame is used only with at least 8 captured bytes and a matching checksum. During
        ' delay entry, valid frames are still dropped.
        If ReadIndex > 7 And Sum = ReadData(7) Then
            If DelayMode Then GoTo Skip_It
            Decode()
        End If
Skip_It:
        ' Discarding clears anything queued after the read, so each tick handles at most one
        ' frame.
        RS232.DiscardInBuffer()
Skip_One:
        Exit Sub

    End Sub
    ''' <summary>
    ''' Called on every resistance frame, so SortMode (unless RelMode) and the limit controls are set
    ''' again on each reading. Which limit labels appear depends on PNRangeFlag.
    ''' </summary>
    Sub ResistanceDisplay()
        ' Any resistance layout ends delay entry. RelMode wins over SortMode, so at most one of
        ' the two stays set.
        DelayMode = False
        SortMode = Not RelMode
        ' The label uses the unit code stored from the frame's byte 5. Any code other than 9, 6 or
        ' 3 shows mΩ.
        If Unit = &H9 Then
            UnitLabel.Text = "MΩ"
        ElseIf Unit = &H6 Then
            UnitLabel.Text = "KΩ"
        ElseIf Unit = &H3 Then
            UnitLabel.Text = " Ω"

        Else
            UnitLabel.Text = "mΩ"
        End If
        SortRelValue.Visible = True
        SUnitLabel.Visible = True
        NegLabel.Visible = True
        ' In ± form the positive box and the "to" label are hidden, and the negative sign becomes
        ' ±.
        If PNRangeFlag Then
            PosLabel.Visible = False
            PosValue.Visible = False
            ToLabel.Visible = False
            NegLabel.Text = "±"
        Else

            PosLabel.Visible = True
            PosValue.Visible = True
            ToLabel.Visible = True
            NegLabel.Text = "-"

        End If
        NegValue.Visible = True

        NPercentLabel.Visible = True
        NumberGroup.Enabled = True
        EnterB.Enabled = True
        ' With a fixed range, Unit is overwritten with that range's unit after the label above has
        ' already used the frame's code. AUTO keeps the code.
        Select Case Channel
            Case &H11
                ChannelLabel.Text = "  AUTO "
            Case &H1
                ChannelLabel.Text = "~3  MΩ"
                Unit = &H6
            Case &H2
                ChannelLabel.Text = "~300KΩ"
                Unit = &H6
            Case &H3
                ChannelLabel.Text = "~30 KΩ"
                Unit = &H6
            Case &H4
                ChannelLabel.Text = "~3  KΩ"
                Unit = &H6
            Case &H5
                ChannelLabel.Text = "~300 Ω"
                Unit = &H3
            Case &H6
                ChannelLabel.Text = "~30  Ω"
                Unit = &H3
            Case &H7
                ChannelLabel.Text = "~3   Ω"
                Unit = &H3
            Case &H8
                ChannelLabel.Text = "~300mΩ"
                Unit = &H1
            Case &H9
                ChannelLabel.Text = "~30 mΩ"
                Unit = &H1
        End Select
    End Sub


    ''' <summary>
    ''' Switches the layout to a temperature readout. It clears relative, sort and delay modes,
    ''' hides every limit and reference control, and disables the keypad and Enter.
    ''' </summary>
    Sub TemperatureDisplay()
        RelMode = False
        SortMode = False
        DelayMode = False
        If TempUnit = &H1 Then
            UnitLabel.Text = "℃"
        Else
            UnitLabel.Text = "℉"
        End If
        SortRelValue.Visible = False
        SUnitLabel.Visible = False
        PosLabel.Visible = False
        PosValue.Visible = False
        ToLabel.Visible = False
        NegValue.Visible = False
        NegLabel.Visible = False
        NPercentLabel.Visible = False
        NumberGroup.Enabled = False
        EnterB.Enabled = False
        ChannelLabel.Text = "Temperature"
    End Sub


    ''' <summary>
    ''' Turns the checked frame in ReadData into display text. Byte 1 is a status code, bytes 2 to 4
    ''' a little-endian magnitude, byte 5 a unit or sign code, and byte 6 the number of decimals.
    ''' </summary>
    Sub Decode()
        Dim Data As Double
        ' Magnitude is b2 + b3*256 + b4*65536. For example, 39 30 00 gives 57 + 48*256 = 12345.
        Dim SumData As Double = ReadData(2)
        SumData = SumData + (ReadData(3) * 256)
        SumData = SumData + (ReadData(4) * 65536)
        Dim Dig As Integer = ReadData(6)
        Dim nDP As Integer
        ' Dividing by ten Dig times places the decimal point, so 12345 with Dig = 2 becomes
        ' 123.45. Dig = 0 keeps the whole number.
        If Dig > 0 Then
            For i As Integer = 0 To Dig - 1
                SumData = SumData / 10
            Next
        End If
        If Not DelayMode Then

            ' Status codes: F1 over-range, F2 busy, F3 a plain reading, F4 pass, F5 fail, F6
            ' temperature. Any other code leaves the display unchanged.
            Select Case ReadData(1)
                Case &HF1
                    ' Over-range shows no number but still refreshes the resistance layout.
                    ResistorValue.Text = " O.L. "
                    SortLabel.Text = ""

                    ResistanceDisplay()

                Case &HF2
                    ' The busy status changes only the readout and sort text, not the layout.
                    ResistorValue.Text = "Wait..."
                    SortLabel.Text = ""

                Case &HF3
                    ' The display keeps the Dig decimals the meter sent, so the example shows as 123.45.
                    Data = Math.Round(SumData, Dig)
                    ' Str puts a leading blank before non-negative numbers, so the readout text
                    ' starts with a space.
                    ResistorValue.Text = Str(Data)
                    Unit = ReadData(5)
                    SortLabel.Text = ""

                    ResistanceDisplay()

                Case &HF4
                    Data = Math.Round(SumData, Dig)
                    ResistorValue.Text = Str(Data)
                    Unit = ReadData(5)
                    SortLabel.Text = "PASS"
                    SortLabel.ForeColor = Color.Blue

                    ResistanceDisplay()

                Case &HF5
                    Data = Math.Round(SumData, Dig)
                    ResistorValue.Text = Str(Data)
                    Unit = ReadData(5)
                    SortLabel.Text = "FAIL"
                    SortLabel.ForeColor = Color.Red

                    ResistanceDisplay()

                Case &HF6
                    Data = Math.Round(SumData, Dig)
                    ' Byte 5 above 31 marks a negative temperature, and &H21 then means ℃. For
                    ' positive values &H11 means ℃. Every other code shows ℉.
                    If ReadData(5) > 31 Then
                        ResistorValue.Text = "-" & Str(Data)
                        If ReadData(5) = &H21 Then
                            TempUnit = &H1
                        Else
                            TempUnit = &H2
                        End If
                    Else
                        ResistorValue.Text = Str(Data)
                        If ReadData(5) = &H11 Then
                            TempUnit = &H1
                        Else
                            TempUnit = &H2
                        End If
                    End If
                    SortLabel.Text = ""

                    TemperatureDisplay()

            End Select

            ' Relative readout: the percent deviation of this reading from the reference, computed
            ' after both are brought to the same unit.
            If RelMode Then
                Dim TempData As Double
                TempData = RelV
                ' RelV holds the typed digits, and UserRFPos - 1 of them follow the point.
                If UserRFPos > 0 Then TempData = TempData / 10 ^ (UserRFPos - 1)
                ' The side whose unit code is larger is multiplied by ten nDP times before the two
                ' values are compared. Codes 9, 6 and 3 (MΩ, kΩ, Ω) count powers of ten, and mΩ (1)
                ' is three below Ω.
                If ReadData(5) > RelUnit Then

                    ' Example: a reading in kΩ (6) against a reference in Ω (3) gives nDP = 3, so
                    ' a 1.2 kΩ reading becomes 1200 before the comparison.
                    nDP = ReadData(5) - RelUnit
                    ' Codes 1 and 3 are only two apart, but mΩ to Ω is three decades, hence the
                    ' extra step. Reading Ω against a mΩ reference gives 2 + 1 = 3.
                    If RelUnit = &H1 Then nDP = nDP + 1
                    For i As Integer = 1 To nDP
                        Data = Data * 10
                    Next
                ElseIf ReadData(5) < RelUnit Then
                    nDP = (RelUnit - ReadData(5))
                    If ReadData(5) = &H1 Then nDP = nDP + 1
                    For i As Integer = 1 To nDP
                        TempData = TempData * 10
                    Next
                End If
                ' The percentage is |reading - reference| * 100 / reference, with the sign added
                ' by hand. Reference 100 and reading 98 give 2, shown as "△ - 2". A reading of 103
                ' gives "△  3".
                If Data < TempData Then
                    Data = TempData - Data
                    Data = Data * 100
                    TempData = Data / TempData
                    RelVLabel.Text = "△ -" & Str(Math.Round(TempData, 3))
                Else
                    Data = Data - TempData
                    Data = Data * 100
                    TempData = Data / TempData
                    RelVLabel.Text = "△ " & Str(Math.Round(TempData, 3))
                End If
            End If

        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Completes and sends whatever the caller placed in SendData(1..6). It computes byte 7 and
    ''' writes all eight bytes, with the panel disabled during the write.
    ''' </summary>
    Sub Execute()
        Dim Count As Integer
        Dim Sum As Integer
        Dim Check As Byte

        MR30Panel.Enabled = False
        Sum = 0
        ' Example: 41 10 11 00 00 00 sums to 98, so byte 7 is 255 - 98 = 157 (&H9D). This is the
        ' same rule GetTimer_Tick checks on incoming frames.
        For Count = 1 To 6
            Sum = Sum + SendData(Count)
        Next
        Check = Sum Mod 256
        SendData(7) = 255 - Check

        ' Resets capture so the reply is parsed from slot 0.
        ReadIndex = 0
        RS232.Write(SendData, 0, 8)
        MR30Panel.Enabled = True
        ' The keypad comes back only outside temperature mode.
        If Not TempMode Then
            NumberGroup.Enabled = True

        End If
        TemperatureB.Enabled = True
        TUnitB.Enabled = True

    End Sub

    ''' <summary>
    ''' Toggles the meter between temperature and resistance. Entering sends 41 60 with the current
    ''' scale. Leaving sends 41 10 with the stored Channel, so the range chosen before returns. The
    ''' display is switched locally before the frame goes out.
    ''' </summary>
    Private Sub TemperatureB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemperatureB.Click
        If TempMode Then
            TempMode = False
            ResistanceDisplay()
            SendData(1) = &H41
            SendData(2) = &H10
            SendData(3) = Channel
            SendData(4) = &H0
            SendData(5) = &H0
            SendData(6) = &H0
        Else
            TempMode = True
            TemperatureDisplay()
            SendData(1) = &H41
            SendData(2) = &H60
            SendData(3) = TempUnit
            SendData(4) = &H0
            SendData(5) = &H0
            SendData(6) = &H0
        End If

        Execute()
    End Sub


    ''' <summary>
    ''' Converts the typed positive limit into a whole number and a decimal count, stored for
    ''' EnterB. The keypad is disabled until Enter, and RangeChangeFlag marks the edit.
    ''' </summary>
    Private Sub PosValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PosValue.TextChanged
        Dim Result As UInt32
        Dim Digit As Byte
        Dim Data As Double
        Dim WholeFlag As Boolean
        RangeChangeFlag = True
        NumberGroup.Enabled = False
        ' Val reads the leading number in the text and gives 0 for text that does not start with
        ' one.
        PosV = Val(PosValue.Text)
        Data = PosV
        ' Multiplies by ten until the value is whole, counting the steps. For 1.25: 12.5 after one
        ' step, 125 after two, whole on the third check, so Digit = 2 and PosD = 125.
        For i As Integer = 0 To 4
            Result = Math.Truncate(Data)
            WholeFlag = (Data = Result)
            If WholeFlag = True Then
                Digit = i
                ' Setting i to 4 makes this the last pass of the loop.
                i = 4
            Else
                Data = Data * 10
            End If
        Next
        PosD = Data
        ' Keeps the low nibble, which holds the negative limit's decimals, and puts Digit in the
        ' high nibble. 1.25 gives &H20 plus the old low nibble.
        Result = SortFPos Mod 16
        SortFPos = Digit * 16
        SortFPos = SortFPos + Result

    End Sub

    ''' <summary>
    ''' Same scaling as PosValue_TextChanged, for the negative or ± limit. Here the decimal count
    ''' goes into the low nibble of SortFPos.
    ''' </summary>
    Private Sub NegValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NegValue.TextChanged
        Dim Result As UInt32
        Dim Digit As Byte
        Dim Data As Double
        Dim WholeFlag As Boolean
        RangeChangeFlag = True
        NumberGroup.Enabled = False
        NegV = Val(NegValue.Text)
        Data = NegV
        For i As Integer = 0 To 4
            Result = Math.Truncate(Data)
            WholeFlag = (Data = Result)
            If WholeFlag = True Then
                Digit = i
                i = 4
            Else
                Data = Data * 10
            End If
        Next
        NegD = Data
        ' Only the low nibble is replaced, so the high part is kept, including the &H40 that
        ' RangeB sets for the ± form.
        Result = SortFPos Mod 16
        SortFPos = SortFPos - Result
        SortFPos = SortFPos + Digit

    End Sub

    ''' <summary>
    ''' Flips the scale, updates the label at once, and sends 41 60 with the new scale code.
    ''' </summary>
    Private Sub TUnitB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TUnitB.Click
        If TempUnit = &H2 Then
            TempUnit = &H1
            UnitLabel.Text = "℃"
        Else
            TempUnit = &H2
            UnitLabel.Text = "℉"
        End If
        SendData(1) = &H41
        SendData(2) = &H60
        SendData(3) = TempUnit
        SendData(4) = &H0
        SendData(5) = &H0
        SendData(6) = &H0

        Execute()
    End Sub
    ''' <summary>
    ''' Steps the range AUTO → 1 → … → 9 → AUTO and sends 41 10 with the new channel.
    ''' </summary>
    Private Sub ChannelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChannelB.Click
        If Channel = &H11 Then
            Channel = &H1
        ElseIf Channel = &H9 Then
            Channel = &H11
        Else
            Channel = Channel + &H1
        End If
        ' The new range and its unit are shown before the meter answers, using the same table as
        ' ResistanceDisplay.
        Select Case Channel
            Case &H11
                ChannelLabel.Text = "  AUTO "

            Case &H1
                ChannelLabel.Text = "~3  MΩ"
                Unit = &H6
            Case &H2
                ChannelLabel.Text = "~300KΩ"
                Unit = &H6
            Case &H3
                ChannelLabel.Text = "~30 KΩ"
                Unit = &H6
            Case &H4
                ChannelLabel.Text = "~3  KΩ"
                Unit = &H6
            Case &H5
                ChannelLabel.Text = "~300 Ω"
                Unit = &H3
            Case &H6
                ChannelLabel.Text = "~30  Ω"
                Unit = &H3
            Case &H7
                ChannelLabel.Text = "~3   Ω"
                Unit = &H3
            Case &H8
                ChannelLabel.Text = "~300mΩ"
                Unit = &H1
            Case &H9
                ChannelLabel.Text = "~30 mΩ"
                Unit = &H1
        End Select
        SendData(1) = &H41
        SendData(2) = &H10
        SendData(3) = Channel
        SendData(4) = &H0
        SendData(5) = &H0
        SendData(6) = &H0

        Execute()
        ' Any command sent from here ends editing of the limit boxes.
        PosValue.Enabled = False
        NegValue.Enabled = False

    End Sub

    ''' <summary>
    ''' Toggles mute and sends 41 20 with the new flag. The label is visible only while muted.
    ''' </summary>
    Private Sub MuteB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MuteB.Click
        If MuteFlag = &H20 Then
            MuteFlag = &H10
            MuteLabel.Visible = True
        Else
            MuteFlag = &H20
            MuteLabel.Visible = False
        End If
        SendData(1) = &H41
        SendData(2) = &H20
        SendData(3) = MuteFlag
        SendData(4) = &H0
        SendData(5) = &H0
        SendData(6) = &H0

        Execute()
        PosValue.Enabled = False
        NegValue.Enabled = False

    End Sub
    ''' <summary>
    ''' Starts delay entry. The readout becomes the keypad display with a red background, functions
    ''' and range are locked, and DelayMode makes the timer and Decode ignore readings until EnterB
    ''' sends the delay.
    ''' </summary>
    Private Sub DelayB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayB.Click

        UnitLabel.Text = " S"
        ResistorValue.Text = "0"
        ResistorValue.BackColor = Color.Red
        DelayValue = 0
        ChannelLabel.Text = "DELAY"
        NumberGroup.Enabled = True
        FunctionGroup.Enabled = False
        RangeB.Enabled = False
        RangeChangeFlag = False
        EnterB.Enabled = True
        DelayMode = True
    End Sub

    ''' <summary>
    ''' Sends command 41 50 with all data bytes zero.
    ''' </summary>
    Private Sub TestB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestB.Click
        SendData(1) = &H41
        SendData(2) = &H50
        SendData(3) = &H0
        SendData(4) = &H0
        SendData(5) = &H0
        SendData(6) = &H0

        Execute()
        PosValue.Enabled = False
        NegValue.Enabled = False
    End Sub

    ''' <summary>
    ''' Toggles scan and sends 41 40 with &amp;H10 to start or &amp;H20 to stop. The label follows
    ''' the flag.
    ''' </summary>
    Private Sub ScanB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanB.Click
        If ScanFlag = True Then
            ScanLabel.Visible = False
            ScanFlag = False
            SendData(1) = &H41
            SendData(2) = &H40
            SendData(3) = &H20
            SendData(4) = &H0
            SendData(5) = &H0
            SendData(6) = &H0
        Else
            ScanFlag = True
            ScanLabel.Visible = True
            SendData(1) = &H41
            SendData(2) = &H40
            SendData(3) = &H10
            SendData(4) = &H0
            SendData(5) = &H0
            SendData(6) = &H0
        End If
        Execute()
        PosValue.Enabled = False
        NegValue.Enabled = False
    End Sub

    ''' <summary>
    ''' In sort mode, a press unlocks the two limit boxes for typing. From another mode it switches
    ''' to sort mode, restores the limit controls and shows the stored standard.
    ''' </summary>
    Private Sub SortB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortB.Click

        If SortMode Then
            NegValue.Enabled = True
            PosValue.Enabled = True

        Else


            PosLabel.Visible = True
            PosValue.Visible = True
            ToLabel.Visible = True
            NegLabel.Text = "-"
            NegLabel.Visible = True
            NegValue.Visible = True


            RelVLabel.Visible = False

            ' The standard is shown with its typed decimals. StandV = 125 with UserSFPos = 3 shows
            ' 1.25.
            SortRelValue.Text = Str(If(UserSFPos > 0, StandV / 10 ^ (UserSFPos - 1), StandV))
            SortMode = True
            TempMode = False
            RelMode = False
            DelayMode = False
            RelSortChangeFlag = False
            SortLabel.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Switches to relative mode, hides the limit controls, shows the deviation label, and displays
    ''' the stored reference scaled by its decimals.
    ''' </summary>
    Private Sub RelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelB.Click

        PosLabel.Visible = False
        PosValue.Visible = False
        ToLabel.Visible = False
        NegLabel.Visible = False
        NegValue.Visible = False
        RelVLabel.Visible = True
        SortRelValue.Text = Str(If(UserRFPos > 0, RelV / 10 ^ (UserRFPos - 1), RelV))

        SortMode = False
        TempMode = False
        RelMode = True
        DelayMode = False
        ' Set so the next Enter sends the reference frame even if no digit was typed.
        RelSortChangeFlag = True
        SortLabel.Visible = False
    End Sub

    ''' <summary>
    ''' Builds one frame from the mode flags and sends it. Depending on the flags it is a standard
    ''' or reference value, the sort limits, or the delay. Afterwards it re-enables the controls
    ''' that editing had locked.
    ''' </summary>
    Private Sub EnterB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnterB.Click
        Dim Result As UInt32
        Dim Data As Integer
        ResistorValue.BackColor = Color.Transparent

        If RelSortChangeFlag Then
            RelSortChangeFlag = False
            If SortMode Then
                ' The rounded value goes out little-endian in bytes 2 and 3. 1234 gives byte 2 =
                ' 210 and byte 3 = (1234 - 210) / 256 = 4. Byte 4 is set to 0.
                Data = Math.Round(StandV)
                Result = Data Mod 256
                SendData(1) = &H42
                SendData(5) = StandUnit
                If UserSFPos > 0 Then
                    ' Byte 6 carries the typed decimal count, so UserSFPos = 3 sends 2.
                    SendData(6) = UserSFPos - 1
                Else
                    SendData(6) = 0
                End If
            ElseIf RelMode Then
                Data = Math.Round(RelV)
                Result = Data Mod 256
                ' The reference frame uses command &H44 with the same byte layout as the
                ' standard's &H42.
                SendData(1) = &H44
                SendData(5) = RelUnit

                If UserRFPos > 0 Then
                    SendData(6) = UserRFPos - 1
                Else
                    SendData(6) = 0
                End If
            End If
            SendData(2) = Result
            Data = Data - Result
            Result = Math.Round(Data / 256)
            SendData(3) = Result
            SendData(4) = 0

        Else
            If SortMode Then
                ' Limits frame, command &H43.
                SendData(1) = &H43
                ' ± form: bytes 2 and 3 are zero, and byte 6 is &H40 plus the negative limit's
                ' decimal count.
                If PNRangeFlag Then

                    SendData(2) = 0
                    SendData(3) = 0

                    SendData(4) = NegD Mod 256
                    Result = NegD - SendData(4)
                    SendData(5) = Result / 256

                    Result = SortFPos Mod 16

                    Result = Result + &H40
                    SendData(6) = Result Mod 256
                Else
                    ' The positive limit goes out little-endian in bytes 2..3.
                    SendData(2) = PosD Mod 256
                    Result = PosD - SendData(2)
                    SendData(3) = Result / 256

                    ' The negative limit goes in bytes 4 and 5 in the same two-byte layout.
                    SendData(4) = NegD Mod 256
                    Result = NegD - SendData(4)
                    SendData(5) = Result / 256

                    ' Byte 6 packs both decimal counts: positive in the high nibble, negative in
                    ' the low one.
                    SendData(6) = SortFPos
                End If


            End If

        End If
        ' The delay frame is built last, so it overwrites bytes 1 to 6 even when the block above
        ' also ran because typed digits set RelSortChangeFlag.
        If DelayMode Then
            SendData(1) = &H41
            SendData(2) = &H30
            ' Three little-endian bytes: a delay of 1000 gives 232, 3 and 0.
            SendData(3) = DelayValue Mod 256
            Result = DelayValue - SendData(3)
            Result = Result / 256
            SendData(4) = Result Mod 256
            Result = Result - SendData(4)
            SendData(5) = Result / 256
            SendData(6) = 0

            ' Restores the resistance readout and functions that DelayB had changed, and ends
            ' delay entry.
            UnitLabel.Text = " Ω"
            ScanLabel.Visible = False
            ScanLabel.Text = "Scan"
            ResistorValue.Text = "Wait..."
            ResistorValue.BackColor = Color.Transparent
            FunctionGroup.Enabled = True
            RangeB.Enabled = True
            DelayMode = False
        End If
        PosValue.Enabled = False
        NegValue.Enabled = False
        FunctionGroup.Enabled = True
        NumberGroup.Enabled = True
        RangeB.Enabled = True
        Execute()

    End Sub

    ''' <summary>
    ''' Keypad digit 1. Editing locks the range and function buttons and marks the value as changed
    ''' for EnterB. TwoB to NineB and ZeroB repeat these steps with their own digit.
    ''' </summary>
    Private Sub OneB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneB.Click

        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False

        RelSortChangeFlag = True

        If DelayMode Then
            ' The delay keeps at most six digits. Once it exceeds 99999, the next digit starts a
            ' new number.
            If DelayValue > 99999 Then
                DelayValue = 1
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 1
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If


        If SortMode Then
            ' The standard keeps at most four digits. A digit pressed after it exceeds 999
            ' restarts the entry with that digit and drops the decimal point.
            If StandV > 999 Then
                StandV = 1
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 1
                ' After the point has been typed, each digit adds one decimal.
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            ' Divides by ten UserSFPos - 1 times. Entering 1 . 2 5 leaves StandV = 125 and
            ' UserSFPos = 3, shown as 1.25.
            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            ' The reference follows the same four-digit rule. Because RelV starts at 1000, the
            ' first digit here restarts it.
            If RelV > 999 Then
                RelV = 1
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 1
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If

            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 2, following the same steps as OneB.
    ''' </summary>
    Private Sub TwoB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False
        RelSortChangeFlag = True

        ' Example: a delay of 12 becomes 122.
        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 2
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 2
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If

        ' Example: a standard of 1234 is above 999, so pressing 2 leaves StandV = 2 and clears the
        ' decimal point.
        If SortMode Then
            If StandV > 999 Then
                StandV = 2
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 2
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If

            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 2
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 2
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 3, following the same steps as OneB.
    ''' </summary>
    Private Sub ThreeB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThreeB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False
        RelSortChangeFlag = True
        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 3
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 3
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 3
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 3
                ' Example: after 4 . the standard is 4 with UserSFPos = 1. Pressing 3 gives 43
                ' with UserSFPos = 2, shown as 4.3.
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 3
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 3
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 4, following the same steps as OneB.
    ''' </summary>
    Private Sub FourB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False

        RelSortChangeFlag = True
        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 4
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 4
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 4
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 4
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 4
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 4
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 5, following the same steps as OneB.
    ''' </summary>
    Private Sub FiveB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiveB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False
        RelSortChangeFlag = True

        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 5
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 5
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 5
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 5
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 5
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 5
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 6, following the same steps as OneB.
    ''' </summary>
    Private Sub SixB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False
        RelSortChangeFlag = True

        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 6
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 6
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 6
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 6
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 6
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 6
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 7, following the same steps as OneB.
    ''' </summary>
    Private Sub SevenB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SevenB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        FunctionGroup.Enabled = False
        RangeB.Enabled = False
        RelSortChangeFlag = True

        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 7
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 7
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 7
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 7
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 7
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 7
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 8, following the same steps as OneB.
    ''' </summary>
    Private Sub EightB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EightB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        FunctionGroup.Enabled = False
        RangeB.Enabled = False
        RelSortChangeFlag = True

        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 8
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 8
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 8
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 8
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 8
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 8
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 9, following the same steps as OneB.
    ''' </summary>
    Private Sub NineB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NineB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False
        RelSortChangeFlag = True

        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 9
            Else
                DelayValue = DelayValue * 10
                DelayValue = DelayValue + 9
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 9
                UserSFPos = 0
            Else
                StandV = StandV * 10
                StandV = StandV + 9
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If

            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 9
                UserRFPos = 0
            Else
                RelV = RelV * 10
                RelV = RelV + 9
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If

            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Keypad digit 0. It only multiplies by ten, and the decimal count still grows: 1 . 0 leaves
    ''' StandV = 10 with UserSFPos = 2, shown as 1.
    ''' </summary>
    Private Sub ZeroB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeroB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False
        RelSortChangeFlag = True

        If DelayMode Then
            If DelayValue > 99999 Then
                DelayValue = 0
            Else
                DelayValue = DelayValue * 10
            End If
            ResistorValue.Text = Str(DelayValue)
            Exit Sub
        End If
        If SortMode Then
            If StandV > 999 Then
                StandV = 0
                UserSFPos = 0
            Else
                StandV = StandV * 10
                If UserSFPos > 0 Then
                    UserSFPos = UserSFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = StandV
            Pos3 = 1

            If UserSFPos > 0 Then

                Do Until UserSFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        ElseIf RelMode Then
            If RelV > 999 Then
                RelV = 0
                UserRFPos = 0
            Else
                RelV = RelV * 10
                If UserRFPos > 0 Then
                    UserRFPos = UserRFPos + 1
                End If
            End If
            Dim ShownValue As Double
            Dim Pos3 As UInt32
            ShownValue = RelV
            Pos3 = 1

            If UserRFPos > 0 Then

                Do Until UserRFPos = Pos3
                    ShownValue = ShownValue / 10
                    Pos3 = Pos3 + 1
                Loop
            End If
            SortRelValue.Text = Str(ShownValue)
        End If
    End Sub

    ''' <summary>
    ''' Marks the decimal point: UserSFPos or UserRFPos becomes 1, so later digits count as
    ''' decimals. Pressing it again resets the count to 1. In delay mode only the controls are
    ''' locked.
    ''' </summary>
    Private Sub FloatB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FloatB.Click
        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False
        RelSortChangeFlag = True
        If DelayMode Then

        ElseIf SortMode Then

            UserSFPos = 1

            ' The whole number is shown with a trailing point, so 12 appears as " 12.".
            SortRelValue.Text = Str(StandV) + "."
        ElseIf RelMode Then

            UserRFPos = 1
            SortRelValue.Text = Str(RelV) + "."
        End If
    End Sub

    ''' <summary>
    ''' Acts only in sort mode. It toggles between separate positive and negative limits and a
    ''' single ± limit, and unlocks the boxes that the chosen form uses.
    ''' </summary>
    Private Sub RangeB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangeB.Click
        If SortMode Then
            FunctionGroup.Enabled = False
            NumberGroup.Enabled = False
            If PNRangeFlag Then


                PosLabel.Visible = True
                PosValue.Visible = True
                ToLabel.Visible = True
                NegLabel.Text = "-"


                PNRangeFlag = False
                ' Running the handler again restores PosD and the positive decimal count in the
                ' high nibble of SortFPos, both of which the ± branch cleared.
                PosValue_TextChanged(PosValue, EventArgs.Empty)
                PosValue.Enabled = True
                NegValue.Enabled = True
            Else
                NegLabel.Text = "±"
                ' PosD is zeroed, and EnterB's ± branch sends zeros in bytes 2 and 3.
                PosD = 0
                ' &H40 marks the ± form of the limits. The low nibble keeps the negative limit's
                ' decimal count, which NegValue_TextChanged replaces.
                SortFPos = &H40 + SortFPos Mod 16
                PosLabel.Visible = False
                PosValue.Visible = False
                ToLabel.Visible = False
                NegValue.Enabled = True
                PNRangeFlag = True


            End If


        End If
    End Sub

    ''' <summary>
    ''' Cycles the unit of the value being entered MΩ → kΩ → Ω → mΩ → MΩ. It changes RelUnit in
    ''' relative mode and StandUnit in sort mode. EnterB sends that code as byte 5.
    ''' </summary>
    Private Sub UnitB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitB.Click

        PosValue.Enabled = False
        NegValue.Enabled = False
        RangeB.Enabled = False
        FunctionGroup.Enabled = False

        If RelMode Then
            If RelUnit = &H9 Then
                SUnitLabel.Text = "KΩ"
                RelUnit = &H6
            ElseIf RelUnit = 6 Then
                SUnitLabel.Text = "Ω"
                RelUnit = &H3
            ElseIf RelUnit = 3 Then
                SUnitLabel.Text = "mΩ"
                RelUnit = &H1
            ElseIf RelUnit = 1 Then
                SUnitLabel.Text = "MΩ"
                RelUnit = &H9
            End If
        End If
        If SortMode Then
            If StandUnit = &H9 Then
                SUnitLabel.Text = "KΩ"
                StandUnit = &H6
            ElseIf StandUnit = 6 Then
                SUnitLabel.Text = " Ω"
                StandUnit = &H3
            ElseIf StandUnit = 3 Then
                SUnitLabel.Text = "mΩ"
                StandUnit = &H1
            ElseIf StandUnit = 1 Then
                SUnitLabel.Text = "MΩ"
                StandUnit = &H9
            End If
        End If
    End Sub


    ''' <summary>
    ''' Shows a fixed information box about the program.
    ''' </summary>
    Private Sub About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About.Click

        MsgBox("Milli-Ohm Meter" + Chr(10) + Chr(10) + "Example Instruments Ltd." + Chr(10) + "Version: 1.2" + Chr(10) + "2015.01.26", MsgBoxStyle.Information, "Milliohm Meter")

    End Sub
End Class
