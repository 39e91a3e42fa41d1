<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.DbView = New DbView()
        Me.ctxTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSqlWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxTree.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(384, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConnect, Me.mnuWebConnect, Me.mnuSep1, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuConnect
        '
        Me.mnuConnect.Name = "mnuConnect"
        Me.mnuConnect.Text = "&Connect..."
        '
        'mnuWebConnect
        '
        Me.mnuWebConnect.Name = "mnuWebConnect"
        Me.mnuWebConnect.Text = "&Web Connect..."
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "E&xit"
        '
        'DbView
        '
        Me.DbView.ContextMenuStrip = Me.ctxTree
        Me.DbView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbView.Location = New System.Drawing.Point(0, 24)
        Me.DbView.Name = "DbView"
        Me.DbView.Size = New System.Drawing.Size(384, 537)
        Me.DbView.TabIndex = 1
        '
        'ctxTree
        '
        Me.ctxTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSqlWindow, Me.mnuImport, Me.mnuCopyTable})
        Me.ctxTree.Name = "ctxTree"
        '
        'mnuSqlWindow
        '
        Me.mnuSqlWindow.Name = "mnuSqlWindow"
        Me.mnuSqlWindow.Text = "&SQL Window"
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Text = "&Import..."
        '
        'mnuCopyTable
        '
        Me.mnuCopyTable.Name = "mnuCopyTable"
        Me.mnuCopyTable.Text = "&Copy Table..."
        '
        'MainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 561)
        Me.Controls.Add(Me.DbView)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainFrm"
        Me.Text = "DataMate"
        Me.ctxTree.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private MenuStrip1 As System.Windows.Forms.MenuStrip
    Private mnuFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuConnect As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWebConnect As System.Windows.Forms.ToolStripMenuItem
    Private mnuSep1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DbView As DbView
    Private WithEvents ctxTree As System.Windows.Forms.ContextMenuStrip
    Private WithEvents mnuSqlWindow As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCopyTable As System.Windows.Forms.ToolStripMenuItem
End Class
