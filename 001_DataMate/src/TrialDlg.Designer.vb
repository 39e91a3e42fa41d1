<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrialDlg
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.m_okBtn = New System.Windows.Forms.Button
      Me.m_titleLbl = New System.Windows.Forms.Label
      Me.m_buyNowLink = New System.Windows.Forms.LinkLabel
      Me.m_nagTextBox = New System.Windows.Forms.TextBox
      Me.m_viewButton = New System.Windows.Forms.Button
      Me.SuspendLayout()
      '
      'm_okBtn
      '
      Me.m_okBtn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.m_okBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.m_okBtn.Location = New System.Drawing.Point(345, 421)
      Me.m_okBtn.Name = "m_okBtn"
      Me.m_okBtn.Size = New System.Drawing.Size(117, 55)
      Me.m_okBtn.TabIndex = 0
      Me.m_okBtn.Text = "&OK"
      Me.m_okBtn.UseVisualStyleBackColor = True
      '
      'm_titleLbl
      '
      Me.m_titleLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.m_titleLbl.ForeColor = System.Drawing.Color.Maroon
      Me.m_titleLbl.Location = New System.Drawing.Point(12, 9)
      Me.m_titleLbl.Name = "m_titleLbl"
      Me.m_titleLbl.Size = New System.Drawing.Size(463, 53)
      Me.m_titleLbl.TabIndex = 2
      Me.m_titleLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'm_buyNowLink
      '
      Me.m_buyNowLink.Anchor = System.Windows.Forms.AnchorStyles.Bottom
      Me.m_buyNowLink.AutoSize = True
      Me.m_buyNowLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.m_buyNowLink.LinkColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
      Me.m_buyNowLink.Location = New System.Drawing.Point(22, 433)
      Me.m_buyNowLink.Name = "m_buyNowLink"
      Me.m_buyNowLink.Size = New System.Drawing.Size(166, 29)
      Me.m_buyNowLink.TabIndex = 6
      Me.m_buyNowLink.TabStop = True
      Me.m_buyNowLink.Tag = ""
      Me.m_buyNowLink.Text = "Buy Now Link"
      AddHandler Me.m_buyNowLink.LinkClicked, AddressOf Me.OnBuyNowClicked
      '
      'm_nagTextBox
      '
      Me.m_nagTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
      Me.m_nagTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.m_nagTextBox.Location = New System.Drawing.Point(16, 65)
      Me.m_nagTextBox.Multiline = True
      Me.m_nagTextBox.Name = "m_nagTextBox"
      Me.m_nagTextBox.ReadOnly = True
      Me.m_nagTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.m_nagTextBox.Size = New System.Drawing.Size(459, 338)
      Me.m_nagTextBox.TabIndex = 8
      '
      'm_viewButton
      '
      Me.m_viewButton.Location = New System.Drawing.Point(206, 433)
      Me.m_viewButton.Name = "m_viewButton"
      Me.m_viewButton.Size = New System.Drawing.Size(123, 31)
      Me.m_viewButton.TabIndex = 10
      Me.m_viewButton.Text = "View EULA..."
      Me.m_viewButton.UseVisualStyleBackColor = True
      AddHandler Me.m_viewButton.Click, AddressOf Me.m_viewButton_Click
      '
      'TrialDlg
      '
      Me.AcceptButton = Me.m_okBtn
      Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.CancelButton = Me.m_okBtn
      Me.ClientSize = New System.Drawing.Size(487, 488)
      Me.Controls.Add(Me.m_viewButton)
      Me.Controls.Add(Me.m_nagTextBox)
      Me.Controls.Add(Me.m_buyNowLink)
      Me.Controls.Add(Me.m_titleLbl)
      Me.Controls.Add(Me.m_okBtn)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "TrialDlg"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "Eval Software Nag"
      AddHandler Me.Load, AddressOf Me.OnLoad
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Private m_okBtn As System.Windows.Forms.Button
   Private m_titleLbl As System.Windows.Forms.Label
   Private m_buyNowLink As System.Windows.Forms.LinkLabel
   Private m_nagTextBox As System.Windows.Forms.TextBox
   Private m_viewButton As System.Windows.Forms.Button

End Class
