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
End Class
