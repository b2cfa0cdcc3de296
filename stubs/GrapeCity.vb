' Stand-in for GrapeCity InputMan (GrapeCity.Win.Editors), an outside control library that no
' registry serves: a text box and the shortcut component that binds keys to its actions.
Namespace GrapeCity.Win.Editors

    Public Class GcTextBox
        Inherits TextBox
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ' The action that GcShortcut runs by the name "ShortcutClear".
        Public Sub ShortcutClear()
            Clear()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Keys, the objects they act on and the names of the actions, one of each per shortcut.
    Public Class ShortcutCollection
        Public ReadOnly Keys As Keys()
        Public ReadOnly Targets As Object()
        Public ReadOnly Actions As String()

        Public Sub New(keys As Keys(), targets As Object(), actions As String())
            Me.Keys = keys
            Me.Targets = targets
            Me.Actions = actions
        End Sub
    End Class

    Public Class GcShortcut
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ' A key pressed in the control runs the action named for it on its target.
        Public Sub SetShortcuts(control As Control, shortcuts As ShortcutCollection)
            AddHandler control.KeyDown,
                Sub(sender As Object, e As KeyEventArgs)
                    Dim i As Integer = Array.IndexOf(shortcuts.Keys, e.KeyData)
                    If i >= 0 Then
                        CallByName(shortcuts.Targets(i), shortcuts.Actions(i), CallType.Method)
                        e.Handled = True
                    End If
                End Sub
        End Sub
    End Class

End Namespace
