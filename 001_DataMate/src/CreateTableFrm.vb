''' <summary>
''' Lets the user edit a CREATE TABLE statement in a syntax-highlighting code editor and hands the
''' result back through the public SqlText field. The constructor stores the incoming SQL, Load
''' copies it into the editor, and OK trims the editor text and writes it back, refusing empty text.
''' Cancel asks before throwing away edits. After a cancel, SqlText still holds the SQL passed to
''' the constructor.
''' </summary>
Public Class CreateTableFrm

    Friend Sub New(ByVal sCreateTableSql As String)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SqlText = sCreateTableSql

        ' The syntax can only be applied after InitializeComponent, because the editor control is
        ' created there.
        Fireball.CodeEditor.SyntaxFiles.CodeEditorSyntaxLoader.SetSyntax(Me.mCreateTableEd, CType(24, Fireball.CodeEditor.SyntaxFiles.SyntaxLanguage))

    End Sub


    Private Sub CreateTableFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.mCreateTableEd.Document.Text = Me.SqlText

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.SqlText = Me.mCreateTableEd.Document.Text.Trim()
        If Me.SqlText.Length = 0 Then
            MessageBox.Show(Me, "A CREATE TABLE SQL Statement cannot be empty!", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Resetting the result to None keeps the modal dialog open, so the user can correct
            ' the statement.
            Me.DialogResult = DialogResult.None
        End If

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Me.mCreateTableEd.Document.Modified Then
            If MessageBox.Show(Me, "Are you sure you want to discard the changes that you have made?", Nothing, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                ' Answering No keeps the dialog open with the edits intact.
                Me.DialogResult = DialogResult.None
            End If
        End If

    End Sub

    Public SqlText As String


End Class
