<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectConnectionDlg
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.lblConns = New System.Windows.Forms.Label()
        Me.lstConns = New System.Windows.Forms.ListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblConns
        '
        Me.lblConns.AutoSize = True
        Me.lblConns.Location = New System.Drawing.Point(12, 12)
        Me.lblConns.Name = "lblConns"
        Me.lblConns.Text = "Copy into the connection:"
        '
        'lstConns
        '
        Me.lstConns.Location = New System.Drawing.Point(12, 32)
        Me.lstConns.Name = "lstConns"
        Me.lstConns.Size = New System.Drawing.Size(306, 134)
        Me.lstConns.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(162, 176)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(243, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'SelectConnectionDlg
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(330, 211)
        Me.Controls.Add(Me.lblConns)
        Me.Controls.Add(Me.lstConns)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectConnectionDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Target Connection"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private lblConns As System.Windows.Forms.Label
    Private WithEvents lstConns As System.Windows.Forms.ListBox
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private btnCancel As System.Windows.Forms.Button
End Class
