Namespace ExportWizard
Partial Class ExportStep1
    Inherits TSWizards.BaseInteriorStep

    Private components As System.ComponentModel.IContainer
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private textBox4 As System.Windows.Forms.TextBox
    Private radioButton9 As System.Windows.Forms.RadioButton
    Private radioButton8 As System.Windows.Forms.RadioButton
    Private radioButton7 As System.Windows.Forms.RadioButton
    Private groupBox2 As System.Windows.Forms.GroupBox
    Private textBox3 As System.Windows.Forms.TextBox
    Private radioButton6 As System.Windows.Forms.RadioButton
    Private radioButton5 As System.Windows.Forms.RadioButton
    Private radioButton4 As System.Windows.Forms.RadioButton
    Private radioButton3 As System.Windows.Forms.RadioButton
    Private radioButton2 As System.Windows.Forms.RadioButton
    Private radioButton11 As System.Windows.Forms.RadioButton
    Private textBox2 As System.Windows.Forms.TextBox
    Private label1 As System.Windows.Forms.Label
    Private button1 As System.Windows.Forms.Button
    Private groupBox3 As System.Windows.Forms.GroupBox
    Private radioButton12 As System.Windows.Forms.RadioButton
    Private radioButton1 As System.Windows.Forms.RadioButton
    Private radioButton10 As System.Windows.Forms.RadioButton
    Private checkBox1 As System.Windows.Forms.CheckBox
    Private textBox1 As System.Windows.Forms.TextBox
    Private radioButton13 As System.Windows.Forms.RadioButton
    Private checkBox2 As System.Windows.Forms.CheckBox
    Private numTextBox1 As NumericTextBox
    Private radioButton16 As System.Windows.Forms.RadioButton

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.textBox4 = New System.Windows.Forms.TextBox()
        Me.radioButton9 = New System.Windows.Forms.RadioButton()
        Me.radioButton8 = New System.Windows.Forms.RadioButton()
        Me.radioButton7 = New System.Windows.Forms.RadioButton()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.textBox3 = New System.Windows.Forms.TextBox()
        Me.radioButton6 = New System.Windows.Forms.RadioButton()
        Me.radioButton5 = New System.Windows.Forms.RadioButton()
        Me.radioButton4 = New System.Windows.Forms.RadioButton()
        Me.radioButton3 = New System.Windows.Forms.RadioButton()
        Me.radioButton2 = New System.Windows.Forms.RadioButton()
        Me.radioButton11 = New System.Windows.Forms.RadioButton()
        Me.textBox2 = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.button1 = New System.Windows.Forms.Button()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.checkBox2 = New System.Windows.Forms.CheckBox()
        Me.numTextBox1 = New NumericTextBox()
        Me.radioButton16 = New System.Windows.Forms.RadioButton()
        Me.radioButton13 = New System.Windows.Forms.RadioButton()
        Me.radioButton12 = New System.Windows.Forms.RadioButton()
        Me.radioButton1 = New System.Windows.Forms.RadioButton()
        Me.radioButton10 = New System.Windows.Forms.RadioButton()
        Me.checkBox1 = New System.Windows.Forms.CheckBox()
        Me.textBox1 = New System.Windows.Forms.TextBox()
        Me.groupBox1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(229, -4)
        Me.Description.Size = New System.Drawing.Size(257, 31)
        Me.Description.Text = UiStrings.ExportStep1Description
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.textBox4)
        Me.groupBox1.Controls.Add(Me.radioButton9)
        Me.groupBox1.Controls.Add(Me.radioButton8)
        Me.groupBox1.Controls.Add(Me.radioButton7)
        Me.groupBox1.Location = New System.Drawing.Point(497, 59)
        Me.groupBox1.Name = UiStrings.GroupBox1Name
        Me.groupBox1.Size = New System.Drawing.Size(170, 104)
        Me.groupBox1.TabIndex = 15
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = UiStrings.GroupBox1Text
        '
        'textBox4
        '
        Me.textBox4.Enabled = False
        Me.textBox4.Location = New System.Drawing.Point(117, 75)
        Me.textBox4.MaxLength = 1
        Me.textBox4.Name = UiStrings.TextBox4Name
        Me.textBox4.Size = New System.Drawing.Size(31, 22)
        Me.textBox4.TabIndex = 9
        Me.textBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'radioButton9
        '
        Me.radioButton9.AutoSize = True
        Me.radioButton9.Location = New System.Drawing.Point(18, 76)
        Me.radioButton9.Name = UiStrings.RadioButton9Name
        Me.radioButton9.Size = New System.Drawing.Size(98, 21)
        Me.radioButton9.TabIndex = 8
        Me.radioButton9.Text = UiStrings.RadioButton9Text
        Me.radioButton9.UseVisualStyleBackColor = True
        AddHandler radioButton9.CheckedChanged, AddressOf radioButton9_CheckedChanged
        '
        'radioButton8
        '
        Me.radioButton8.AutoSize = True
        Me.radioButton8.Location = New System.Drawing.Point(18, 49)
        Me.radioButton8.Name = UiStrings.RadioButton8Name
        Me.radioButton8.Size = New System.Drawing.Size(76, 21)
        Me.radioButton8.TabIndex = 6
        Me.radioButton8.Text = UiStrings.RadioButton8Text
        Me.radioButton8.UseVisualStyleBackColor = True
        '
        'radioButton7
        '
        Me.radioButton7.AutoSize = True
        Me.radioButton7.Checked = True
        Me.radioButton7.Location = New System.Drawing.Point(18, 23)
        Me.radioButton7.Name = UiStrings.RadioButton7Name
        Me.radioButton7.Size = New System.Drawing.Size(56, 21)
        Me.radioButton7.TabIndex = 5
        Me.radioButton7.TabStop = True
        Me.radioButton7.Text = UiStrings.RadioButton7Text
        Me.radioButton7.UseVisualStyleBackColor = True
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.textBox3)
        Me.groupBox2.Controls.Add(Me.radioButton6)
        Me.groupBox2.Controls.Add(Me.radioButton5)
        Me.groupBox2.Controls.Add(Me.radioButton4)
        Me.groupBox2.Controls.Add(Me.radioButton3)
        Me.groupBox2.Location = New System.Drawing.Point(203, 59)
        Me.groupBox2.Name = UiStrings.GroupBox2Name
        Me.groupBox2.Size = New System.Drawing.Size(274, 105)
        Me.groupBox2.TabIndex = 14
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = UiStrings.GroupBox2Text
        '
        'textBox3
        '
        Me.textBox3.Enabled = False
        Me.textBox3.Location = New System.Drawing.Point(228, 22)
        Me.textBox3.MaxLength = 1
        Me.textBox3.Name = UiStrings.TextBox3Name
        Me.textBox3.Size = New System.Drawing.Size(31, 22)
        Me.textBox3.TabIndex = 9
        Me.textBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'radioButton6
        '
        Me.radioButton6.AutoSize = True
        Me.radioButton6.Location = New System.Drawing.Point(125, 23)
        Me.radioButton6.Name = UiStrings.RadioButton6Name
        Me.radioButton6.Size = New System.Drawing.Size(102, 21)
        Me.radioButton6.TabIndex = 8
        Me.radioButton6.Text = UiStrings.RadioButton6Text
        Me.radioButton6.UseVisualStyleBackColor = True
        AddHandler radioButton6.CheckedChanged, AddressOf radioButton6_CheckedChanged
        '
        'radioButton5
        '
        Me.radioButton5.AutoSize = True
        Me.radioButton5.Location = New System.Drawing.Point(18, 75)
        Me.radioButton5.Name = UiStrings.RadioButton5Name
        Me.radioButton5.Size = New System.Drawing.Size(111, 21)
        Me.radioButton5.TabIndex = 7
        Me.radioButton5.Text = UiStrings.RadioButton5Text
        Me.radioButton5.UseVisualStyleBackColor = True
        '
        'radioButton4
        '
        Me.radioButton4.AutoSize = True
        Me.radioButton4.Location = New System.Drawing.Point(18, 49)
        Me.radioButton4.Name = UiStrings.RadioButton4Name
        Me.radioButton4.Size = New System.Drawing.Size(68, 21)
        Me.radioButton4.TabIndex = 6
        Me.radioButton4.Text = UiStrings.RadioButton4Text
        Me.radioButton4.UseVisualStyleBackColor = True
        '
        'radioButton3
        '
        Me.radioButton3.AutoSize = True
        Me.radioButton3.Checked = True
        Me.radioButton3.Location = New System.Drawing.Point(18, 23)
        Me.radioButton3.Name = UiStrings.RadioButton3Name
        Me.radioButton3.Size = New System.Drawing.Size(63, 21)
        Me.radioButton3.TabIndex = 5
        Me.radioButton3.TabStop = True
        Me.radioButton3.Text = UiStrings.RadioButton3Text
        Me.radioButton3.UseVisualStyleBackColor = True
        '
        'radioButton2
        '
        Me.radioButton2.AutoSize = True
        Me.radioButton2.Location = New System.Drawing.Point(27, 98)
        Me.radioButton2.Name = UiStrings.RadioButton2Name
        Me.radioButton2.Size = New System.Drawing.Size(110, 21)
        Me.radioButton2.TabIndex = 13
        Me.radioButton2.Text = UiStrings.RadioButton2Text
        Me.radioButton2.UseVisualStyleBackColor = True
        '
        'radioButton11
        '
        Me.radioButton11.AutoSize = True
        Me.radioButton11.Checked = True
        Me.radioButton11.Location = New System.Drawing.Point(27, 67)
        Me.radioButton11.Name = UiStrings.RadioButton11Name
        Me.radioButton11.Size = New System.Drawing.Size(87, 21)
        Me.radioButton11.TabIndex = 12
        Me.radioButton11.TabStop = True
        Me.radioButton11.Text = UiStrings.RadioButton11Text
        Me.radioButton11.UseVisualStyleBackColor = True
        AddHandler radioButton11.CheckedChanged, AddressOf radioButton11_CheckedChanged
        '
        'textBox2
        '
        Me.textBox2.Location = New System.Drawing.Point(8, 27)
        Me.textBox2.Name = UiStrings.TextBox2Name
        Me.textBox2.Size = New System.Drawing.Size(679, 22)
        Me.textBox2.TabIndex = 10
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(9, 7)
        Me.label1.Name = UiStrings.Label1Name
        Me.label1.Size = New System.Drawing.Size(74, 17)
        Me.label1.TabIndex = 9
        Me.label1.Text = UiStrings.Label1Text
        '
        'button1
        '
        Me.button1.Location = New System.Drawing.Point(694, 26)
        Me.button1.Name = UiStrings.Button1Name
        Me.button1.Size = New System.Drawing.Size(30, 24)
        Me.button1.TabIndex = 11
        Me.button1.Text = UiStrings.Button1Text
        Me.button1.UseVisualStyleBackColor = True
        AddHandler button1.Click, AddressOf button1_Click
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.checkBox2)
        Me.groupBox3.Controls.Add(Me.numTextBox1)
        Me.groupBox3.Controls.Add(Me.radioButton16)
        Me.groupBox3.Controls.Add(Me.radioButton13)
        Me.groupBox3.Controls.Add(Me.radioButton12)
        Me.groupBox3.Controls.Add(Me.radioButton1)
        Me.groupBox3.Controls.Add(Me.radioButton10)
        Me.groupBox3.Location = New System.Drawing.Point(203, 176)
        Me.groupBox3.Name = UiStrings.GroupBox3Name
        Me.groupBox3.Size = New System.Drawing.Size(342, 116)
        Me.groupBox3.TabIndex = 16
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = UiStrings.GroupBox3Text
        '
        'checkBox2
        '
        Me.checkBox2.AutoSize = True
        Me.checkBox2.Checked = True
        Me.checkBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBox2.Location = New System.Drawing.Point(18, 89)
        Me.checkBox2.Name = UiStrings.CheckBox2Name
        Me.checkBox2.Size = New System.Drawing.Size(171, 21)
        Me.checkBox2.TabIndex = 18
        Me.checkBox2.Text = UiStrings.CheckBox2Text
        Me.checkBox2.UseVisualStyleBackColor = True
        '
        'numTextBox1
        '
        Me.numTextBox1.Enabled = False
        Me.numTextBox1.Location = New System.Drawing.Point(294, 58)
        Me.numTextBox1.Name = UiStrings.NumTextBox1Name
        Me.numTextBox1.Size = New System.Drawing.Size(37, 22)
        Me.numTextBox1.TabIndex = 12
        '
        'radioButton16
        '
        Me.radioButton16.AutoSize = True
        Me.radioButton16.Location = New System.Drawing.Point(192, 58)
        Me.radioButton16.Name = UiStrings.RadioButton16Name
        Me.radioButton16.Size = New System.Drawing.Size(99, 21)
        Me.radioButton16.TabIndex = 11
        Me.radioButton16.Text = UiStrings.RadioButton16Text
        Me.radioButton16.UseVisualStyleBackColor = True
        AddHandler radioButton16.CheckedChanged, AddressOf radioButton16_CheckedChanged
        '
        'radioButton13
        '
        Me.radioButton13.AutoSize = True
        Me.radioButton13.Location = New System.Drawing.Point(114, 58)
        Me.radioButton13.Name = UiStrings.RadioButton13Name
        Me.radioButton13.Size = New System.Drawing.Size(62, 21)
        Me.radioButton13.TabIndex = 9
        Me.radioButton13.Text = UiStrings.RadioButton13Text
        Me.radioButton13.UseVisualStyleBackColor = True
        AddHandler radioButton13.CheckedChanged, AddressOf radioButton13_CheckedChanged
        '
        'radioButton12
        '
        Me.radioButton12.AutoSize = True
        Me.radioButton12.Location = New System.Drawing.Point(114, 28)
        Me.radioButton12.Name = UiStrings.RadioButton12Name
        Me.radioButton12.Size = New System.Drawing.Size(177, 21)
        Me.radioButton12.TabIndex = 8
        Me.radioButton12.Text = UiStrings.RadioButton12Text
        Me.radioButton12.UseVisualStyleBackColor = True
        '
        'radioButton1
        '
        Me.radioButton1.AutoSize = True
        Me.radioButton1.Location = New System.Drawing.Point(18, 58)
        Me.radioButton1.Name = UiStrings.RadioButton1Name
        Me.radioButton1.Size = New System.Drawing.Size(77, 21)
        Me.radioButton1.TabIndex = 7
        Me.radioButton1.Text = UiStrings.RadioButton1Text
        Me.radioButton1.UseVisualStyleBackColor = True
        '
        'radioButton10
        '
        Me.radioButton10.AutoSize = True
        Me.radioButton10.Checked = True
        Me.radioButton10.Location = New System.Drawing.Point(18, 28)
        Me.radioButton10.Name = UiStrings.RadioButton10Name
        Me.radioButton10.Size = New System.Drawing.Size(69, 21)
        Me.radioButton10.TabIndex = 6
        Me.radioButton10.TabStop = True
        Me.radioButton10.Text = UiStrings.RadioButton10Text
        Me.radioButton10.UseVisualStyleBackColor = True
        '
        'checkBox1
        '
        Me.checkBox1.AutoSize = True
        Me.checkBox1.Location = New System.Drawing.Point(12, 307)
        Me.checkBox1.Name = UiStrings.CheckBox1Name
        Me.checkBox1.Size = New System.Drawing.Size(191, 21)
        Me.checkBox1.TabIndex = 17
        Me.checkBox1.Text = UiStrings.CheckBox1Text
        Me.checkBox1.UseVisualStyleBackColor = True
        Me.checkBox1.Visible = False
        AddHandler checkBox1.CheckedChanged, AddressOf checkBox1_CheckedChanged
        '
        'textBox1
        '
        Me.textBox1.Enabled = False
        Me.textBox1.Location = New System.Drawing.Point(209, 306)
        Me.textBox1.Name = UiStrings.TextBox1Name
        Me.textBox1.Size = New System.Drawing.Size(42, 22)
        Me.textBox1.TabIndex = 18
        Me.textBox1.Text = UiStrings.TextBox1Text
        Me.textBox1.Visible = False
        '
        'ExportStep1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0F, 16.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.textBox1)
        Me.Controls.Add(Me.checkBox1)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.radioButton2)
        Me.Controls.Add(Me.radioButton11)
        Me.Controls.Add(Me.textBox2)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.button1)
        Me.Name = UiStrings.ExportStep1Name
        Me.NextStep = UiStrings.ExportStep1NextStep
        Me.Size = New System.Drawing.Size(747, 340)
        Me.StepDescription = UiStrings.ExportStep1StepDescription
        Me.StepTitle = UiStrings.ExportStep1StepTitle
        AddHandler ShowStep, AddressOf ExportStep1_ShowStep
        AddHandler ValidateStep, AddressOf ExportStep1_ValidateStep
        '
        'ExportStep1
        '
        Me.Controls.SetChildIndex(Me.Description, 0)
        Me.Controls.SetChildIndex(Me.button1, 0)
        Me.Controls.SetChildIndex(Me.label1, 0)
        Me.Controls.SetChildIndex(Me.textBox2, 0)
        Me.Controls.SetChildIndex(Me.radioButton11, 0)
        Me.Controls.SetChildIndex(Me.radioButton2, 0)
        Me.Controls.SetChildIndex(Me.groupBox2, 0)
        Me.Controls.SetChildIndex(Me.groupBox1, 0)
        Me.Controls.SetChildIndex(Me.groupBox3, 0)
        Me.Controls.SetChildIndex(Me.checkBox1, 0)
        Me.Controls.SetChildIndex(Me.textBox1, 0)
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
