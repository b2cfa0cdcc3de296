' Intercepts window messages on the main editor form so that system-wide hotkeys can act while the
' form is not focused. The hotkeys can clear the clipboard, start or stop speech recognition,
' bring a window whose title contains both "Voice Code" and "norrirex" to the front, or close the
' form. The Enabled state of TSBtnSRStart records whether recognition is running, so the start and
' stop hotkeys keep the same buttons and labels consistent with each other. Apart from the early
' exits for a repeated start or stop, each message is passed on to the base form.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handler methods in this class attach to these controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMenuItemUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextControl As TXTextControl.TextControl
    Friend WithEvents StatusBar1 As TXTextControl.StatusBar
    Friend WithEvents TSMenuItemRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuItemCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuItemAllSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuItemSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuItemEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulerBar2 As TXTextControl.RulerBar
    Friend WithEvents RulerBar1 As TXTextControl.RulerBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TStripMenuItemSpaceDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents TimerRec As System.Windows.Forms.Timer
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents ToolStripRecCheck As System.Windows.Forms.ToolStrip
    Friend WithEvents GcPreTextBox As GrapeCity.Win.Editors.GcTextBox
    Friend WithEvents ToolStripMic As System.Windows.Forms.ToolStrip
    Friend WithEvents TSLblSR As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSBtnSRStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnSRStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSLblInputLevel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSTBPreLebelColor As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSTBPreLebelWord As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBtnReset As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSLblRefreshTerm As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBtnSoundRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnSoundPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnSoundStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBtnSoundRecStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TimerPlay As System.Windows.Forms.Timer
    Friend WithEvents TSBtnHowtoMic As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WebBrowserCheck As System.Windows.Forms.WebBrowser
    Friend WithEvents PanelText As System.Windows.Forms.Panel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents TSBtnRecDevice As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuItemRemoveCR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBtnKutoTen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Handles WM_HOTKEY messages by the hotkey id, then falls through to the base procedure so
    ''' ordinary messages such as painting and input still reach the form.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' A runtime error while a hotkey is handled, including one raised inside srstart, srstop or
        ' AppActivate, jumps to the handler, which still passes the message to the base class.
        On Error GoTo wndProc_error

        Select Case m.Msg
            Case WM_HOTKEY
                ' For WM_HOTKEY the WParam carries the id the hotkey was registered with, so each
                ' registered id selects one action below.
                Select Case m.WParam.ToInt32()
                    Case WM_MyHotkeyId1
                        Clipboard.Clear()
                    Case WM_MyHotkeyId2
                        ' A disabled start button means recognition is already running, so a
                        ' second start is refused with a message box instead of calling srstart
                        ' again.
                        If (TSBtnSRStart.Enabled = False) Then
                            MsgBox("すでに音声認識は開始しています。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
                            ' Leaving here skips MyBase.WndProc, so this hotkey message is not
                            ' forwarded to the base form.
                            Exit Sub
                        End If

                        ' The buttons are switched before srstart runs, so if srstart raises an
                        ' error the toolbar still shows the running state while the handler
                        ' forwards the message.
                        TSBtnSRStart.Enabled = False
                        TSBtnSRStop.Enabled = True
                        TSBtnReset.Enabled = True
                        TSLblRefreshTerm.Enabled = False
                        TSNum.Enabled = False
                        srstart(0)

                        ' 音声認識停止
                    Case WM_MyHotkeyId3
                        ' An enabled start button means recognition is not running, so a repeated
                        ' stop is refused the same way as a repeated start.
                        If (TSBtnSRStart.Enabled = True) Then
                            MsgBox("すでに音声認識は停止しています。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
                            Exit Sub
                        End If

                        ' Restores exactly the states that the start branch changed, so
                        ' alternating start and stop keeps the toolbar consistent.
                        TSBtnSRStart.Enabled = True
                        TSBtnSRStop.Enabled = False
                        TSBtnReset.Enabled = False
                        TSLblRefreshTerm.Enabled = True
                        TSNum.Enabled = True
                        srstop(0)

                        ' windowバック最前面
                    Case WM_MyHotkeyId4
                        ' Scans every running process and activates the first main window whose
                        ' title contains both strings; if none matches, nothing happens.
                        Dim ps As Process()
                        ps = Process.GetProcesses()
                        '起動しているプロセスの数だけループする
                        For Each p As Process In ps
                            '指定されたウィンドウ名のウィンドウを検索
                            If (p.MainWindowTitle.Contains("Voice Code") = True) And (p.MainWindowTitle.Contains("norrirex") = True) Then
                                '見つかったウィンドウをアクティブにする
                                AppActivate(p.Id)
                                ' Stops at the first match, so when several windows qualify only
                                ' the earliest one in the process list is activated.
                                Exit For
                            End If
                        Next p

                        ' 閉じる
                    Case WM_MyHotkeyId5
                        ' Closing is requested here and execution then continues to the base call,
                        ' which still receives the hotkey message.
                        Me.Close()

                End Select
        End Select

        '他のwindowメッセージもコントロールに送るため必要
wndProc_base:
        ' Any error from the base procedure is ignored, so message handling never raises out of
        ' WndProc.
        On Error Resume Next
        MyBase.WndProc(m)
        ' Exits before the error label so that normal flow does not run the resume statement.
        Exit Sub
wndProc_error:
        ' Clears the pending error and jumps back, so the base call runs even after a failed
        ' hotkey action.
        Resume wndProc_base
    End Sub
End Class
