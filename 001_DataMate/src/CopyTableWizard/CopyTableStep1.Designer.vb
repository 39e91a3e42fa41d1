Option Strict On
#Region " Imports "

Imports TSWizards

#End Region

Namespace CopyTableWizard
	Partial Friend Class CopyTableStep1

#Region " Dispose "

		' Overrides dispose to clean up the component list.
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

#End Region


#Region " Windows Form Designer generated code "

		' Is the Windows Form Designer is Required
		Private components As System.ComponentModel.IContainer

		' NOTE: The following procedure is required by the Windows Form Designer
		' It can be modified using the Windows Form Designer.  
		' Do not modify it using the code editor.
		Private Sub InitializeComponent()
			Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CopyTableStep1))
			Me.ListBoxLeft = New System.Windows.Forms.ListBox()
			Me.LabelLeft = New System.Windows.Forms.Label()
			Me.ButtonLeftToRight = New System.Windows.Forms.Button()
			Me.ButtonAllLeftToRight = New System.Windows.Forms.Button()
			Me.ButtonRightToLeft = New System.Windows.Forms.Button()
			Me.ButtonAllRightToLeft = New System.Windows.Forms.Button()
			Me.LabelRight = New System.Windows.Forms.Label()
			Me.ListBoxRight = New System.Windows.Forms.ListBox()
			Me.LabelSrcTable = New System.Windows.Forms.Label()
			Me.LabelStepTitle = New System.Windows.Forms.Label()
			Me.SuspendLayout()
			' 
			' Description
			' 
			Me.Description.Location = New System.Drawing.Point(237, 0)
			Me.Description.Size = New System.Drawing.Size(344, 23)
			Me.Description.Text = My.Resources.CopyTableStep1Desc
			' 
			' ListBoxLeft
			' 
			Me.ListBoxLeft.FormattingEnabled = True
			Me.ListBoxLeft.ItemHeight = 16
			Me.ListBoxLeft.Location = New System.Drawing.Point(9, 77)
			Me.ListBoxLeft.Name = "ListBoxLeft"
			Me.ListBoxLeft.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
			Me.ListBoxLeft.Size = New System.Drawing.Size(164, 228)
			Me.ListBoxLeft.Sorted = True
			Me.ListBoxLeft.TabIndex = 3
			AddHandler Me.ListBoxLeft.DoubleClick, New System.EventHandler(AddressOf Me.ListBoxLeft_DoubleClick)
			' 
			' LabelLeft
			' 
			Me.LabelLeft.AutoSize = True
			Me.LabelLeft.Location = New System.Drawing.Point(6, 57)
			Me.LabelLeft.Name = "LabelLeft"
			Me.LabelLeft.Size = New System.Drawing.Size(123, 17)
			Me.LabelLeft.TabIndex = 4
			Me.LabelLeft.Text = My.Resources.CopyTableStep1Names
			' 
			' ButtonLeftToRight
			' 
			Me.ButtonLeftToRight.Image = CType(resources.GetObject("ButtonLeftToRight.Image"), System.Drawing.Image)
			Me.ButtonLeftToRight.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.ButtonLeftToRight.Location = New System.Drawing.Point(191, 95)
			Me.ButtonLeftToRight.Name = "ButtonLeftToRight"
			Me.ButtonLeftToRight.Size = New System.Drawing.Size(100, 28)
			Me.ButtonLeftToRight.TabIndex = 6
			Me.ButtonLeftToRight.Text = "Add"
			Me.ButtonLeftToRight.UseVisualStyleBackColor = True
			AddHandler Me.ButtonLeftToRight.Click, New System.EventHandler(AddressOf Me.ButtonLeftToRight_Click)
			' 
			' ButtonAllLeftToRight
			' 
			Me.ButtonAllLeftToRight.Image = CType(resources.GetObject("ButtonAllLeftToRight.Image"), System.Drawing.Image)
			Me.ButtonAllLeftToRight.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
			Me.ButtonAllLeftToRight.Location = New System.Drawing.Point(191, 129)
			Me.ButtonAllLeftToRight.Name = "ButtonAllLeftToRight"
			Me.ButtonAllLeftToRight.Size = New System.Drawing.Size(100, 28)
			Me.ButtonAllLeftToRight.TabIndex = 7
			Me.ButtonAllLeftToRight.Text = "Add All"
			Me.ButtonAllLeftToRight.UseVisualStyleBackColor = True
			AddHandler Me.ButtonAllLeftToRight.Click, New System.EventHandler(AddressOf Me.ButtonAllLeftToRight_Click)
			' 
			' ButtonRightToLeft
			' 
			Me.ButtonRightToLeft.Image = CType(resources.GetObject("ButtonRightToLeft.Image"), System.Drawing.Image)
			Me.ButtonRightToLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.ButtonRightToLeft.Location = New System.Drawing.Point(191, 172)
			Me.ButtonRightToLeft.Name = "ButtonRightToLeft"
			Me.ButtonRightToLeft.Size = New System.Drawing.Size(100, 28)
			Me.ButtonRightToLeft.TabIndex = 8
			Me.ButtonRightToLeft.Text = "Remove"
			Me.ButtonRightToLeft.UseVisualStyleBackColor = True
			AddHandler Me.ButtonRightToLeft.Click, New System.EventHandler(AddressOf Me.ButtonRightToLeft_Click)
			' 
			' ButtonAllRightToLeft
			' 
			Me.ButtonAllRightToLeft.Image = CType(resources.GetObject("ButtonAllRightToLeft.Image"), System.Drawing.Image)
			Me.ButtonAllRightToLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
			Me.ButtonAllRightToLeft.Location = New System.Drawing.Point(191, 206)
			Me.ButtonAllRightToLeft.Name = "ButtonAllRightToLeft"
			Me.ButtonAllRightToLeft.Size = New System.Drawing.Size(100, 28)
			Me.ButtonAllRightToLeft.TabIndex = 9
			Me.ButtonAllRightToLeft.Text = "Remove All"
			Me.ButtonAllRightToLeft.UseVisualStyleBackColor = True
			AddHandler Me.ButtonAllRightToLeft.Click, New System.EventHandler(AddressOf Me.ButtonAllRightToLeft_Click)
			' 
			' LabelRight
			' 
			Me.LabelRight.AutoSize = True
			Me.LabelRight.Location = New System.Drawing.Point(304, 57)
			Me.LabelRight.Name = "LabelRight"
			Me.LabelRight.Size = New System.Drawing.Size(121, 17)
			Me.LabelRight.TabIndex = 11
			Me.LabelRight.Text = My.Resources.CopyTableStep1Select
			' 
			' ListBoxRight
			' 
			Me.ListBoxRight.FormattingEnabled = True
			Me.ListBoxRight.ItemHeight = 16
			Me.ListBoxRight.Location = New System.Drawing.Point(307, 77)
			Me.ListBoxRight.Name = "ListBoxRight"
			Me.ListBoxRight.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
			Me.ListBoxRight.Size = New System.Drawing.Size(175, 228)
			Me.ListBoxRight.Sorted = True
			Me.ListBoxRight.TabIndex = 10
			AddHandler Me.ListBoxRight.DoubleClick, New System.EventHandler(AddressOf Me.ListBoxRight_DoubleClick)
			' 
			' LabelSrcTable
			' 
			Me.LabelSrcTable.Font = New System.Drawing.Font(My.Resources.FontLabel, 10.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
			Me.LabelSrcTable.Location = New System.Drawing.Point(7, 31)
			Me.LabelSrcTable.Name = "LabelSrcTable"
			Me.LabelSrcTable.Size = New System.Drawing.Size(178, 24)
			Me.LabelSrcTable.TabIndex = 21
			Me.LabelSrcTable.Text = "Table1"
			' 
			' LabelStepTitle
			' 
			Me.LabelStepTitle.AutoSize = True
			Me.LabelStepTitle.Font = New System.Drawing.Font(My.Resources.FontLabel, 9.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
			Me.LabelStepTitle.Location = New System.Drawing.Point(7, 11)
			Me.LabelStepTitle.Name = "LabelStepTitle"
			Me.LabelStepTitle.Size = New System.Drawing.Size(84, 18)
			Me.LabelStepTitle.TabIndex = 20
			Me.LabelStepTitle.Text = My.Resources.CopyTableStep1Src
			' 
			' CopyTableStep1
			' 
			Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0F, 16.0F)
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
			Me.Controls.Add(Me.LabelSrcTable)
			Me.Controls.Add(Me.LabelStepTitle)
			Me.Controls.Add(Me.LabelRight)
			Me.Controls.Add(Me.ListBoxRight)
			Me.Controls.Add(Me.ButtonAllRightToLeft)
			Me.Controls.Add(Me.ButtonRightToLeft)
			Me.Controls.Add(Me.ButtonAllLeftToRight)
			Me.Controls.Add(Me.ButtonLeftToRight)
			Me.Controls.Add(Me.LabelLeft)
			Me.Controls.Add(Me.ListBoxLeft)
			Me.Name = "CopyTableStep1"
			Me.NextStep = "Step2"
			Me.Size = New System.Drawing.Size(743, 336)
			Me.StepDescription = "Select the Table Fields to be Copied."
			Me.StepTitle = "Columns to Copy"
			AddHandler Me.ShowStep, New TSWizards.ShowStepEventHandler(AddressOf Me.CopyTableStep1_ShowStep)
			AddHandler Me.ResetStep, New System.EventHandler(AddressOf Me.CopyTableStep1_ResetStep)
			AddHandler Me.ValidateStep, New System.ComponentModel.CancelEventHandler(AddressOf Me.CopyTableStep1_ValidateStep)
			Me.Controls.SetChildIndex(Me.ListBoxLeft, 0)
			Me.Controls.SetChildIndex(Me.Description, 0)
			Me.Controls.SetChildIndex(Me.LabelLeft, 0)
			Me.Controls.SetChildIndex(Me.ButtonLeftToRight, 0)
			Me.Controls.SetChildIndex(Me.ButtonAllLeftToRight, 0)
			Me.Controls.SetChildIndex(Me.ButtonRightToLeft, 0)
			Me.Controls.SetChildIndex(Me.ButtonAllRightToLeft, 0)
			Me.Controls.SetChildIndex(Me.ListBoxRight, 0)
			Me.Controls.SetChildIndex(Me.LabelRight, 0)
			Me.Controls.SetChildIndex(Me.LabelStepTitle, 0)
			Me.Controls.SetChildIndex(Me.LabelSrcTable, 0)
			Me.ResumeLayout(False)
			Me.PerformLayout()

		End Sub

#End Region


#Region " Controls "

		Private ListBoxLeft As System.Windows.Forms.ListBox						' Available Column List
		Private LabelLeft As System.Windows.Forms.Label
		Private ButtonLeftToRight As System.Windows.Forms.Button					' Add Column
		Private ButtonAllLeftToRight As System.Windows.Forms.Button				' Add All
		Private ButtonRightToLeft As System.Windows.Forms.Button					' Remove Column
		Private ButtonAllRightToLeft As System.Windows.Forms.Button				' Remove All
		Private LabelRight As System.Windows.Forms.Label
		Private ListBoxRight As System.Windows.Forms.ListBox						' Selected Column List
		Private LabelSrcTable As System.Windows.Forms.Label						' (Source Table)
		Private LabelStepTitle As System.Windows.Forms.Label

#End Region

	End Class
End Namespace
