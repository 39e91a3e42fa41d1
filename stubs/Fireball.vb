' Stand-in for the Fireball code editor: a text box that edits a SyntaxDocument, without syntax
' highlighting. Setting the document's Text from code leaves Modified as it is; typing sets it.
' Only the members that SqlFrm, CreateTableFrm and their Designers use are here; the look-only
' settings the Designers make are kept and have no effect.
Imports System.ComponentModel

Namespace Fireball.Syntax

    Public Class SyntaxDocument
        Inherits Component

        Private m_sText As String = ""

        Friend Event TextSet As EventHandler

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Text() As String
            Get
                Return m_sText
            End Get
            Set(ByVal value As String)
                m_sText = If(value, "")
                RaiseEvent TextSet(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Lines() As String()
            Get
                Return m_sText.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
            End Get
            Set(ByVal value As String())
                Text = String.Join(Environment.NewLine, value)
            End Set
        End Property

        ''' <summary>
        ''' Set when the user types into the editor; code clears it after saving.
        ''' </summary>
        Public Property Modified() As Boolean
        ''' <summary>
        ''' This value is stored and never read, so nothing here caps an undo buffer. Typing undoes
        ''' through the TextBox's own single-level undo. In Fireball this property limits how many
        ''' undo steps the document keeps.
        ''' </summary>
        Public Property MaxUndoBufferSize() As Integer
        Public Property UndoStep() As Integer

        ''' <summary>
        ''' Takes the text the user typed, without telling the editor back.
        ''' </summary>
        Friend Sub SetTyped(ByVal sText As String)
            m_sText = sText
            Modified = True
        End Sub
    End Class

End Namespace

Namespace Fireball.Windows.Forms.CodeEditor
    Public Enum ActiveView
        TopLeft
        TopRight
        BottomLeft
        BottomRight
    End Enum
End Namespace

Namespace Fireball.Windows.Forms

    Public Class LineMarginRender
        Public Property Bounds() As Rectangle
    End Class

    Public Class CodeEditorControl
        Inherits Control

        Private ReadOnly m_box As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .WordWrap = False, .AcceptsTab = True}
        Private m_doc As Fireball.Syntax.SyntaxDocument
        Private m_bShowing As Boolean

        Public Sub New()
            Controls.Add(m_box)
            AddHandler m_box.TextChanged, AddressOf OnBoxTextChanged
        End Sub

        Public Property Document() As Fireball.Syntax.SyntaxDocument
            Get
                Return m_doc
            End Get
            Set(ByVal value As Fireball.Syntax.SyntaxDocument)
                If m_doc IsNot Nothing Then RemoveHandler m_doc.TextSet, AddressOf OnDocumentTextSet
                m_doc = value
                AddHandler m_doc.TextSet, AddressOf OnDocumentTextSet
                OnDocumentTextSet(m_doc, EventArgs.Empty)
            End Set
        End Property

        Private Sub OnDocumentTextSet(ByVal sender As Object, ByVal e As EventArgs)
            m_bShowing = True
            m_box.Text = m_doc.Text
            m_bShowing = False
        End Sub

        Private Sub OnBoxTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_bShowing AndAlso m_doc IsNot Nothing Then m_doc.SetTyped(m_box.Text)
        End Sub

        Public ReadOnly Property Selection() As Selection
            Get
                Return New Selection(m_box)
            End Get
        End Property

        Public Property FontSize() As Single
            Get
                Return m_box.Font.Size
            End Get
            Set(ByVal value As Single)
                ' Setting a size here also switches the box to the generic monospace family.
                ' Fireball's editor changes only the size and keeps the font named by its own
                ' FontName.
                m_box.Font = New Font(FontFamily.GenericMonospace, value)
            End Set
        End Property

        Public Property ActiveView() As Fireball.Windows.Forms.CodeEditor.ActiveView
        Public Property AutoListPosition() As Point
        Public Property AutoListSelectedText() As String
        Public Property AutoListVisible() As Boolean
        Public Property CopyAsRTF() As Boolean
        Public Property InfoTipCount() As Integer
        Public Property InfoTipPosition() As Point
        Public Property InfoTipSelectedIndex() As Integer
        Public Property InfoTipVisible() As Boolean
        Public Property LineMarginRender() As LineMarginRender
        Public Property LockCursorUpdate() As Boolean
        Public Property Saved() As Boolean
        Public Property ShowScopeIndicator() As Boolean
        Public Property SmoothScroll() As Boolean
        Public Property SplitviewH() As Integer
        Public Property SplitviewV() As Integer
        Public Property TabGuideColor() As Color
        Public Property WhitespaceColor() As Color
    End Class

    ''' <summary>
    ''' The editor's current selection; SelStart equals SelEnd when nothing is selected.
    ''' </summary>
    Public Class Selection
        Private ReadOnly m_box As TextBox

        Friend Sub New(ByVal box As TextBox)
            m_box = box
        End Sub

        Public ReadOnly Property SelStart() As Integer
            Get
                Return m_box.SelectionStart
            End Get
        End Property

        Public ReadOnly Property SelEnd() As Integer
            Get
                Return m_box.SelectionStart + m_box.SelectionLength
            End Get
        End Property

        Public ReadOnly Property Text() As String
            Get
                Return m_box.SelectedText
            End Get
        End Property
    End Class

End Namespace

Namespace Fireball.CodeEditor.SyntaxFiles

    Public Enum SyntaxLanguage
        ANSISQL = 0
    End Enum

    ''' <summary>
    ''' The stand-in editor has no highlighting, so a syntax changes nothing.
    ''' </summary>
    Public NotInheritable Class CodeEditorSyntaxLoader
        Public Shared Sub SetSyntax(ByVal editor As Fireball.Windows.Forms.CodeEditorControl, ByVal language As SyntaxLanguage)
        End Sub
    End Class

End Namespace
