Partial Class CreateTableFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim LineMarginRender1 As Fireball.Windows.Forms.LineMarginRender = New Fireball.Windows.Forms.LineMarginRender
        Me.lblTitle = New System.Windows.Forms.Label
        Me.mCreateTableEd = New Fireball.Windows.Forms.CodeEditorControl
        Me.SyntaxEngineSQL1 = New Fireball.Syntax.SyntaxDocument(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(675, 46)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "lblTitle"
        '
        'mCreateTableEd
        '
        Me.mCreateTableEd.ActiveView = Fireball.Windows.Forms.CodeEditor.ActiveView.BottomRight
        Me.mCreateTableEd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mCreateTableEd.AutoListPosition = Nothing
        Me.mCreateTableEd.AutoListSelectedText = "Stripper"
        Me.mCreateTableEd.AutoListVisible = False
        Me.mCreateTableEd.CopyAsRTF = False
        Me.mCreateTableEd.Document = Me.SyntaxEngineSQL1
        Me.mCreateTableEd.InfoTipCount = 1
        Me.mCreateTableEd.InfoTipPosition = Nothing
        Me.mCreateTableEd.InfoTipSelectedIndex = 1
        Me.mCreateTableEd.InfoTipVisible = False
        LineMarginRender1.Bounds = New System.Drawing.Rectangle(19, 0, 19, 16)
        Me.mCreateTableEd.LineMarginRender = LineMarginRender1
        Me.mCreateTableEd.Location = New System.Drawing.Point(15, 58)
        Me.mCreateTableEd.LockCursorUpdate = False
        Me.mCreateTableEd.Name = "mCreateTableEd"
        Me.mCreateTableEd.Saved = False
        Me.mCreateTableEd.ShowScopeIndicator = False
        Me.mCreateTableEd.Size = New System.Drawing.Size(672, 296)
        Me.mCreateTableEd.SmoothScroll = False
        Me.mCreateTableEd.SplitviewH = -4
        Me.mCreateTableEd.SplitviewV = -4
        Me.mCreateTableEd.TabGuideColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.mCreateTableEd.TabIndex = 1
        Me.mCreateTableEd.Text = "mCreateTableEd"
        Me.mCreateTableEd.WhitespaceColor = System.Drawing.SystemColors.ControlDark
        '
        'SyntaxEngineSQL1
        '
        Me.SyntaxEngineSQL1.Lines = New String() {""}
        Me.SyntaxEngineSQL1.MaxUndoBufferSize = 1000
        Me.SyntaxEngineSQL1.Modified = False
        Me.SyntaxEngineSQL1.UndoStep = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(562, 361)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(125, 36)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(416, 361)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 36)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'CreateTableFrm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(699, 406)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.mCreateTableEd)
        Me.Controls.Add(Me.lblTitle)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateTableFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CreateTable SQL Source"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Private mCreateTableEd As Fireball.Windows.Forms.CodeEditorControl
    Private SyntaxEngineSQL1 As Fireball.Syntax.SyntaxDocument
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents btnOK As System.Windows.Forms.Button
End Class
