' Each test drives a FormMain shown as the program shows it.
Public Class FormMainTests
    Implements IDisposable

    ''' <summary>
    ''' The one FormMain under test; xUnit builds a new instance of this class for each test, so
    ''' every test starts from a freshly shown form, and Dispose tears it down afterwards.
    ''' </summary>
    Private ReadOnly form As FormMain

    Public Sub New()
        form = New FormMain()
        form.Show()
        ' Lets the window messages left pending by Show be handled before any test asserts on the
        ' form.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function CallPrivate(name As String, ParamArray args As Object()) As Object
        ' Reaches a private instance method by name; a misspelt name makes GetMethod return
        ' Nothing, and an exception inside the method arrives wrapped in a
        ' TargetInvocationException.
        Return GetType(FormMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
    End Function

    Private Sub SendHotkey(id As Integer)
        ' &H312 is WM_HOTKEY, whose wParam carries the hotkey id, so calling WndProc directly
        ' makes the form react as if that hotkey fired, without registering it with Windows.
        CallPrivate("WndProc", Message.Create(form.Handle, &H312, New IntPtr(id), IntPtr.Zero))
    End Sub

    <Fact>
    Public Sub StartStateShowsToolbarsAndHidesInterimBox()
        ' The clean title has two spaces before "--norrirex"; when dirty, the first becomes "*"
        ' (see the next test), and after a save a single space is left.
        Assert.Equal("Voice Code [無題]  --norrirex", form.Text)
        ' The NumericUpDown is found as the host item right after TSLblRefreshTerm, so moving
        ' toolbar items breaks this lookup.
        Dim host = form.ToolStripMic.Items(form.ToolStripMic.Items.IndexOf(form.TSLblRefreshTerm) + 1)
        Dim num = Assert.IsType(Of NumericUpDown)(DirectCast(host, ToolStripControlHost).Control)
        Assert.Equal(10D, num.Value)
        Assert.True(form.TSBtnSRStart.Enabled)
        Assert.False(form.TSBtnSRStop.Enabled)
        Assert.False(form.TSBtnReset.Enabled)
        Assert.False(form.GcPreTextBox.Visible)
    End Sub

    <Fact>
    Public Sub EditMenuWorksOnTypedText()
        Dim tc = form.TextControl
        tc.Focus()
        ' Setting SelectedText inserts at the caret as typing would, and the change marks the
        ' document dirty.
        tc.SelectedText = "音声 入力"
        Assert.Equal("Voice Code [無題]* --norrirex", form.Text)

        form.TSMenuItemAllSelect.PerformClick()
        Assert.Equal(tc.TextLength, tc.SelectionLength)
        Assert.True(form.TSMenuItemCut.Enabled)
        form.TSMenuItemCut.PerformClick()
        Assert.Equal("", tc.Text)
        Assert.True(form.TSMenuItemPaste.Enabled)
        form.TSMenuItemPaste.PerformClick()
        Assert.Equal("音声 入力", tc.Text)

        tc.Select(0, 2)
        ' Called by hand after the programmatic Select, so Copy and Delete are judged against the
        ' two-character selection.
        form.EnableToolbarButtons()
        form.TSMenuItemCopy.PerformClick()
        Assert.Equal("音声", Clipboard.GetText())
        form.TSMenuItemDelete.PerformClick()
        Assert.Equal(" 入力", tc.Text)
        ' Undo brings back the whole text from before the delete, and Redo then reapplies it.
        form.TSMenuItemUndo.PerformClick()
        Assert.Equal("音声 入力", tc.Text)
        form.TSMenuItemRedo.PerformClick()
        Assert.Equal(" 入力", tc.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesCodePage932AndClearsDirtyMark()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "VoiceCodeSave.txt")
        form.dfilename = path
        form.TextControl.SelectedText = "保存テスト"
        form.TSMenuItemSave.PerformClick()
        ' Code page 932 is Shift_JIS, so reading the file back this way checks that Save writes
        ' that encoding.
        Assert.Equal("保存テスト", File.ReadAllText(path, Encoding.GetEncoding(932)))
        Assert.False(form.gdirty)
        Assert.Equal("Voice Code [" & path & "] --norrirex", form.Text)
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub EscHotkeyClearsClipboard()
        Clipboard.SetText("認識結果")
        SendHotkey(1025)
        Assert.False(Clipboard.ContainsText())
    End Sub

    <Fact>
    Public Sub CloseHotkeyClosesForm()
        ' The hotkey with this id closes the form, and closing a form shown modelessly disposes
        ' it.
        SendHotkey(1029)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ResultsGoToClipboardDocumentAndInterimBox()
        Clipboard.SetText("一つ目" & vbNewLine)
        ' An interim result only fills GcPreTextBox; the final result is appended with a newline
        ' to the clipboard text, put into the document and clears the interim box.
        CallPrivate("wreceivemsgtrim", "user", "二つ")
        Assert.Equal("二つ", form.GcPreTextBox.Text)
        CallPrivate("wreceivemsg", "user", "二つ目")
        Assert.Equal("一つ目" & vbNewLine & "二つ目" & vbNewLine, Clipboard.GetText())
        Assert.StartsWith("二つ目", form.TextControl.Text)
        Assert.Equal("", form.GcPreTextBox.Text)
    End Sub

    ' Behind the licence check: srstart has shown its wait window, and Chrome's driver never started.
    <Fact>
    Public Sub StopFlushesInterimTextWhenDriverNeverStarted()
        ' The private formmsgp field gets a wait form for srstop to close, and the stop button is
        ' enabled by hand because PerformClick does nothing on a disabled item.
        GetType(FormMain).GetField("formmsgp", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, New FormMsg)
        form.TSBtnSRStop.Enabled = True
        Clipboard.SetText("一つ目" & vbNewLine)
        form.GcPreTextBox.Text = "途中"
        form.TSBtnSRStop.PerformClick()
        ' The leftover interim text is treated like a final result: appended to the clipboard with
        ' a newline, written into the document, and cleared from the box.
        Assert.Equal("一つ目" & vbNewLine & "途中" & vbNewLine, Clipboard.GetText())
        Assert.Equal("途中", form.TextControl.Text.TrimEnd())
        Assert.Equal("", form.GcPreTextBox.Text)
    End Sub

    <Fact>
    Public Sub F2ClearsInterimBox()
        form.GcPreTextBox.Text = "途中の結果"
        ' Invoking Control.OnKeyDown runs the box's KeyDown handlers as if F2 were pressed, with
        ' no real keyboard input.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.GcPreTextBox, {New KeyEventArgs(Keys.F2)})
        Assert.Equal("", form.GcPreTextBox.Text)
    End Sub

    <Fact>
    Public Sub NewEmptiesDocumentAndResetsTitle()
        form.TextControl.SelectedText = "古い文書"
        form.dfilename = "古い.txt"
        ' New renames the document to "無題", empties it and clears the dirty flag, so the title
        ' returns to its clean start form.
        form.TSMenuItemNew.PerformClick()
        Assert.Equal("", form.TextControl.Text)
        Assert.Equal("無題", form.dfilename)
        Assert.False(form.gdirty)
        Assert.Equal("Voice Code [無題]  --norrirex", form.Text)
    End Sub

    <Fact>
    Public Sub OpenReadsCodePage932File()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "VoiceCodeOpen.txt")
        File.WriteAllText(path, "開く" & vbLf & "テスト", Encoding.GetEncoding(932))
        ' Calling fileread directly skips any open dialog; the LF-only line break must come
        ' through unchanged.
        CallPrivate("fileread", path)
        Assert.Equal("開く" & vbLf & "テスト", form.TextControl.Text)
        Assert.Equal(path, form.dfilename)
        Assert.False(form.gdirty)
        Assert.Equal("Voice Code [" & path & "] --norrirex", form.Text)
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub RemoveLineBreaksCanBeUndone()
        form.TextControl.SelectedText = "一行目" & vbLf & "二行目"
        ' Removing line breaks goes through the document's undo history, so one Undo brings the LF
        ' back.
        form.TSMenuItemRemoveCR.PerformClick()
        Assert.Equal("一行目二行目", form.TextControl.Text)
        form.TSMenuItemUndo.PerformClick()
        Assert.Equal("一行目" & vbLf & "二行目", form.TextControl.Text)
    End Sub

    <Fact>
    Public Sub SpaceDeleteRemovesHalfAndFullWidthSpaces()
        form.TextControl.SelectedText = "音声 入力　です"
        ' Removes both the ASCII space and the full-width space U+3000.
        form.TStripMenuItemSpaceDel.PerformClick()
        Assert.Equal("音声入力です", form.TextControl.Text)
    End Sub

    <Fact>
    Public Sub PunctuationMarksPausesAndLineEnds()
        form.TextControl.SelectedText = "今日は 晴れ　 です " & vbLf & "明日は？" & vbLf & vbLf & "そう"
        form.TSBtnKutoTen.PerformClick()
        Assert.Equal("今日は、晴れ、です。" & vbLf & "明日は？" & vbLf & vbLf & "そう。", form.TextControl.Text)
    End Sub

    <Fact>
    Public Sub TextToolsLeaveEmptyDocumentEmpty()
        For Each item As ToolStripItem In {form.TSMenuItemRemoveCR, form.TStripMenuItemSpaceDel, form.TSBtnKutoTen}
            item.PerformClick()
            Assert.Equal("", form.TextControl.Text)
        Next
        ' None of the tools changes an empty document, so none marks it dirty.
        Assert.False(form.gdirty)
    End Sub

    ' Writes a 16-bit mono WAVE file of n samples alternating +amplitude and -amplitude, with an
    ' 18-byte fmt chunk and a fact chunk where windowsStyle is set.
    Private Shared Function WriteWav(amplitude As Short, Optional windowsStyle As Boolean = False) As String
        ' The amplitude and flag go into the name so each variant gets its own file.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "VoiceCodeLevel" & amplitude & windowsStyle & ".wav")
        Const n As Integer = 1000
        Using w As New BinaryWriter(File.Create(path))
            w.Write(Encoding.ASCII.GetBytes("RIFF"))
            ' The RIFF size counts everything after its own field: 4 for "WAVE", 24 for fmt and 8
            ' for the data header make 36; an 18-byte fmt and a 12-byte fact chunk make 50.
            w.Write(If(windowsStyle, 50, 36) + n * 2)
            w.Write(Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(If(windowsStyle, 18, 16))
            ' PCM format, 1 channel, 22050 Hz, byte rate 44100 = 22050 × 2, block align 2, 16 bits
            ' per sample.
            w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(22050) : w.Write(44100) : w.Write(CShort(2)) : w.Write(CShort(16))
            If windowsStyle Then
                w.Write(CShort(0))
                w.Write(Encoding.ASCII.GetBytes("fact")) : w.Write(4) : w.Write(n)
            End If
            w.Write(Encoding.ASCII.GetBytes("data")) : w.Write(n * 2)
            For i As Integer = 0 To n - 1
                ' Alternating ±amplitude gives an RMS equal to the amplitude, e.g. 2000.
                w.Write(If(i Mod 2 = 0, amplitude, CShort(-amplitude)))
            Next
        End Using
        Return path
    End Function

    Private Function Rate(path As String) As String
        form.wave_read(path)
        ' wave_read reports its rating only through the indicator, so the label text is read back.
        Return form.TSTBPreLebelWord.Text
    End Function

    <Fact>
    Public Sub WaveReadRatesLevelBands()
        Assert.Equal("小さ過ぎます", Rate(WriteWav(30)))
        Assert.Equal(Color.Blue, form.TSTBPreLebelColor.BackColor)
        Assert.Equal("適した音量", Rate(WriteWav(2000)))
        ' The scale gives 100 for an RMS of 5000, so a full-scale 16-bit signal (about 122) is the
        ' loudest a recording can rate.
        Assert.Equal("やや大きい", Rate(WriteWav(32767)))
        ' Silence gets the neutral label and a white background rather than the lowest band.
        Assert.Equal("状態の目安", Rate(WriteWav(0)))
        Assert.Equal(Color.White, form.TSTBPreLebelColor.BackColor)
    End Sub

    <Fact>
    Public Sub WaveReadSkipsFmtExtensionAndFactChunk()
        Dim plain As String = Rate(WriteWav(30))
        ' A different reading in between changes the indicator, so a match below proves the
        ' Windows-style file was really read.
        Rate(WriteWav(2000))
        Assert.Equal(plain, Rate(WriteWav(30, True)))
    End Sub

    <Fact>
    Public Sub WaveReadLeavesIndicatorForMissingFile()
        Rate(WriteWav(30))
        ' A missing file leaves the previous rating from the amplitude-30 file in place.
        Assert.Equal("小さ過ぎます", Rate(IO.Path.Combine(IO.Path.GetTempPath(), "VoiceCodeNoSuch.wav")))
    End Sub
End Class
