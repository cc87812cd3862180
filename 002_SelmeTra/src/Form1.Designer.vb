Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Der Form-Designer benötigt die folgende Prozedur
    'Sie kann mit dem Windows Form-Designer geändert werden.
    'Verwenden Sie nicht den Code-Editor zur Bearbeitung.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Das Bearbeiten mit dem Windows Form-Designer ist möglich.
    'Verwenden Sie nicht den Code-Editor zur Bearbeitung.
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents InfoBox As System.Windows.Forms.GroupBox
    Friend WithEvents StateBox As System.Windows.Forms.TextBox
    Friend WithEvents State As System.Windows.Forms.Label
    Friend WithEvents ReadMLFB As System.Windows.Forms.Button
    Friend WithEvents MLFB As System.Windows.Forms.Label
    Friend WithEvents MLFBBox As System.Windows.Forms.TextBox
    Friend WithEvents BulkBox As System.Windows.Forms.GroupBox
    Friend WithEvents Write_Bulk As System.Windows.Forms.Button
    Friend WithEvents ValueBox As System.Windows.Forms.ListBox
    Friend WithEvents BulkClk As System.Windows.Forms.TextBox
    Friend WithEvents ClockBulk As System.Windows.Forms.Label
    Friend WithEvents StopBulk As System.Windows.Forms.Button
    Friend WithEvents StartBulk As System.Windows.Forms.Button
    Friend WithEvents SingleValBox As System.Windows.Forms.GroupBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents WriteDB20 As System.Windows.Forms.Button
    Friend WithEvents ReadDB20 As System.Windows.Forms.Button
    Friend WithEvents DB20_Box As System.Windows.Forms.TextBox
    Friend WithEvents WriteMW20 As System.Windows.Forms.Button
    Friend WithEvents ReadMW20 As System.Windows.Forms.Button
    Friend WithEvents MW_20Box As System.Windows.Forms.TextBox
    Friend WithEvents WriteM54 As System.Windows.Forms.Button
    Friend WithEvents ReadM54 As System.Windows.Forms.Button
    Friend WithEvents M54Box As System.Windows.Forms.CheckBox
    Friend WithEvents MD10_Write As System.Windows.Forms.Button
    Friend WithEvents MD10_Read As System.Windows.Forms.Button
    Friend WithEvents MD10_Box As System.Windows.Forms.TextBox
    Friend WithEvents timer1 As System.Windows.Forms.Timer
    Friend WithEvents Disconnect As System.Windows.Forms.Button
    Friend WithEvents Connect As System.Windows.Forms.Button
    Friend WithEvents MPIAdr As System.Windows.Forms.TextBox
    Friend WithEvents ConnectBox As System.Windows.Forms.GroupBox
    Friend WithEvents PLCNames As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbSlot As System.Windows.Forms.TextBox
    Friend WithEvents tbRack As System.Windows.Forms.TextBox
    Friend WithEvents CheckConnect As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents WriteDB10 As System.Windows.Forms.Button
    Friend WithEvents ReadDB10 As System.Windows.Forms.Button
    Friend WithEvents DB10_Box As System.Windows.Forms.TextBox
    Friend WithEvents rbReal As System.Windows.Forms.RadioButton
    Friend WithEvents rbDWord As System.Windows.Forms.RadioButton
    Friend WithEvents rbWord As System.Windows.Forms.RadioButton
    Friend WithEvents rbByte As System.Windows.Forms.RadioButton
    Friend WithEvents cbHex As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Copyright = New System.Windows.Forms.Label
        Me.InfoBox = New System.Windows.Forms.GroupBox
        Me.StateBox = New System.Windows.Forms.TextBox
        Me.State = New System.Windows.Forms.Label
        Me.ReadMLFB = New System.Windows.Forms.Button
        Me.MLFB = New System.Windows.Forms.Label
        Me.MLFBBox = New System.Windows.Forms.TextBox
        Me.BulkBox = New System.Windows.Forms.GroupBox
        Me.cbHex = New System.Windows.Forms.CheckBox
        Me.rbReal = New System.Windows.Forms.RadioButton
        Me.rbDWord = New System.Windows.Forms.RadioButton
        Me.rbWord = New System.Windows.Forms.RadioButton
        Me.rbByte = New System.Windows.Forms.RadioButton
        Me.ValueBox = New System.Windows.Forms.ListBox
        Me.BulkClk = New System.Windows.Forms.TextBox
        Me.ClockBulk = New System.Windows.Forms.Label
        Me.StopBulk = New System.Windows.Forms.Button
        Me.StartBulk = New System.Windows.Forms.Button
        Me.Write_Bulk = New System.Windows.Forms.Button
        Me.SingleValBox = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.WriteDB10 = New System.Windows.Forms.Button
        Me.ReadDB10 = New System.Windows.Forms.Button
        Me.DB10_Box = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.WriteDB20 = New System.Windows.Forms.Button
        Me.ReadDB20 = New System.Windows.Forms.Button
        Me.DB20_Box = New System.Windows.Forms.TextBox
        Me.WriteMW20 = New System.Windows.Forms.Button
        Me.ReadMW20 = New System.Windows.Forms.Button
        Me.MW_20Box = New System.Windows.Forms.TextBox
        Me.WriteM54 = New System.Windows.Forms.Button
        Me.ReadM54 = New System.Windows.Forms.Button
        Me.M54Box = New System.Windows.Forms.CheckBox
        Me.MD10_Write = New System.Windows.Forms.Button
        Me.MD10_Read = New System.Windows.Forms.Button
        Me.MD10_Box = New System.Windows.Forms.TextBox
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Disconnect = New System.Windows.Forms.Button
        Me.Connect = New System.Windows.Forms.Button
        Me.MPIAdr = New System.Windows.Forms.TextBox
        Me.ConnectBox = New System.Windows.Forms.GroupBox
        Me.CheckConnect = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbSlot = New System.Windows.Forms.TextBox
        Me.tbRack = New System.Windows.Forms.TextBox
        Me.PLCNames = New System.Windows.Forms.ComboBox
        Me.InfoBox.SuspendLayout()
        Me.BulkBox.SuspendLayout()
        Me.SingleValBox.SuspendLayout()
        Me.ConnectBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Copyright
        '
        Me.Copyright.Location = New System.Drawing.Point(212, 378)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(192, 23)
        Me.Copyright.TabIndex = 16
        Me.Copyright.Text = "Copyright (c) 2013 Contoso Automation"
        '
        'InfoBox
        '
        Me.InfoBox.Controls.Add(Me.StateBox)
        Me.InfoBox.Controls.Add(Me.State)
        Me.InfoBox.Controls.Add(Me.ReadMLFB)
        Me.InfoBox.Controls.Add(Me.MLFB)
        Me.InfoBox.Controls.Add(Me.MLFBBox)
        Me.InfoBox.Location = New System.Drawing.Point(302, 8)
        Me.InfoBox.Name = "InfoBox"
        Me.InfoBox.Size = New System.Drawing.Size(254, 92)
        Me.InfoBox.TabIndex = 14
        Me.InfoBox.TabStop = False
        Me.InfoBox.Text = "PLC Infos"
        '
        'StateBox
        '
        Me.StateBox.BackColor = System.Drawing.Color.Red
        Me.StateBox.Location = New System.Drawing.Point(48, 48)
        Me.StateBox.Name = "StateBox"
        Me.StateBox.Size = New System.Drawing.Size(141, 20)
        Me.StateBox.TabIndex = 4
        Me.StateBox.Text = "Stop"
        Me.StateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'State
        '
        Me.State.Location = New System.Drawing.Point(8, 48)
        Me.State.Name = "State"
        Me.State.Size = New System.Drawing.Size(40, 16)
        Me.State.TabIndex = 3
        Me.State.Text = "State"
        '
        'ReadMLFB
        '
        Me.ReadMLFB.Location = New System.Drawing.Point(195, 24)
        Me.ReadMLFB.Name = "ReadMLFB"
        Me.ReadMLFB.Size = New System.Drawing.Size(53, 44)
        Me.ReadMLFB.TabIndex = 2
        Me.ReadMLFB.Text = "Read"
        '
        'MLFB
        '
        Me.MLFB.Location = New System.Drawing.Point(8, 24)
        Me.MLFB.Name = "MLFB"
        Me.MLFB.Size = New System.Drawing.Size(40, 16)
        Me.MLFB.TabIndex = 1
        Me.MLFB.Text = "MLFB"
        '
        'MLFBBox
        '
        Me.MLFBBox.Location = New System.Drawing.Point(48, 24)
        Me.MLFBBox.Name = "MLFBBox"
        Me.MLFBBox.Size = New System.Drawing.Size(141, 20)
        Me.MLFBBox.TabIndex = 0
        '
        'BulkBox
        '
        Me.BulkBox.Controls.Add(Me.cbHex)
        Me.BulkBox.Controls.Add(Me.rbReal)
        Me.BulkBox.Controls.Add(Me.rbDWord)
        Me.BulkBox.Controls.Add(Me.rbWord)
        Me.BulkBox.Controls.Add(Me.rbByte)
        Me.BulkBox.Controls.Add(Me.ValueBox)
        Me.BulkBox.Controls.Add(Me.BulkClk)
        Me.BulkBox.Controls.Add(Me.ClockBulk)
        Me.BulkBox.Controls.Add(Me.StopBulk)
        Me.BulkBox.Controls.Add(Me.StartBulk)
        Me.BulkBox.Location = New System.Drawing.Point(302, 105)
        Me.BulkBox.Name = "BulkBox"
        Me.BulkBox.Size = New System.Drawing.Size(254, 261)
        Me.BulkBox.TabIndex = 15
        Me.BulkBox.TabStop = False
        Me.BulkBox.Text = "Read Bulk from DB10.DBD0 to DB10.DBD15"
        '
        'cbHex
        '
        Me.cbHex.AutoSize = True
        Me.cbHex.Location = New System.Drawing.Point(16, 213)
        Me.cbHex.Name = "cbHex"
        Me.cbHex.Size = New System.Drawing.Size(48, 17)
        Me.cbHex.TabIndex = 9
        Me.cbHex.Text = "HEX"
        Me.cbHex.UseVisualStyleBackColor = True
        '
        'rbReal
        '
        Me.rbReal.AutoSize = True
        Me.rbReal.Location = New System.Drawing.Point(16, 190)
        Me.rbReal.Name = "rbReal"
        Me.rbReal.Size = New System.Drawing.Size(53, 17)
        Me.rbReal.TabIndex = 8
        Me.rbReal.Text = "REAL"
        Me.rbReal.UseVisualStyleBackColor = True
        '
        'rbDWord
        '
        Me.rbDWord.AutoSize = True
        Me.rbDWord.Location = New System.Drawing.Point(16, 167)
        Me.rbDWord.Name = "rbDWord"
        Me.rbDWord.Size = New System.Drawing.Size(68, 17)
        Me.rbDWord.TabIndex = 7
        Me.rbDWord.Text = "DWORD"
        Me.rbDWord.UseVisualStyleBackColor = True
        '
        'rbWord
        '
        Me.rbWord.AutoSize = True
        Me.rbWord.Location = New System.Drawing.Point(16, 144)
        Me.rbWord.Name = "rbWord"
        Me.rbWord.Size = New System.Drawing.Size(60, 17)
        Me.rbWord.TabIndex = 6
        Me.rbWord.Text = "WORD"
        Me.rbWord.UseVisualStyleBackColor = True
        '
        'rbByte
        '
        Me.rbByte.AutoSize = True
        Me.rbByte.Checked = True
        Me.rbByte.Location = New System.Drawing.Point(16, 121)
        Me.rbByte.Name = "rbByte"
        Me.rbByte.Size = New System.Drawing.Size(53, 17)
        Me.rbByte.TabIndex = 5
        Me.rbByte.TabStop = True
        Me.rbByte.Text = "BYTE"
        Me.rbByte.UseVisualStyleBackColor = True
        '
        'ValueBox
        '
        Me.ValueBox.Location = New System.Drawing.Point(120, 19)
        Me.ValueBox.Name = "ValueBox"
        Me.ValueBox.Size = New System.Drawing.Size(128, 212)
        Me.ValueBox.TabIndex = 4
        '
        'BulkClk
        '
        Me.BulkClk.Location = New System.Drawing.Point(16, 94)
        Me.BulkClk.Name = "BulkClk"
        Me.BulkClk.Size = New System.Drawing.Size(64, 20)
        Me.BulkClk.TabIndex = 3
        Me.BulkClk.Text = "1000"
        '
        'ClockBulk
        '
        Me.ClockBulk.Location = New System.Drawing.Point(16, 78)
        Me.ClockBulk.Name = "ClockBulk"
        Me.ClockBulk.Size = New System.Drawing.Size(40, 16)
        Me.ClockBulk.TabIndex = 2
        Me.ClockBulk.Text = "Clock"
        '
        'StopBulk
        '
        Me.StopBulk.Location = New System.Drawing.Point(16, 51)
        Me.StopBulk.Name = "StopBulk"
        Me.StopBulk.Size = New System.Drawing.Size(64, 23)
        Me.StopBulk.TabIndex = 1
        Me.StopBulk.Text = "Stop"
        '
        'StartBulk
        '
        Me.StartBulk.Location = New System.Drawing.Point(16, 19)
        Me.StartBulk.Name = "StartBulk"
        Me.StartBulk.Size = New System.Drawing.Size(64, 24)
        Me.StartBulk.TabIndex = 0
        Me.StartBulk.Text = "Start"
        '
        'Write_Bulk
        '
        Me.Write_Bulk.Location = New System.Drawing.Point(408, 372)
        Me.Write_Bulk.Name = "Write_Bulk"
        Me.Write_Bulk.Size = New System.Drawing.Size(148, 24)
        Me.Write_Bulk.TabIndex = 5
        Me.Write_Bulk.Text = "Reset MB4 to MB19 to 0"
        '
        'SingleValBox
        '
        Me.SingleValBox.Controls.Add(Me.Label6)
        Me.SingleValBox.Controls.Add(Me.WriteDB10)
        Me.SingleValBox.Controls.Add(Me.ReadDB10)
        Me.SingleValBox.Controls.Add(Me.DB10_Box)
        Me.SingleValBox.Controls.Add(Me.label3)
        Me.SingleValBox.Controls.Add(Me.label2)
        Me.SingleValBox.Controls.Add(Me.label1)
        Me.SingleValBox.Controls.Add(Me.WriteDB20)
        Me.SingleValBox.Controls.Add(Me.ReadDB20)
        Me.SingleValBox.Controls.Add(Me.DB20_Box)
        Me.SingleValBox.Controls.Add(Me.WriteMW20)
        Me.SingleValBox.Controls.Add(Me.ReadMW20)
        Me.SingleValBox.Controls.Add(Me.MW_20Box)
        Me.SingleValBox.Controls.Add(Me.WriteM54)
        Me.SingleValBox.Controls.Add(Me.ReadM54)
        Me.SingleValBox.Controls.Add(Me.M54Box)
        Me.SingleValBox.Controls.Add(Me.MD10_Write)
        Me.SingleValBox.Controls.Add(Me.MD10_Read)
        Me.SingleValBox.Controls.Add(Me.MD10_Box)
        Me.SingleValBox.Location = New System.Drawing.Point(16, 105)
        Me.SingleValBox.Name = "SingleValBox"
        Me.SingleValBox.Size = New System.Drawing.Size(280, 261)
        Me.SingleValBox.TabIndex = 17
        Me.SingleValBox.TabStop = False
        Me.SingleValBox.Text = "Single Vals"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 205)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "DB10.DBD0 (REAL)"
        '
        'WriteDB10
        '
        Me.WriteDB10.Location = New System.Drawing.Point(199, 221)
        Me.WriteDB10.Name = "WriteDB10"
        Me.WriteDB10.Size = New System.Drawing.Size(73, 24)
        Me.WriteDB10.TabIndex = 17
        Me.WriteDB10.Text = "Write"
        '
        'ReadDB10
        '
        Me.ReadDB10.Location = New System.Drawing.Point(117, 221)
        Me.ReadDB10.Name = "ReadDB10"
        Me.ReadDB10.Size = New System.Drawing.Size(73, 24)
        Me.ReadDB10.TabIndex = 16
        Me.ReadDB10.Text = "Read"
        '
        'DB10_Box
        '
        Me.DB10_Box.Location = New System.Drawing.Point(16, 221)
        Me.DB10_Box.Name = "DB10_Box"
        Me.DB10_Box.Size = New System.Drawing.Size(92, 20)
        Me.DB10_Box.TabIndex = 15
        Me.DB10_Box.Text = "0"
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(16, 62)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(64, 16)
        Me.label3.TabIndex = 14
        Me.label3.Text = "MW20"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(16, 110)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(64, 16)
        Me.label2.TabIndex = 13
        Me.label2.Text = "MD10"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(16, 158)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(72, 16)
        Me.label1.TabIndex = 12
        Me.label1.Text = "DB20.DBW4"
        '
        'WriteDB20
        '
        Me.WriteDB20.Location = New System.Drawing.Point(199, 174)
        Me.WriteDB20.Name = "WriteDB20"
        Me.WriteDB20.Size = New System.Drawing.Size(73, 24)
        Me.WriteDB20.TabIndex = 11
        Me.WriteDB20.Text = "Write"
        '
        'ReadDB20
        '
        Me.ReadDB20.Location = New System.Drawing.Point(117, 174)
        Me.ReadDB20.Name = "ReadDB20"
        Me.ReadDB20.Size = New System.Drawing.Size(73, 24)
        Me.ReadDB20.TabIndex = 10
        Me.ReadDB20.Text = "Read"
        '
        'DB20_Box
        '
        Me.DB20_Box.Location = New System.Drawing.Point(16, 174)
        Me.DB20_Box.Name = "DB20_Box"
        Me.DB20_Box.Size = New System.Drawing.Size(92, 20)
        Me.DB20_Box.TabIndex = 9
        Me.DB20_Box.Text = "0"
        '
        'WriteMW20
        '
        Me.WriteMW20.Location = New System.Drawing.Point(199, 78)
        Me.WriteMW20.Name = "WriteMW20"
        Me.WriteMW20.Size = New System.Drawing.Size(73, 24)
        Me.WriteMW20.TabIndex = 8
        Me.WriteMW20.Text = "Write"
        '
        'ReadMW20
        '
        Me.ReadMW20.Location = New System.Drawing.Point(117, 78)
        Me.ReadMW20.Name = "ReadMW20"
        Me.ReadMW20.Size = New System.Drawing.Size(73, 24)
        Me.ReadMW20.TabIndex = 7
        Me.ReadMW20.Text = "Read"
        '
        'MW_20Box
        '
        Me.MW_20Box.Location = New System.Drawing.Point(16, 78)
        Me.MW_20Box.Name = "MW_20Box"
        Me.MW_20Box.Size = New System.Drawing.Size(92, 20)
        Me.MW_20Box.TabIndex = 6
        Me.MW_20Box.Text = "0"
        '
        'WriteM54
        '
        Me.WriteM54.Location = New System.Drawing.Point(199, 32)
        Me.WriteM54.Name = "WriteM54"
        Me.WriteM54.Size = New System.Drawing.Size(73, 24)
        Me.WriteM54.TabIndex = 5
        Me.WriteM54.Text = "Write"
        '
        'ReadM54
        '
        Me.ReadM54.Location = New System.Drawing.Point(117, 32)
        Me.ReadM54.Name = "ReadM54"
        Me.ReadM54.Size = New System.Drawing.Size(73, 24)
        Me.ReadM54.TabIndex = 4
        Me.ReadM54.Text = "Read"
        '
        'M54Box
        '
        Me.M54Box.Location = New System.Drawing.Point(24, 32)
        Me.M54Box.Name = "M54Box"
        Me.M54Box.Size = New System.Drawing.Size(64, 24)
        Me.M54Box.TabIndex = 3
        Me.M54Box.Text = "M5.4"
        '
        'MD10_Write
        '
        Me.MD10_Write.Location = New System.Drawing.Point(199, 126)
        Me.MD10_Write.Name = "MD10_Write"
        Me.MD10_Write.Size = New System.Drawing.Size(73, 24)
        Me.MD10_Write.TabIndex = 2
        Me.MD10_Write.Text = "Write"
        '
        'MD10_Read
        '
        Me.MD10_Read.Location = New System.Drawing.Point(117, 126)
        Me.MD10_Read.Name = "MD10_Read"
        Me.MD10_Read.Size = New System.Drawing.Size(73, 24)
        Me.MD10_Read.TabIndex = 1
        Me.MD10_Read.Text = "Read"
        '
        'MD10_Box
        '
        Me.MD10_Box.Location = New System.Drawing.Point(16, 126)
        Me.MD10_Box.Name = "MD10_Box"
        Me.MD10_Box.Size = New System.Drawing.Size(92, 20)
        Me.MD10_Box.TabIndex = 0
        Me.MD10_Box.Text = "0"
        '
        'timer1
        '
        Me.timer1.Interval = 1000
        '
        'Disconnect
        '
        Me.Disconnect.Location = New System.Drawing.Point(157, 59)
        Me.Disconnect.Name = "Disconnect"
        Me.Disconnect.Size = New System.Drawing.Size(115, 23)
        Me.Disconnect.TabIndex = 12
        Me.Disconnect.Text = "Disconnect"
        '
        'Connect
        '
        Me.Connect.Location = New System.Drawing.Point(9, 60)
        Me.Connect.Name = "Connect"
        Me.Connect.Size = New System.Drawing.Size(115, 23)
        Me.Connect.TabIndex = 11
        Me.Connect.Text = "Connect"
        '
        'MPIAdr
        '
        Me.MPIAdr.Location = New System.Drawing.Point(166, 34)
        Me.MPIAdr.Name = "MPIAdr"
        Me.MPIAdr.Size = New System.Drawing.Size(31, 20)
        Me.MPIAdr.TabIndex = 10
        Me.MPIAdr.Text = "2"
        '
        'ConnectBox
        '
        Me.ConnectBox.Controls.Add(Me.CheckConnect)
        Me.ConnectBox.Controls.Add(Me.Label5)
        Me.ConnectBox.Controls.Add(Me.Label4)
        Me.ConnectBox.Controls.Add(Me.tbSlot)
        Me.ConnectBox.Controls.Add(Me.Disconnect)
        Me.ConnectBox.Controls.Add(Me.tbRack)
        Me.ConnectBox.Controls.Add(Me.Connect)
        Me.ConnectBox.Controls.Add(Me.PLCNames)
        Me.ConnectBox.Controls.Add(Me.MPIAdr)
        Me.ConnectBox.Location = New System.Drawing.Point(16, 8)
        Me.ConnectBox.Name = "ConnectBox"
        Me.ConnectBox.Size = New System.Drawing.Size(280, 92)
        Me.ConnectBox.TabIndex = 13
        Me.ConnectBox.TabStop = False
        Me.ConnectBox.Text = "Connect"
        '
        'CheckConnect
        '
        Me.CheckConnect.AutoSize = True
        Me.CheckConnect.Enabled = False
        Me.CheckConnect.Location = New System.Drawing.Point(130, 64)
        Me.CheckConnect.Name = "CheckConnect"
        Me.CheckConnect.Size = New System.Drawing.Size(15, 14)
        Me.CheckConnect.TabIndex = 14
        Me.CheckConnect.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(163, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "DPAdr - Rack - Slot"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Station"
        '
        'tbSlot
        '
        Me.tbSlot.Location = New System.Drawing.Point(240, 33)
        Me.tbSlot.Name = "tbSlot"
        Me.tbSlot.Size = New System.Drawing.Size(31, 20)
        Me.tbSlot.TabIndex = 12
        Me.tbSlot.Text = "2"
        '
        'tbRack
        '
        Me.tbRack.Location = New System.Drawing.Point(203, 33)
        Me.tbRack.Name = "tbRack"
        Me.tbRack.Size = New System.Drawing.Size(31, 20)
        Me.tbRack.TabIndex = 11
        Me.tbRack.Text = "0"
        '
        'PLCNames
        '
        Me.PLCNames.Location = New System.Drawing.Point(6, 33)
        Me.PLCNames.Name = "PLCNames"
        Me.PLCNames.Size = New System.Drawing.Size(154, 21)
        Me.PLCNames.TabIndex = 0
        Me.PLCNames.Text = "ComboBox1"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(571, 400)
        Me.Controls.Add(Me.Write_Bulk)
        Me.Controls.Add(Me.InfoBox)
        Me.Controls.Add(Me.BulkBox)
        Me.Controls.Add(Me.SingleValBox)
        Me.Controls.Add(Me.ConnectBox)
        Me.Controls.Add(Me.Copyright)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.InfoBox.ResumeLayout(False)
        Me.InfoBox.PerformLayout()
        Me.BulkBox.ResumeLayout(False)
        Me.BulkBox.PerformLayout()
        Me.SingleValBox.ResumeLayout(False)
        Me.SingleValBox.PerformLayout()
        Me.ConnectBox.ResumeLayout(False)
        Me.ConnectBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
