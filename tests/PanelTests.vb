<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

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
            Dim Boxes = MeterLine.Boxes(Sub()
                                            Panel.ComPortSelectToolStripMenuItem.ShowDropDown()
                                            Panel.ComPortSelectToolStripMenuItem.HideDropDown()
                                        End Sub)
            Assert.Equal({"Milliohm Meter|Must Select A COM Port!"}, Boxes)

            Panel.ComPortComboBox.SelectedItem = Line.PanelPort
            Panel.ComPortSelectToolStripMenuItem.ShowDropDown()
            Panel.ComPortSelectToolStripMenuItem.HideDropDown()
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
            MeterLine.Boxes(Sub() Panel.ComPortMenuItem.PerformClick())
            Assert.True(Panel.RS232.IsOpen)
            Assert.Equal({115200, IO.Ports.Parity.Odd, 8, IO.Ports.StopBits.One}, {Panel.RS232.BaudRate, Panel.RS232.Parity, Panel.RS232.DataBits, Panel.RS232.StopBits})
            Assert.Equal("Com Port Close", Panel.ComPortMenuItem.Text)
            Assert.True(Panel.GetTimer.Enabled)
            Panel.TestB.PerformClick()
            Assert.Equal("86 41 50 00 00 00 00 6E", Line.Received())

            MeterLine.Boxes(Sub() Panel.ComPortMenuItem.PerformClick())
            Assert.False(Panel.RS232.IsOpen)
            Assert.Equal("Com Port Open", Panel.ComPortMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReadingsShowValueUnitAndSortResult()
        Using Panel = Line.OpenPanel()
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
            Line.Send("88 F3 39 30 00 03 02 9F")
            Assert.False(MeterLine.Until(Function() Panel.ResistorValue.Text <> " O.L. ", 1))
        End Using
    End Sub

    <Fact>
    Public Sub TemperatureReadingsShowSignAndUnit()
        Using Panel = Line.OpenPanel()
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
End Class
