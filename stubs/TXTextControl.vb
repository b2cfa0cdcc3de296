' Stand-in for TX Text Control (TXTextControl), an outside word-processing control that no
' registry serves: a RichTextBox with the members that Voice Code calls.
Namespace TXTextControl

    Public Enum BorderStyle
        FixedSingleInner
    End Enum

    Public Enum RulerBarAlignment
        Top
    End Enum

    Public Class TextControl
        Inherits RichTextBox

        ' Raised when the text changes.
        Public Event Changed As EventHandler
        ' Raised when the caret moves or the selection changes.
        Public Event InputPositionChanged As EventHandler

        Public Property RulerBar As RulerBar
        Public Property VerticalRulerBar As RulerBar
        Public Property StatusBar As StatusBar

        Public ReadOnly Property Selection As New Selection(Me)

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return BorderStyle.FixedSingleInner
            End Get
            Set(value As BorderStyle)
                MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            End Set
        End Property

        Public ReadOnly Property CanCopy As Boolean
            Get
                Return SelectionLength > 0
            End Get
        End Property

        Public Shadows ReadOnly Property CanPaste As Boolean
            Get
                Return Clipboard.ContainsText()
            End Get
        End Property

        ' Pastes plain text: Mono's RichTextBox garbles Japanese text pasted as RTF.
        Public Shadows Sub Paste()
            SelectedText = Clipboard.GetText()
        End Sub

        ' Mono's RichTextBox undoes edits made through SelectedText wrongly, so the text before each
        ' change is kept here instead.
        Private ReadOnly undoTexts As New Stack(Of String)
        Private ReadOnly redoTexts As New Stack(Of String)
        Private lastText As String = ""
        Private restoring As Boolean

        Public Shadows ReadOnly Property CanUndo As Boolean
            Get
                Return undoTexts.Count > 0
            End Get
        End Property

        Public Shadows ReadOnly Property CanRedo As Boolean
            Get
                Return redoTexts.Count > 0
            End Get
        End Property

        Public Shadows Sub Undo()
            If CanUndo Then Restore(undoTexts, redoTexts)
        End Sub

        Public Shadows Sub Redo()
            If CanRedo Then Restore(redoTexts, undoTexts)
        End Sub

        Private Sub Restore(source As Stack(Of String), target As Stack(Of String))
            target.Push(Text)
            restoring = True
            Text = source.Pop()
            restoring = False
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Not restoring AndAlso Text <> lastText Then
                undoTexts.Push(lastText)
                redoTexts.Clear()
            End If
            lastText = Text
            MyBase.OnTextChanged(e)
            RaiseEvent Changed(Me, e)
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            RaiseEvent InputPositionChanged(Me, e)
        End Sub
    End Class

    ' The selected text of a TextControl; setting Text replaces the selection.
    Public Class Selection
        Private ReadOnly owner As TextControl

        Public Sub New(owner As TextControl)
            Me.owner = owner
        End Sub

        Public Property Text As String
            Get
                Return owner.SelectedText
            End Get
            Set(value As String)
                owner.SelectedText = value
            End Set
        End Property
    End Class

    Public Class RulerBar
        Inherits Control

        Public Property Alignment As RulerBarAlignment
    End Class

    Public Class StatusBar
        Inherits Control

        Public Property ColumnText As String
        Public Property LineText As String
        Public Property PageText As String
        Public Property SectionText As String
        Public Property ShowSection As Boolean
        Public Property ShowSectionCounter As Boolean
    End Class

End Namespace
