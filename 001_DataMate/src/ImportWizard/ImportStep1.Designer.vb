Namespace ImportWizard
Partial Class ImportStep1

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not Me.components Is Nothing Then
            Me.components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor. 
    ''' </summary> 
    Private Sub InitializeComponent()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.rdoDelimited = New System.Windows.Forms.RadioButton()
        Me.rdoFixedLength = New System.Windows.Forms.RadioButton()
        Me.textData = New System.Windows.Forms.RichTextBox()
        Me.grpColumnQuote = New System.Windows.Forms.GroupBox()
        Me.txtQuoteChar = New System.Windows.Forms.TextBox()
        Me.rdoQuoteOther = New System.Windows.Forms.RadioButton()
        Me.rdoQuoteSingle = New System.Windows.Forms.RadioButton()
        Me.rdoQuoteDouble = New System.Windows.Forms.RadioButton()
        Me.rdoQuoteNone = New System.Windows.Forms.RadioButton()
        Me.grpDelimChar = New System.Windows.Forms.GroupBox()
        Me.txtDelimChar = New System.Windows.Forms.TextBox()
        Me.rdoDelimOther = New System.Windows.Forms.RadioButton()
        Me.rdoDelimComma = New System.Windows.Forms.RadioButton()
        Me.rdoDelimTab = New System.Windows.Forms.RadioButton()
        Me.lblSkipLean = New System.Windows.Forms.Label()
        Me.numSkipLines = New System.Windows.Forms.NumericUpDown()
        Me.grpColumnQuote.SuspendLayout()
        Me.grpDelimChar.SuspendLayout()
        CType(Me.numSkipLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(229, -4)
        Me.Description.Size = New System.Drawing.Size(257, 31)
        Me.Description.Text = ImportText.ImportStep1_Description
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(9, 7)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(73, 17)
        Me.lblFileName.TabIndex = 1
        Me.lblFileName.Text = "File Name:"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(8, 27)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(679, 22)
        Me.txtFileName.TabIndex = 2
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Location = New System.Drawing.Point(694, 26)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(30, 24)
        Me.btnSelectFile.TabIndex = 3
        Me.btnSelectFile.Text = "..."
        Me.btnSelectFile.UseVisualStyleBackColor = True
        AddHandler Me.btnSelectFile.Click, AddressOf Me.btnSelectFile_Click
        '
        'rdoDelimited
        '
        Me.rdoDelimited.AutoSize = True
        Me.rdoDelimited.Checked = True
        Me.rdoDelimited.Location = New System.Drawing.Point(27, 67)
        Me.rdoDelimited.Name = "rdoDelimited"
        Me.rdoDelimited.Size = New System.Drawing.Size(87, 21)
        Me.rdoDelimited.TabIndex = 4
        Me.rdoDelimited.TabStop = True
        Me.rdoDelimited.Text = "Delimited"
        Me.rdoDelimited.UseVisualStyleBackColor = True
        '
        'rdoFixedLength
        '
        Me.rdoFixedLength.AutoSize = True
        Me.rdoFixedLength.Location = New System.Drawing.Point(27, 94)
        Me.rdoFixedLength.Name = "rdoFixedLength"
        Me.rdoFixedLength.Size = New System.Drawing.Size(110, 21)
        Me.rdoFixedLength.TabIndex = 5
        Me.rdoFixedLength.Text = "Fixed Length"
        Me.rdoFixedLength.UseVisualStyleBackColor = True
        AddHandler Me.rdoFixedLength.CheckedChanged, AddressOf Me.rdoFixedLength_CheckedChanged
        '
        'textData
        '
        Me.textData.BackColor = System.Drawing.SystemColors.Window
        Me.textData.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textData.Location = New System.Drawing.Point(8, 166)
        Me.textData.Name = "textData"
        Me.textData.ReadOnly = True
        Me.textData.Size = New System.Drawing.Size(715, 136)
        Me.textData.TabIndex = 6
        Me.textData.Text = ""
        Me.textData.WordWrap = False
        '
        'grpColumnQuote
        '
        Me.grpColumnQuote.Controls.Add(Me.txtQuoteChar)
        Me.grpColumnQuote.Controls.Add(Me.rdoQuoteOther)
        Me.grpColumnQuote.Controls.Add(Me.rdoQuoteSingle)
        Me.grpColumnQuote.Controls.Add(Me.rdoQuoteDouble)
        Me.grpColumnQuote.Controls.Add(Me.rdoQuoteNone)
        Me.grpColumnQuote.Location = New System.Drawing.Point(203, 59)
        Me.grpColumnQuote.Name = "grpColumnQuote"
        Me.grpColumnQuote.Size = New System.Drawing.Size(233, 102)
        Me.grpColumnQuote.TabIndex = 7
        Me.grpColumnQuote.TabStop = False
        Me.grpColumnQuote.Text = "Columns are Quoted:"
        '
        'txtQuoteChar
        '
        Me.txtQuoteChar.Enabled = False
        Me.txtQuoteChar.Location = New System.Drawing.Point(147, 49)
        Me.txtQuoteChar.MaxLength = 1
        Me.txtQuoteChar.Name = "txtQuoteChar"
        Me.txtQuoteChar.Size = New System.Drawing.Size(31, 22)
        Me.txtQuoteChar.TabIndex = 9
        Me.txtQuoteChar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rdoQuoteOther
        '
        Me.rdoQuoteOther.AutoSize = True
        Me.rdoQuoteOther.Location = New System.Drawing.Point(125, 23)
        Me.rdoQuoteOther.Name = "rdoQuoteOther"
        Me.rdoQuoteOther.Size = New System.Drawing.Size(102, 21)
        Me.rdoQuoteOther.TabIndex = 8
        Me.rdoQuoteOther.Text = "Char Other:"
        Me.rdoQuoteOther.UseVisualStyleBackColor = True
        AddHandler Me.rdoQuoteOther.CheckedChanged, AddressOf Me.rdoQuoteOther_CheckedChanged
        '
        'rdoQuoteSingle
        '
        Me.rdoQuoteSingle.AutoSize = True
        Me.rdoQuoteSingle.Location = New System.Drawing.Point(18, 75)
        Me.rdoQuoteSingle.Name = "rdoQuoteSingle"
        Me.rdoQuoteSingle.Size = New System.Drawing.Size(111, 21)
        Me.rdoQuoteSingle.TabIndex = 7
        Me.rdoQuoteSingle.Text = "Single Quotes"
        Me.rdoQuoteSingle.UseVisualStyleBackColor = True
        '
        'rdoQuoteDouble
        '
        Me.rdoQuoteDouble.AutoSize = True
        Me.rdoQuoteDouble.Location = New System.Drawing.Point(18, 49)
        Me.rdoQuoteDouble.Name = "rdoQuoteDouble"
        Me.rdoQuoteDouble.Size = New System.Drawing.Size(68, 21)
        Me.rdoQuoteDouble.TabIndex = 6
        Me.rdoQuoteDouble.Text = "<""''>"
        Me.rdoQuoteDouble.UseVisualStyleBackColor = True
        '
        'rdoQuoteNone
        '
        Me.rdoQuoteNone.AutoSize = True
        Me.rdoQuoteNone.Checked = True
        Me.rdoQuoteNone.Location = New System.Drawing.Point(18, 23)
        Me.rdoQuoteNone.Name = "rdoQuoteNone"
        Me.rdoQuoteNone.Size = New System.Drawing.Size(63, 21)
        Me.rdoQuoteNone.TabIndex = 5
        Me.rdoQuoteNone.TabStop = True
        Me.rdoQuoteNone.Text = "None"
        Me.rdoQuoteNone.UseVisualStyleBackColor = True
        '
        'grpDelimChar
        '
        Me.grpDelimChar.Controls.Add(Me.txtDelimChar)
        Me.grpDelimChar.Controls.Add(Me.rdoDelimOther)
        Me.grpDelimChar.Controls.Add(Me.rdoDelimComma)
        Me.grpDelimChar.Controls.Add(Me.rdoDelimTab)
        Me.grpDelimChar.Location = New System.Drawing.Point(451, 60)
        Me.grpDelimChar.Name = "grpDelimChar"
        Me.grpDelimChar.Size = New System.Drawing.Size(233, 80)
        Me.grpDelimChar.TabIndex = 8
        Me.grpDelimChar.TabStop = False
        Me.grpDelimChar.Text = "Delimeter Character:"
        '
        'txtDelimChar
        '
        Me.txtDelimChar.Enabled = False
        Me.txtDelimChar.Location = New System.Drawing.Point(147, 49)
        Me.txtDelimChar.MaxLength = 1
        Me.txtDelimChar.Name = "txtDelimChar"
        Me.txtDelimChar.Size = New System.Drawing.Size(31, 22)
        Me.txtDelimChar.TabIndex = 9
        Me.txtDelimChar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rdoDelimOther
        '
        Me.rdoDelimOther.AutoSize = True
        Me.rdoDelimOther.Location = New System.Drawing.Point(125, 23)
        Me.rdoDelimOther.Name = "rdoDelimOther"
        Me.rdoDelimOther.Size = New System.Drawing.Size(98, 21)
        Me.rdoDelimOther.TabIndex = 8
        Me.rdoDelimOther.Text = "Char Other"
        Me.rdoDelimOther.UseVisualStyleBackColor = True
        AddHandler Me.rdoDelimOther.CheckedChanged, AddressOf Me.rdoDelimOther_CheckedChanged
        '
        'rdoDelimComma
        '
        Me.rdoDelimComma.AutoSize = True
        Me.rdoDelimComma.Location = New System.Drawing.Point(18, 49)
        Me.rdoDelimComma.Name = "rdoDelimComma"
        Me.rdoDelimComma.Size = New System.Drawing.Size(76, 21)
        Me.rdoDelimComma.TabIndex = 6
        Me.rdoDelimComma.Text = "Comma"
        Me.rdoDelimComma.UseVisualStyleBackColor = True
        '
        'rdoDelimTab
        '
        Me.rdoDelimTab.AutoSize = True
        Me.rdoDelimTab.Checked = True
        Me.rdoDelimTab.Location = New System.Drawing.Point(18, 23)
        Me.rdoDelimTab.Name = "rdoDelimTab"
        Me.rdoDelimTab.Size = New System.Drawing.Size(56, 21)
        Me.rdoDelimTab.TabIndex = 5
        Me.rdoDelimTab.TabStop = True
        Me.rdoDelimTab.Text = "Tab"
        Me.rdoDelimTab.UseVisualStyleBackColor = True
        '
        'lblSkipLean
        '
        Me.lblSkipLean.AutoSize = True
        Me.lblSkipLean.Location = New System.Drawing.Point(67, 132)
        Me.lblSkipLean.Name = "lblSkipLean"
        Me.lblSkipLean.Size = New System.Drawing.Size(73, 17)
        Me.lblSkipLean.TabIndex = 15
        Me.lblSkipLean.Text = "Skip Rows"
        '
        'numSkipLines
        '
        Me.numSkipLines.Location = New System.Drawing.Point(27, 130)
        Me.numSkipLines.Name = "numSkipLines"
        Me.numSkipLines.Size = New System.Drawing.Size(37, 22)
        Me.numSkipLines.TabIndex = 14
        '
        'ImportStep1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblSkipLean)
        Me.Controls.Add(Me.numSkipLines)
        Me.Controls.Add(Me.grpDelimChar)
        Me.Controls.Add(Me.grpColumnQuote)
        Me.Controls.Add(Me.textData)
        Me.Controls.Add(Me.rdoFixedLength)
        Me.Controls.Add(Me.rdoDelimited)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.btnSelectFile)
        Me.Name = "ImportStep1"
        Me.NextStep = ImportStep2.STEP_KEY
        Me.Size = New System.Drawing.Size(747, 340)
        Me.StepDescription = ImportText.ImportStep1_Warning
        Me.StepTitle = ImportText.ImportStep1_Title
        AddHandler Me.ValidateStep, AddressOf Me.ImportStep1_ValidateStep
        Me.Controls.SetChildIndex(Me.btnSelectFile, 0)
        Me.Controls.SetChildIndex(Me.lblFileName, 0)
        Me.Controls.SetChildIndex(Me.txtFileName, 0)
        Me.Controls.SetChildIndex(Me.rdoDelimited, 0)
        Me.Controls.SetChildIndex(Me.rdoFixedLength, 0)
        Me.Controls.SetChildIndex(Me.textData, 0)
        Me.Controls.SetChildIndex(Me.grpColumnQuote, 0)
        Me.Controls.SetChildIndex(Me.Description, 0)
        Me.Controls.SetChildIndex(Me.grpDelimChar, 0)
        Me.Controls.SetChildIndex(Me.numSkipLines, 0)
        Me.Controls.SetChildIndex(Me.lblSkipLean, 0)
        Me.grpColumnQuote.ResumeLayout(False)
        Me.grpColumnQuote.PerformLayout()
        Me.grpDelimChar.ResumeLayout(False)
        Me.grpDelimChar.PerformLayout()
        CType(Me.numSkipLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private lblFileName As System.Windows.Forms.Label
    Private txtFileName As System.Windows.Forms.TextBox
    Private btnSelectFile As System.Windows.Forms.Button
    Private rdoDelimited As System.Windows.Forms.RadioButton
    Private rdoFixedLength As System.Windows.Forms.RadioButton
    Private textData As System.Windows.Forms.RichTextBox
    Private grpColumnQuote As System.Windows.Forms.GroupBox
    Private txtQuoteChar As System.Windows.Forms.TextBox
    Private rdoQuoteOther As System.Windows.Forms.RadioButton
    Private rdoQuoteSingle As System.Windows.Forms.RadioButton
    Private rdoQuoteDouble As System.Windows.Forms.RadioButton
    Private rdoQuoteNone As System.Windows.Forms.RadioButton
    Private grpDelimChar As System.Windows.Forms.GroupBox
    Private txtDelimChar As System.Windows.Forms.TextBox
    Private rdoDelimOther As System.Windows.Forms.RadioButton
    Private rdoDelimComma As System.Windows.Forms.RadioButton
    Private rdoDelimTab As System.Windows.Forms.RadioButton
    Private lblSkipLean As System.Windows.Forms.Label
    Private numSkipLines As System.Windows.Forms.NumericUpDown

End Class
End Namespace
