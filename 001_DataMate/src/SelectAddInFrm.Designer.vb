<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectAddInFrm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.lblAssembly = New System.Windows.Forms.Label()
        Me.txtAssembly = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.lblClasses = New System.Windows.Forms.Label()
        Me.lstClasses = New System.Windows.Forms.ListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAssembly
        '
        Me.lblAssembly.AutoSize = True
        Me.lblAssembly.Location = New System.Drawing.Point(12, 12)
        Me.lblAssembly.Name = "lblAssembly"
        Me.lblAssembly.Text = "Add-in assembly:"
        '
        'txtAssembly
        '
        Me.txtAssembly.Location = New System.Drawing.Point(12, 32)
        Me.txtAssembly.Name = "txtAssembly"
        Me.txtAssembly.Size = New System.Drawing.Size(300, 20)
        Me.txtAssembly.TabIndex = 0
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(318, 30)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "..."
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(354, 30)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(60, 23)
        Me.btnLoad.TabIndex = 2
        Me.btnLoad.Text = "Load"
        '
        'lblClasses
        '
        Me.lblClasses.AutoSize = True
        Me.lblClasses.Location = New System.Drawing.Point(12, 62)
        Me.lblClasses.Name = "lblClasses"
        Me.lblClasses.Text = "Views in the assembly:"
        '
        'lstClasses
        '
        Me.lstClasses.Location = New System.Drawing.Point(12, 82)
        Me.lstClasses.Name = "lstClasses"
        Me.lstClasses.Size = New System.Drawing.Size(402, 121)
        Me.lstClasses.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(258, 214)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(339, 214)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'SelectAddInFrm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(426, 249)
        Me.Controls.Add(Me.lblAssembly)
        Me.Controls.Add(Me.txtAssembly)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.lblClasses)
        Me.Controls.Add(Me.lstClasses)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectAddInFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load Custom Component"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private lblAssembly As System.Windows.Forms.Label
    Private txtAssembly As System.Windows.Forms.TextBox
    Private WithEvents btnBrowse As System.Windows.Forms.Button
    Private WithEvents btnLoad As System.Windows.Forms.Button
    Private lblClasses As System.Windows.Forms.Label
    Private lstClasses As System.Windows.Forms.ListBox
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private btnCancel As System.Windows.Forms.Button
End Class
