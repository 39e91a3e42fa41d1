Namespace CopyTableWizard
    Partial Class CopyTableStep3
#Region "Component Designer generated code"
        ''' <summary> 
        ''' Clean up any resources being used.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso (Not components Is Nothing) Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Required method for Designer support - do not modify 
        ''' the contents of this method with the code editor.
        ''' </summary>
        Private Sub InitializeComponent()
            Me.lvCols = New System.Windows.Forms.ListView
            Me.lvView = New System.Windows.Forms.ListView
            Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
            Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
            Me.Label1 = New System.Windows.Forms.Label
            Me.SuspendLayout()
            '
            'Description
            '
            Me.Description.Size = New System.Drawing.Size(260, 50)
            Me.Description.Text = Global.DataMate.My.Resources.English.Strings.LIST_CONTAINS_COL_ATTR
            '
            'lvCols
            '
            Me.lvCols.FullRowSelect = True
            Me.lvCols.Location = New System.Drawing.Point(8, 175)
            Me.lvCols.Name = Global.DataMate.My.Resources.English.Strings.LVCOLS_NAME
            Me.lvCols.Size = New System.Drawing.Size(713, 130)
            Me.lvCols.TabIndex = 13
            Me.lvCols.UseCompatibleStateImageBehavior = False
            Me.lvCols.View = System.Windows.Forms.View.Details
            '
            'lvView
            '
            Me.lvView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader4})
            Me.lvView.FullRowSelect = True
            Me.lvView.Location = New System.Drawing.Point(8, 2)
            Me.lvView.MultiSelect = False
            Me.lvView.Name = Global.DataMate.My.Resources.English.Strings.LVVIEW_NAME
            Me.lvView.Size = New System.Drawing.Size(713, 149)
            Me.lvView.TabIndex = 14
            Me.lvView.UseCompatibleStateImageBehavior = False
            Me.lvView.View = System.Windows.Forms.View.Details
            '
            'ColumnHeader2
            '
            Me.ColumnHeader2.Text = Global.DataMate.My.Resources.English.Strings.COLUMNHEADER2_TEXT
            Me.ColumnHeader2.Width = 150
            '
            'ColumnHeader4
            '
            Me.ColumnHeader4.Text = Global.DataMate.My.Resources.English.Strings.COLUMNHEADER4_TEXT
            Me.ColumnHeader4.Width = 540
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.Location = New System.Drawing.Point(5, 156)
            Me.Label1.Name = Global.DataMate.My.Resources.English.Strings.LABEL1_NAME
            Me.Label1.Size = New System.Drawing.Size(105, 17)
            Me.Label1.TabIndex = 15
            Me.Label1.Text = Global.DataMate.My.Resources.English.Strings.LABEL1_TEXT
            '
            'CopyTableStep3
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.Label1)
            Me.Controls.Add(Me.lvView)
            Me.Controls.Add(Me.lvCols)
            Me.IsFinished = True
            Me.Name = Global.DataMate.My.Resources.English.Strings.COPYTABLESTEP3_NAME
            Me.NextStep = Global.DataMate.My.Resources.English.Strings.COPYTABLESTEP3_NEXTSTEP
            Me.PreviousStep = Global.DataMate.My.Resources.English.Strings.COPYTABLESTEP3_PREVIOUSSTEP
            Me.Size = New System.Drawing.Size(744, 337)
            Me.StepDescription = Global.DataMate.My.Resources.English.Strings.COPYTABLESTEP3_DESCRIPTION
            Me.StepTitle = Global.DataMate.My.Resources.English.Strings.COPYTABLESTEP3_TITLE
            AddHandler Me.ShowStep, AddressOf Me.OnShowStep
            Me.Controls.SetChildIndex(Me.lvCols, 0)
            Me.Controls.SetChildIndex(Me.Description, 0)
            Me.Controls.SetChildIndex(Me.lvView, 0)
            Me.Controls.SetChildIndex(Me.Label1, 0)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

#End Region

        Private lvCols As System.Windows.Forms.ListView
        Private lvView As System.Windows.Forms.ListView
        Private ColumnHeader2 As System.Windows.Forms.ColumnHeader
        Private ColumnHeader4 As System.Windows.Forms.ColumnHeader
        Private Label1 As System.Windows.Forms.Label

        ' Required by the Designer
        Private components As System.ComponentModel.IContainer


    End Class
End Namespace
