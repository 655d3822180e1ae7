<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' All tests share one MeterLine, so one socat pty pair, through the class fixture. The assembly
''' attribute turns off parallel runs, so two tests never drive that one line at once and each
''' Received call sees only its own test's frames.
''' </summary>
Public Class PanelTests
    Implements IClassFixture(Of MeterLine)

    Private ReadOnly Line As MeterLine

    Public Sub New(ByVal Line As MeterLine)
        Me.Line = Line
    End Sub

    <Fact>
    Public Sub LoadListsTheSerialPorts()
        Using Panel As New MR30Form
            Panel.Show()
            Assert.Contains(Line.PanelPort, Panel.ComPortComboBox.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingThePortListShowsThePickedPort()
        Using Panel As New MR30Form
            Panel.Show()
            Dim ShowAndCloseList = Sub()
                                       Panel.ComPortSelectToolStripMenuItem.ShowDropDown()
                                       Panel.ComPortSelectToolStripMenuItem.HideDropDown()
                                   End Sub
            ' Closing the port list with nothing picked shows one message box. Once a port is
            ' picked, closing the list shows no box and the menu text names the port.
            Assert.Equal({"Milliohm Meter|Must Select A COM Port!"}, MeterLine.Boxes(ShowAndCloseList))

            Panel.ComPortComboBox.SelectedItem = Line.PanelPort
            Assert.Empty(MeterLine.Boxes(ShowAndCloseList))
            Assert.Equal("Select " & Line.PanelPort, Panel.ComPortSelectToolStripMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ComPortMenuOpensAndClosesThePickedPort()
        Using Panel As New MR30Form
            Panel.Show()
            Dim Boxes = MeterLine.Boxes(Sub() Panel.ComPortMenuItem.PerformClick())
            Assert.Equal({"Function Generator|No Serial Communication Port be Selected!"}, Boxes)
            Assert.False(Panel.RS232.IsOpen)

            Panel.ComPortComboBox.SelectedItem = Line.PanelPort
            ' Moving the pty link away makes opening the picked port fail. Finally puts the link
            ' back, so the later steps and the other tests still find the panel's end.
            IO.File.Move(Line.PanelPort, Line.PanelPort & "-unplugged")
            Try
                Boxes = MeterLine.Boxes(Sub() Panel.ComPortMenuItem.PerformClick())
            Finally
                IO.File.Move(Line.PanelPort & "-unplugged", Line.PanelPort)
            End Try
            Assert.Equal({"Milliohm Meter|Can not Open Serial Communication Port " & Line.PanelPort & "!"}, Boxes)
            Assert.Equal("Com Port Open", Panel.ComPortMenuItem.Text)

            MeterLine.Boxes(Sub() Panel.ComPortMenuItem.PerformClick())
            Assert.True(Panel.RS232.IsOpen)
            ' These are the line settings the panel opens with: 115200 baud, odd parity, 8 data
            ' bits and one stop bit.
            Assert.Equal({115200, IO.Ports.Parity.Odd, 8, IO.Ports.StopBits.One}, {Panel.RS232.BaudRate, Panel.RS232.Parity, Panel.RS232.DataBits, Panel.RS232.StopBits})
            Assert.Equal("Com Port Close", Panel.ComPortMenuItem.Text)
            Assert.True(Panel.GetTimer.Enabled)
            Panel.TestB.PerformClick()
            ' Command frames start with 86 and use the same checksum as readings. Here
            ' 0x41+0x50=145, and 255-145=110=0x6E.
            Assert.Equal("86 41 50 00 00 00 00 6E", Line.Received())

            MeterLine.Boxes(Sub() Panel.ComPortMenuItem.PerformClick())
            Assert.False(Panel.RS232.IsOpen)
            Assert.Equal("Com Port Open", Panel.ComPortMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReadingsShowValueUnitAndSortResult()
        Using Panel = Line.OpenPanel()
            ' Worked reading: count 30 39 is 0x3039 = 12345, and 2 decimals give 123.45. Unit 03
            ' shows Ω. The checksum is 0xF3+0x39+0x30+0x03+0x02=353, 353 mod 256=97, and
            ' 255-97=0x9E.
            Line.Send("88 F3 39 30 00 03 02 9E")
            Assert.True(MeterLine.Until(Function() Panel.ResistorValue.Text = " 123.45"))
            Assert.Equal(" Ω", Panel.UnitLabel.Text)
            Assert.Equal("  AUTO ", Panel.ChannelLabel.Text)

            Line.Send("88 F4 39 30 00 03 02 9D")
            Assert.True(MeterLine.Until(Function() Panel.SortLabel.Text = "PASS"))
            Assert.Equal(Color.Blue, Panel.SortLabel.ForeColor)
            Line.Send("88 F5 39 30 00 03 02 9C")
            Assert.True(MeterLine.Until(Function() Panel.SortLabel.Text = "FAIL"))
            Assert.Equal(Color.Red, Panel.SortLabel.ForeColor)

            Line.Send("88 F1 00 00 00 00 00 0E")
            Assert.True(MeterLine.Until(Function() Panel.ResistorValue.Text = " O.L. "))
            ' This frame is the first one with its checksum off by one (9F, not 9E). The panel
            ' must drop it, so the display stays at O.L. for the whole second.
            Line.Send("88 F3 39 30 00 03 02 9F")
            Assert.False(MeterLine.Until(Function() Panel.ResistorValue.Text <> " O.L. ", 1))
        End Using
    End Sub

    <Fact>
    Public Sub TemperatureReadingsShowSignAndUnit()
        Using Panel = Line.OpenPanel()
            ' 0xFD = 253 with 1 decimal gives 25.3. The second frame differs only in the unit byte
            ' (22, not 11) and its checksum, and it shows ℉ with a minus sign.
            Line.Send("88 F6 FD 00 00 11 01 FA")
            Assert.True(MeterLine.Until(Function() Panel.ResistorValue.Text = " 25.3"))
            Assert.Equal("℃", Panel.UnitLabel.Text)

            Line.Send("88 F6 FD 00 00 22 01 E9")
            Assert.True(MeterLine.Until(Function() Panel.ResistorValue.Text = "- 25.3"))
            Assert.Equal("℉", Panel.UnitLabel.Text)
            Assert.False(Panel.SortRelValue.Visible Or Panel.PosValue.Visible Or Panel.NegValue.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RangeKeyCyclesFromAutoThroughNineRanges()
        Using Panel = Line.OpenPanel()
            Panel.ChannelB.PerformClick()
            ' The first press leaves AUTO and sends range 01. Presses 2 to 9 reach ~30 mΩ, and the
            ' tenth press returns to AUTO, which is sent as 11.
            Assert.Equal("86 41 10 01 00 00 00 AD", Line.Received())
            Assert.Equal("~3  MΩ", Panel.ChannelLabel.Text)
            For Range As Integer = 2 To 9
                Panel.ChannelB.PerformClick()
                Line.Received()
            Next
            Assert.Equal("~30 mΩ", Panel.ChannelLabel.Text)
            Panel.ChannelB.PerformClick()
            Assert.Equal("86 41 10 11 00 00 00 9D", Line.Received())
            Assert.Equal("  AUTO ", Panel.ChannelLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MuteAndScanKeysToggle()
        Using Panel = Line.OpenPanel()
            Panel.MuteB.PerformClick()
            Assert.Equal("86 41 20 10 00 00 00 8E", Line.Received())
            Assert.True(Panel.MuteLabel.Visible)
            Panel.MuteB.PerformClick()
            Assert.Equal("86 41 20 20 00 00 00 7E", Line.Received())
            Assert.False(Panel.MuteLabel.Visible)

            Panel.ScanB.PerformClick()
            Assert.Equal("86 41 40 10 00 00 00 6E", Line.Received())
            Assert.True(Panel.ScanLabel.Visible)
            Panel.ScanB.PerformClick()
            Assert.Equal("86 41 40 20 00 00 00 5E", Line.Received())
            Assert.False(Panel.ScanLabel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TemperatureModeSendsItsUnitAndLeavingResendsTheRange()
        Using Panel = Line.OpenPanel()
            Panel.TemperatureB.PerformClick()
            Assert.Equal("86 41 60 01 00 00 00 5D", Line.Received())
            Assert.Equal("Temperature", Panel.ChannelLabel.Text)
            Panel.TUnitB.PerformClick()
            Assert.Equal("86 41 60 02 00 00 00 5C", Line.Received())
            Assert.Equal("℉", Panel.UnitLabel.Text)

            Panel.TemperatureB.PerformClick()
            Assert.Equal("86 41 10 11 00 00 00 9D", Line.Received())
        End Using
    End Sub

    <Fact>
    Public Sub DelayIsTypedWhileReadingsWaitAndSent()
        Using Panel = Line.OpenPanel()
            Panel.DelayB.PerformClick()
            For Each Key In {Panel.SevenB, Panel.ZeroB, Panel.ZeroB, Panel.ZeroB, Panel.ZeroB}
                Key.PerformClick()
            Next
            Line.Send("88 F3 39 30 00 03 02 9E")
            ' While a value is being typed, an incoming reading must not replace the typed "
            ' 70000" on the display.
            Assert.False(MeterLine.Until(Function() Panel.ResistorValue.Text <> " 70000", 1))

            Panel.EnterB.PerformClick()
            ' 70000 = 0x011170, sent low byte first as 70 11 01, with 1 in the next byte.
            Assert.Equal("86 41 30 70 11 01 00 0C", Line.Received())
        End Using
    End Sub

    <Fact>
    Public Sub SortReferenceIsTypedAndSentWithItsUnit()
        Using Panel = Line.OpenPanel()
            Dim TypeReference = Sub()
                                    For Each Key In {Panel.OneB, Panel.TwoB, Panel.FloatB, Panel.ThreeB, Panel.FourB}
                                        Key.PerformClick()
                                    Next
                                    Assert.Equal(" 12.34", Panel.SortRelValue.Text)
                                End Sub
            TypeReference()
            Panel.EnterB.PerformClick()
            ' 12.34 is sent as count 1234 = 0x04D2, with 2 decimals. Unit 06 is sent until UnitB
            ' switches the reference to Ω (03).
            Assert.Equal("86 42 D2 04 00 06 02 DF", Line.Received())

            TypeReference()
            Panel.UnitB.PerformClick()
            Assert.Equal(" Ω", Panel.SUnitLabel.Text)
            Panel.EnterB.PerformClick()
            Assert.Equal("86 42 D2 04 00 03 02 E2", Line.Received())
            Panel.RelB.PerformClick()
            Panel.SortB.PerformClick()
            ' The sort reference set earlier is shown again after a trip through rel mode.
            Assert.Equal(" 12.34", Panel.SortRelValue.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SortLimitsAreSentInBothForms()
        Using Panel = Line.OpenPanel()
            Panel.SortB.PerformClick()
            Assert.True(Panel.PosValue.Enabled And Panel.NegValue.Enabled)
            Panel.PosValue.Text = "2.5"
            Panel.NegValue.Text = "10.25"
            Panel.EnterB.PerformClick()
            ' 2.5 goes out as 25 (19 00) and 10.25 as 1025 (01 04). The last data byte matches the
            ' two decimal counts: 0x12 here, and 0x02 once the upper limit becomes 300 = 0x012C.
            Assert.Equal("86 43 19 00 01 04 12 8C", Line.Received())
            Panel.SortB.PerformClick()
            Panel.PosValue.Text = "300"
            Panel.EnterB.PerformClick()
            Assert.Equal("86 43 2C 01 01 04 02 88", Line.Received())

            Panel.RangeB.PerformClick()
            Assert.Equal("±", Panel.NegLabel.Text)
            Panel.NegValue.Text = "5"
            Panel.EnterB.PerformClick()
            ' In the ± form only one limit is sent, 5 in the lower slot, and the last data byte
            ' becomes 40.
            Assert.Equal("86 43 00 00 05 00 40 77", Line.Received())
        End Using
    End Sub

    <Fact>
    Public Sub RelSendsItsReferenceAndShowsTheDeviation()
        Using Panel = Line.OpenPanel()
            Panel.RelB.PerformClick()
            Assert.Equal(" 1000", Panel.SortRelValue.Text)
            Panel.EnterB.PerformClick()
            ' 1000 = 0x03E8, sent with unit 06 and 0 decimals.
            Assert.Equal("86 44 E8 03 00 06 00 CA", Line.Received())

            Line.Send("88 F3 B6 03 00 06 00 4D")
            ' 0x03B6 = 950 against 1000 is shown as -5, so the deviation is a percent of the
            ' reference: (950-1000)/1000 = -5%.
            Assert.True(MeterLine.Until(Function() Panel.RelVLabel.Text = "△ - 5"))

            ' A reading leaves rel on: the keys type a rel reference with a point, 12.5 kΩ.
            For Each Key In {Panel.OneB, Panel.TwoB, Panel.FloatB, Panel.FiveB}
                Key.PerformClick()
            Next
            Panel.EnterB.PerformClick()
            ' 12.5 goes out as 125 = 0x7D with 1 decimal. The reading 0x0A = 10 in the same unit
            ' gives (10-12.5)/12.5 = -20%.
            Assert.Equal("86 44 7D 00 00 06 01 37", Line.Received())
            Line.Send("88 F3 0A 00 00 06 00 FC")
            Assert.True(MeterLine.Until(Function() Panel.RelVLabel.Text = "△ - 20"))
            ' Readings in Ω and mΩ are scaled to the reference's kΩ.
            Line.Send("88 F3 63 2E 00 03 00 78")
            ' 0x2E63 = 11875 Ω, taken as 11.875 kΩ, gives -5%.
            Assert.True(MeterLine.Until(Function() Panel.RelVLabel.Text = "△ - 5"))
            Line.Send("88 F3 F0 CE D1 01 00 7C")
            ' 0xD1CEF0 = 13750000 mΩ, taken as 13.75 kΩ, gives +10%.
            Assert.True(MeterLine.Until(Function() Panel.RelVLabel.Text = "△  10"))
            Panel.SortB.PerformClick()
            Panel.RelB.PerformClick()
            ' The rel reference stays at 12.5 after switching to sort mode and back.
            Assert.Equal(" 12.5", Panel.SortRelValue.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Using Panel As New MR30Form
            Panel.Show()
            Dim Box As String = MeterLine.Boxes(Sub() Panel.About.PerformClick()).Single()
            Assert.StartsWith("Milliohm Meter|Milli-Ohm Meter", Box)
            Assert.Contains("Version: 1.2", Box)
        End Using
    End Sub
End Class
