<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MR30Form
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MR30Panel = New System.Windows.Forms.Panel
        Me.RelVLabel = New System.Windows.Forms.Label
        Me.FunctionGroup = New System.Windows.Forms.Panel
        Me.TUnitB = New System.Windows.Forms.Button
        Me.TemperatureB = New System.Windows.Forms.Button
        Me.ScanB = New System.Windows.Forms.Button
        Me.DelayB = New System.Windows.Forms.Button
        Me.ChannelB = New System.Windows.Forms.Button
        Me.MuteB = New System.Windows.Forms.Button
        Me.TestB = New System.Windows.Forms.Button
        Me.SortB = New System.Windows.Forms.Button
        Me.RelB = New System.Windows.Forms.Button
        Me.RangeB = New System.Windows.Forms.Button
        Me.NumberGroup = New System.Windows.Forms.GroupBox
        Me.ThreeB = New System.Windows.Forms.Button
        Me.SixB = New System.Windows.Forms.Button
        Me.NineB = New System.Windows.Forms.Button
        Me.TwoB = New System.Windows.Forms.Button
        Me.FiveB = New System.Windows.Forms.Button
        Me.EightB = New System.Windows.Forms.Button
        Me.OneB = New System.Windows.Forms.Button
        Me.FourB = New System.Windows.Forms.Button
        Me.SevenB = New System.Windows.Forms.Button
        Me.UnitB = New System.Windows.Forms.Button
        Me.FloatB = New System.Windows.Forms.Button
        Me.ZeroB = New System.Windows.Forms.Button
        Me.NegLabel = New System.Windows.Forms.Label
        Me.ScanLabel = New System.Windows.Forms.Label
        Me.EnterB = New System.Windows.Forms.Button
        Me.NegValue = New System.Windows.Forms.TextBox
        Me.PosValue = New System.Windows.Forms.TextBox
        Me.SUnitLabel = New System.Windows.Forms.Label
        Me.SortLabel = New System.Windows.Forms.Label
        Me.SortRelValue = New System.Windows.Forms.Label
        Me.NPercentLabel = New System.Windows.Forms.Label
        Me.ToLabel = New System.Windows.Forms.Label
        Me.PosLabel = New System.Windows.Forms.Label
        Me.ChannelLabel = New System.Windows.Forms.Label
        Me.MuteLabel = New System.Windows.Forms.Label
        Me.UnitLabel = New System.Windows.Forms.Label
        Me.ResistorValue = New System.Windows.Forms.Label
        Me.RS232 = New System.IO.Ports.SerialPort(Me.components)
        Me.GetTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ComPortSelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ComPortComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.ComPortMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.About = New System.Windows.Forms.ToolStripMenuItem
        Me.MR30Panel.SuspendLayout()
        Me.FunctionGroup.SuspendLayout()
        Me.NumberGroup.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MR30Panel
        '
        Me.MR30Panel.Controls.Add(Me.RelVLabel)
        Me.MR30Panel.Controls.Add(Me.FunctionGroup)
        Me.MR30Panel.Controls.Add(Me.RangeB)
        Me.MR30Panel.Controls.Add(Me.NumberGroup)
        Me.MR30Panel.Controls.Add(Me.NegLabel)
        Me.MR30Panel.Controls.Add(Me.ScanLabel)
        Me.MR30Panel.Controls.Add(Me.EnterB)
        Me.MR30Panel.Controls.Add(Me.NegValue)
        Me.MR30Panel.Controls.Add(Me.PosValue)
        Me.MR30Panel.Controls.Add(Me.SUnitLabel)
        Me.MR30Panel.Controls.Add(Me.SortLabel)
        Me.MR30Panel.Controls.Add(Me.SortRelValue)
        Me.MR30Panel.Controls.Add(Me.NPercentLabel)
        Me.MR30Panel.Controls.Add(Me.ToLabel)
        Me.MR30Panel.Controls.Add(Me.PosLabel)
        Me.MR30Panel.Controls.Add(Me.ChannelLabel)
        Me.MR30Panel.Controls.Add(Me.MuteLabel)
        Me.MR30Panel.Controls.Add(Me.UnitLabel)
        Me.MR30Panel.Controls.Add(Me.ResistorValue)
        Me.MR30Panel.Location = New System.Drawing.Point(12, 29)
        Me.MR30Panel.Name = "MR30Panel"
        Me.MR30Panel.Size = New System.Drawing.Size(763, 240)
        Me.MR30Panel.TabIndex = 0
        '
        'RelVLabel
        '
        Me.RelVLabel.AutoSize = True
        Me.RelVLabel.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.RelVLabel.Location = New System.Drawing.Point(225, 181)
        Me.RelVLabel.Name = "RelVLabel"
        Me.RelVLabel.Size = New System.Drawing.Size(64, 19)
        Me.RelVLabel.TabIndex = 74
        Me.RelVLabel.Text = "+ 100.0"
        '
        'FunctionGroup
        '
        Me.FunctionGroup.Controls.Add(Me.TUnitB)
        Me.FunctionGroup.Controls.Add(Me.TemperatureB)
        Me.FunctionGroup.Controls.Add(Me.ScanB)
        Me.FunctionGroup.Controls.Add(Me.DelayB)
        Me.FunctionGroup.Controls.Add(Me.ChannelB)
        Me.FunctionGroup.Controls.Add(Me.MuteB)
        Me.FunctionGroup.Controls.Add(Me.TestB)
        Me.FunctionGroup.Controls.Add(Me.SortB)
        Me.FunctionGroup.Controls.Add(Me.RelB)
        Me.FunctionGroup.Location = New System.Drawing.Point(339, 13)
        Me.FunctionGroup.Name = "FunctionGroup"
        Me.FunctionGroup.Size = New System.Drawing.Size(192, 134)
        Me.FunctionGroup.TabIndex = 73
        '
        'TUnitB
        '
        Me.TUnitB.Location = New System.Drawing.Point(10, 48)
        Me.TUnitB.Name = "TUnitB"
        Me.TUnitB.Size = New System.Drawing.Size(55, 39)
        Me.TUnitB.TabIndex = 76
        Me.TUnitB.Text = "℃ / ℉"
        Me.TUnitB.UseVisualStyleBackColor = True
        '
        'TemperatureB
        '
        Me.TemperatureB.Location = New System.Drawing.Point(10, 4)
        Me.TemperatureB.Name = "TemperatureB"
        Me.TemperatureB.Size = New System.Drawing.Size(55, 39)
        Me.TemperatureB.TabIndex = 75
        Me.TemperatureB.Text = "Temp."
        Me.TemperatureB.UseVisualStyleBackColor = True
        '
        'ScanB
        '
        Me.ScanB.AutoEllipsis = True
        Me.ScanB.Location = New System.Drawing.Point(130, 91)
        Me.ScanB.Name = "ScanB"
        Me.ScanB.Size = New System.Drawing.Size(55, 39)
        Me.ScanB.TabIndex = 61
        Me.ScanB.Text = "SCAN"
        Me.ScanB.UseVisualStyleBackColor = True
        '
        'DelayB
        '
        Me.DelayB.Location = New System.Drawing.Point(69, 49)
        Me.DelayB.Name = "DelayB"
        Me.DelayB.Size = New System.Drawing.Size(55, 39)
        Me.DelayB.TabIndex = 62
        Me.DelayB.Text = "DELAY"
        Me.DelayB.UseVisualStyleBackColor = True
        '
        'ChannelB
        '
        Me.ChannelB.Location = New System.Drawing.Point(69, 4)
        Me.ChannelB.Name = "ChannelB"
        Me.ChannelB.Size = New System.Drawing.Size(55, 39)
        Me.ChannelB.TabIndex = 56
        Me.ChannelB.Text = "CH"
        Me.ChannelB.UseVisualStyleBackColor = True
        '
        'MuteB
        '
        Me.MuteB.Location = New System.Drawing.Point(69, 91)
        Me.MuteB.Name = "MuteB"
        Me.MuteB.Size = New System.Drawing.Size(55, 39)
        Me.MuteB.TabIndex = 57
        Me.MuteB.Text = "MUTE"
        Me.MuteB.UseVisualStyleBackColor = True
        '
        'TestB
        '
        Me.TestB.AutoEllipsis = True
        Me.TestB.Location = New System.Drawing.Point(10, 91)
        Me.TestB.Name = "TestB"
        Me.TestB.Size = New System.Drawing.Size(55, 39)
        Me.TestB.TabIndex = 55
        Me.TestB.Text = "TEST"
        Me.TestB.UseVisualStyleBackColor = True
        '
        'SortB
        '
        Me.SortB.Location = New System.Drawing.Point(130, 4)
        Me.SortB.Name = "SortB"
        Me.SortB.Size = New System.Drawing.Size(55, 39)
        Me.SortB.TabIndex = 53
        Me.SortB.Text = "SORT"
        Me.SortB.UseVisualStyleBackColor = True
        '
        'RelB
        '
        Me.RelB.Location = New System.Drawing.Point(130, 49)
        Me.RelB.Name = "RelB"
        Me.RelB.Size = New System.Drawing.Size(55, 39)
        Me.RelB.TabIndex = 54
        Me.RelB.Text = "REL %"
        Me.RelB.UseVisualStyleBackColor = True
        '
        'RangeB
        '
        Me.RangeB.Location = New System.Drawing.Point(469, 149)
        Me.RangeB.Name = "RangeB"
        Me.RangeB.Size = New System.Drawing.Size(55, 39)
        Me.RangeB.TabIndex = 72
        Me.RangeB.Text = "RANGE"
        Me.RangeB.UseVisualStyleBackColor = True
        '
        'NumberGroup
        '
        Me.NumberGroup.Controls.Add(Me.ThreeB)
        Me.NumberGroup.Controls.Add(Me.SixB)
        Me.NumberGroup.Controls.Add(Me.NineB)
        Me.NumberGroup.Controls.Add(Me.TwoB)
        Me.NumberGroup.Controls.Add(Me.FiveB)
        Me.NumberGroup.Controls.Add(Me.EightB)
        Me.NumberGroup.Controls.Add(Me.OneB)
        Me.NumberGroup.Controls.Add(Me.FourB)
        Me.NumberGroup.Controls.Add(Me.SevenB)
        Me.NumberGroup.Controls.Add(Me.UnitB)
        Me.NumberGroup.Controls.Add(Me.FloatB)
        Me.NumberGroup.Controls.Add(Me.ZeroB)
        Me.NumberGroup.Location = New System.Drawing.Point(542, 3)
        Me.NumberGroup.Name = "NumberGroup"
        Me.NumberGroup.Size = New System.Drawing.Size(208, 189)
        Me.NumberGroup.TabIndex = 45
        Me.NumberGroup.TabStop = False
        '
        'ThreeB
        '
        Me.ThreeB.Location = New System.Drawing.Point(138, 101)
        Me.ThreeB.Name = "ThreeB"
        Me.ThreeB.Size = New System.Drawing.Size(55, 39)
        Me.ThreeB.TabIndex = 71
        Me.ThreeB.Text = "3"
        Me.ThreeB.UseVisualStyleBackColor = True
        '
        'SixB
        '
        Me.SixB.Location = New System.Drawing.Point(138, 56)
        Me.SixB.Name = "SixB"
        Me.SixB.Size = New System.Drawing.Size(55, 39)
        Me.SixB.TabIndex = 70
        Me.SixB.Text = "6"
        Me.SixB.UseVisualStyleBackColor = True
        '
        'NineB
        '
        Me.NineB.Location = New System.Drawing.Point(138, 12)
        Me.NineB.Name = "NineB"
        Me.NineB.Size = New System.Drawing.Size(55, 39)
        Me.NineB.TabIndex = 69
        Me.NineB.Text = "9"
        Me.NineB.UseVisualStyleBackColor = True
        '
        'TwoB
        '
        Me.TwoB.Location = New System.Drawing.Point(77, 101)
        Me.TwoB.Name = "TwoB"
        Me.TwoB.Size = New System.Drawing.Size(55, 39)
        Me.TwoB.TabIndex = 68
        Me.TwoB.Text = "2"
        Me.TwoB.UseVisualStyleBackColor = True
        '
        'FiveB
        '
        Me.FiveB.Location = New System.Drawing.Point(77, 56)
        Me.FiveB.Name = "FiveB"
        Me.FiveB.Size = New System.Drawing.Size(55, 39)
        Me.FiveB.TabIndex = 67
        Me.FiveB.Text = "5"
        Me.FiveB.UseVisualStyleBackColor = True
        '
        'EightB
        '
        Me.EightB.Location = New System.Drawing.Point(77, 13)
        Me.EightB.Name = "EightB"
        Me.EightB.Size = New System.Drawing.Size(55, 39)
        Me.EightB.TabIndex = 66
        Me.EightB.Text = "8"
        Me.EightB.UseVisualStyleBackColor = True
        '
        'OneB
        '
        Me.OneB.Location = New System.Drawing.Point(16, 101)
        Me.OneB.Name = "OneB"
        Me.OneB.Size = New System.Drawing.Size(55, 39)
        Me.OneB.TabIndex = 65
        Me.OneB.Text = "1"
        Me.OneB.UseVisualStyleBackColor = True
        '
        'FourB
        '
        Me.FourB.Location = New System.Drawing.Point(16, 56)
        Me.FourB.Name = "FourB"
        Me.FourB.Size = New System.Drawing.Size(55, 39)
        Me.FourB.TabIndex = 64
        Me.FourB.Text = "4"
        Me.FourB.UseVisualStyleBackColor = True
        '
        'SevenB
        '
        Me.SevenB.Location = New System.Drawing.Point(16, 13)
        Me.SevenB.Name = "SevenB"
        Me.SevenB.Size = New System.Drawing.Size(55, 39)
        Me.SevenB.TabIndex = 63
        Me.SevenB.Text = "7"
        Me.SevenB.UseVisualStyleBackColor = True
        '
        'UnitB
        '
        Me.UnitB.Location = New System.Drawing.Point(16, 147)
        Me.UnitB.Name = "UnitB"
        Me.UnitB.Size = New System.Drawing.Size(55, 39)
        Me.UnitB.TabIndex = 58
        Me.UnitB.Text = "UNIT"
        Me.UnitB.UseVisualStyleBackColor = True
        '
        'FloatB
        '
        Me.FloatB.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FloatB.Location = New System.Drawing.Point(77, 146)
        Me.FloatB.Name = "FloatB"
        Me.FloatB.Size = New System.Drawing.Size(55, 39)
        Me.FloatB.TabIndex = 60
        Me.FloatB.Text = "."
        Me.FloatB.UseVisualStyleBackColor = True
        '
        'ZeroB
        '
        Me.ZeroB.Location = New System.Drawing.Point(138, 146)
        Me.ZeroB.Name = "ZeroB"
        Me.ZeroB.Size = New System.Drawing.Size(55, 39)
        Me.ZeroB.TabIndex = 59
        Me.ZeroB.Text = "0"
        Me.ZeroB.UseVisualStyleBackColor = True
        '
        'NegLabel
        '
        Me.NegLabel.AutoSize = True
        Me.NegLabel.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.NegLabel.Location = New System.Drawing.Point(225, 181)
        Me.NegLabel.Name = "NegLabel"
        Me.NegLabel.Size = New System.Drawing.Size(16, 19)
        Me.NegLabel.TabIndex = 44
        Me.NegLabel.Text = "-"
        '
        'ScanLabel
        '
        Me.ScanLabel.AutoSize = True
        Me.ScanLabel.Font = New System.Drawing.Font("新細明體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ScanLabel.Location = New System.Drawing.Point(152, 9)
        Me.ScanLabel.Name = "ScanLabel"
        Me.ScanLabel.Size = New System.Drawing.Size(70, 29)
        Me.ScanLabel.TabIndex = 43
        Me.ScanLabel.Text = "Scan"
        Me.ScanLabel.Visible = False
        '
        'EnterB
        '
        Me.EnterB.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.EnterB.Location = New System.Drawing.Point(619, 198)
        Me.EnterB.Name = "EnterB"
        Me.EnterB.Size = New System.Drawing.Size(127, 38)
        Me.EnterB.TabIndex = 38
        Me.EnterB.Text = "ENTER"
        Me.EnterB.UseVisualStyleBackColor = True
        '
        'NegValue
        '
        Me.NegValue.CausesValidation = False
        Me.NegValue.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.NegValue.Location = New System.Drawing.Point(249, 181)
        Me.NegValue.MaxLength = 5
        Me.NegValue.Name = "NegValue"
        Me.NegValue.Size = New System.Drawing.Size(46, 27)
        Me.NegValue.TabIndex = 15
        Me.NegValue.Text = "100.0"
        Me.NegValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PosValue
        '
        Me.PosValue.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.PosValue.Location = New System.Drawing.Point(143, 180)
        Me.PosValue.MaxLength = 3
        Me.PosValue.Name = "PosValue"
        Me.PosValue.Size = New System.Drawing.Size(28, 27)
        Me.PosValue.TabIndex = 14
        Me.PosValue.Text = "99"
        Me.PosValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SUnitLabel
        '
        Me.SUnitLabel.AutoSize = True
        Me.SUnitLabel.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.SUnitLabel.Location = New System.Drawing.Point(284, 145)
        Me.SUnitLabel.Name = "SUnitLabel"
        Me.SUnitLabel.Size = New System.Drawing.Size(41, 19)
        Me.SUnitLabel.TabIndex = 13
        Me.SUnitLabel.Text = "KΩ"
        '
        'SortLabel
        '
        Me.SortLabel.AutoSize = True
        Me.SortLabel.Font = New System.Drawing.Font("新細明體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.SortLabel.ForeColor = System.Drawing.Color.Blue
        Me.SortLabel.Location = New System.Drawing.Point(5, 140)
        Me.SortLabel.Name = "SortLabel"
        Me.SortLabel.Size = New System.Drawing.Size(92, 32)
        Me.SortLabel.TabIndex = 12
        Me.SortLabel.Text = "PASS"
        '
        'SortRelValue
        '
        Me.SortRelValue.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.SortRelValue.Location = New System.Drawing.Point(124, 140)
        Me.SortRelValue.Name = "SortRelValue"
        Me.SortRelValue.Size = New System.Drawing.Size(144, 24)
        Me.SortRelValue.TabIndex = 11
        Me.SortRelValue.Text = "Sort Rel Value"
        Me.SortRelValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NPercentLabel
        '
        Me.NPercentLabel.AutoSize = True
        Me.NPercentLabel.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.NPercentLabel.Location = New System.Drawing.Point(301, 182)
        Me.NPercentLabel.Name = "NPercentLabel"
        Me.NPercentLabel.Size = New System.Drawing.Size(25, 19)
        Me.NPercentLabel.TabIndex = 9
        Me.NPercentLabel.Text = "%"
        '
        'ToLabel
        '
        Me.ToLabel.AutoSize = True
        Me.ToLabel.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ToLabel.Location = New System.Drawing.Point(177, 182)
        Me.ToLabel.Name = "ToLabel"
        Me.ToLabel.Size = New System.Drawing.Size(42, 19)
        Me.ToLabel.TabIndex = 7
        Me.ToLabel.Text = "% ~"
        '
        'PosLabel
        '
        Me.PosLabel.AutoSize = True
        Me.PosLabel.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.PosLabel.Location = New System.Drawing.Point(117, 182)
        Me.PosLabel.Name = "PosLabel"
        Me.PosLabel.Size = New System.Drawing.Size(20, 19)
        Me.PosLabel.TabIndex = 6
        Me.PosLabel.Text = "+"
        '
        'ChannelLabel
        '
        Me.ChannelLabel.AutoSize = True
        Me.ChannelLabel.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ChannelLabel.Location = New System.Drawing.Point(45, 15)
        Me.ChannelLabel.Name = "ChannelLabel"
        Me.ChannelLabel.Size = New System.Drawing.Size(86, 21)
        Me.ChannelLabel.TabIndex = 3
        Me.ChannelLabel.Text = "~300KΩ"
        '
        'MuteLabel
        '
        Me.MuteLabel.AutoSize = True
        Me.MuteLabel.Font = New System.Drawing.Font("新細明體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.MuteLabel.Location = New System.Drawing.Point(259, 9)
        Me.MuteLabel.Name = "MuteLabel"
        Me.MuteLabel.Size = New System.Drawing.Size(75, 29)
        Me.MuteLabel.TabIndex = 2
        Me.MuteLabel.Text = "Mute"
        Me.MuteLabel.Visible = False
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Font = New System.Drawing.Font("新細明體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.UnitLabel.Location = New System.Drawing.Point(274, 84)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Size = New System.Drawing.Size(59, 27)
        Me.UnitLabel.TabIndex = 1
        Me.UnitLabel.Text = "KΩ"
        '
        'ResistorValue
        '
        Me.ResistorValue.AutoEllipsis = True
        Me.ResistorValue.BackColor = System.Drawing.Color.Transparent
        Me.ResistorValue.Font = New System.Drawing.Font("新細明體", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ResistorValue.Location = New System.Drawing.Point(49, 47)
        Me.ResistorValue.Name = "ResistorValue"
        Me.ResistorValue.Size = New System.Drawing.Size(219, 64)
        Me.ResistorValue.TabIndex = 0
        Me.ResistorValue.Text = "Wait..."
        Me.ResistorValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RS232
        '
        Me.RS232.BaudRate = 115200
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComPortSelectToolStripMenuItem, Me.ComPortMenuItem, Me.About})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(786, 24)
        Me.MenuStrip1.TabIndex = 21
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ComPortSelectToolStripMenuItem
        '
        Me.ComPortSelectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComPortComboBox})
        Me.ComPortSelectToolStripMenuItem.Name = "ComPortSelectToolStripMenuItem"
        Me.ComPortSelectToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.ComPortSelectToolStripMenuItem.Size = New System.Drawing.Size(92, 20)
        Me.ComPortSelectToolStripMenuItem.Text = "Com Port Select"
        '
        'ComPortComboBox
        '
        Me.ComPortComboBox.Name = "ComPortComboBox"
        Me.ComPortComboBox.Size = New System.Drawing.Size(121, 20)
        Me.ComPortComboBox.Text = "None"
        '
        'ComPortMenuItem
        '
        Me.ComPortMenuItem.Name = "ComPortMenuItem"
        Me.ComPortMenuItem.Size = New System.Drawing.Size(90, 20)
        Me.ComPortMenuItem.Text = "Com Port Open"
        '
        'About
        '
        Me.About.Name = "About"
        Me.About.Size = New System.Drawing.Size(46, 20)
        Me.About.Text = "About"
        '
        'MR30Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 281)
        Me.Controls.Add(Me.MR30Panel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MR30Form"
        Me.Text = "MILLI-OHM METER"
        Me.MR30Panel.ResumeLayout(False)
        Me.MR30Panel.PerformLayout()
        Me.FunctionGroup.ResumeLayout(False)
        Me.NumberGroup.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MR30Panel As System.Windows.Forms.Panel
    Friend WithEvents ChannelLabel As System.Windows.Forms.Label
    Friend WithEvents MuteLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents ResistorValue As System.Windows.Forms.Label
    Friend WithEvents NPercentLabel As System.Windows.Forms.Label
    Friend WithEvents ToLabel As System.Windows.Forms.Label
    Friend WithEvents PosLabel As System.Windows.Forms.Label
    Friend WithEvents SUnitLabel As System.Windows.Forms.Label
    Friend WithEvents SortLabel As System.Windows.Forms.Label
    Friend WithEvents SortRelValue As System.Windows.Forms.Label
    Friend WithEvents RS232 As System.IO.Ports.SerialPort
    Friend WithEvents GetTimer As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ComPortSelectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComPortComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ComPortMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnterB As System.Windows.Forms.Button
    Friend WithEvents ScanLabel As System.Windows.Forms.Label
    Friend WithEvents NegLabel As System.Windows.Forms.Label
    Friend WithEvents NumberGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ThreeB As System.Windows.Forms.Button
    Friend WithEvents SixB As System.Windows.Forms.Button
    Friend WithEvents NineB As System.Windows.Forms.Button
    Friend WithEvents TwoB As System.Windows.Forms.Button
    Friend WithEvents FiveB As System.Windows.Forms.Button
    Friend WithEvents EightB As System.Windows.Forms.Button
    Friend WithEvents OneB As System.Windows.Forms.Button
    Friend WithEvents FourB As System.Windows.Forms.Button
    Friend WithEvents SevenB As System.Windows.Forms.Button
    Friend WithEvents UnitB As System.Windows.Forms.Button
    Friend WithEvents MuteB As System.Windows.Forms.Button
    Friend WithEvents FloatB As System.Windows.Forms.Button
    Friend WithEvents TestB As System.Windows.Forms.Button
    Friend WithEvents ZeroB As System.Windows.Forms.Button
    Friend WithEvents NegValue As System.Windows.Forms.TextBox
    Friend WithEvents PosValue As System.Windows.Forms.TextBox
    Friend WithEvents FunctionGroup As System.Windows.Forms.Panel
    Friend WithEvents RangeB As System.Windows.Forms.Button
    Friend WithEvents ScanB As System.Windows.Forms.Button
    Friend WithEvents DelayB As System.Windows.Forms.Button
    Friend WithEvents ChannelB As System.Windows.Forms.Button
    Friend WithEvents SortB As System.Windows.Forms.Button
    Friend WithEvents RelB As System.Windows.Forms.Button
    Friend WithEvents TUnitB As System.Windows.Forms.Button
    Friend WithEvents TemperatureB As System.Windows.Forms.Button
    Friend WithEvents RelVLabel As System.Windows.Forms.Label
    Friend WithEvents About As System.Windows.Forms.ToolStripMenuItem

End Class
