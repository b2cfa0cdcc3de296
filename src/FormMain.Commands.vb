' Runs the main editor window's commands: a microphone level test by MCI recording and playback,
' edit and file commands on the TextControl, text cleanup tools, and the start and stop of a
' dictation session. srstart runs a session. It checks the licences, the recording device and the
' network, opens a result page in WebBrowser1, joins a SignalR hub and launches an off-screen
' Chrome through Selenium. srstop takes these down and shrinks the window again. Hub messages
' arrive on other threads and are passed through _dispather to wreceivemsg and wreceivemsgtrim,
' which feed the document, the clipboard and the interim text box. The dirty flag, the current
' file name, the driver and hub objects and ggcpretextheight are shared state; srstart adds that
' height and srstop removes it, so starts and stops must alternate.
Imports System.Text
Imports System.Threading
Imports System.IO
Imports System.Security.Cryptography
Imports GrapeCity.Win.Editors
Imports TXTextControl
Imports VT_LIB
Imports Microsoft.AspNet.SignalR
Imports Microsoft.AspNet.SignalR.Client
Imports System.Runtime.InteropServices
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


#Region "Member"


    ''' <summary>
    ''' Progress window shown while Chrome starts or closes. srstart creates one, and srstop closes
    ''' it, shows another for the shutdown, then closes that one too.
    ''' </summary>
    Private formmsgp As FormMsg

    ''' <summary>
    ''' Created in Load. srstart ends the whole program when its vsha1 returns 0.
    ''' </summary>
    Private vhashp As VHash
    'ドキュメント関係
    Public gdirty As Boolean
    ''' <summary>
    ''' Current file path, or 無題 while the document has never been opened or saved. filesave uses
    ''' this value to choose between saving in place and asking for a name.
    ''' </summary>
    Public dfilename As String

    ''' <summary>
    ''' Uppercase hex SHA-256 of a fresh GUID, 64 characters, made once per srstart. It is the
    ''' result page's id, and its first 20 characters become usernamep.
    ''' </summary>
    Private hash As String
    ''' <summary>
    ''' One shared generator for the result page number, the web and hub server picks and
    ''' GeneratePassword1.
    ''' </summary>
    Private randomval As Random
    '検索タイマーが0で、録音中かつ録音中の外部ファイルが出来ている の場合検索開始
    Private service As ChromeDriverService
    ''' <summary>
    ''' Nothing outside a session, and also where ChromeDriver failed to start; srstop checks for
    ''' that before calling Quit.
    ''' </summary>
    Private webDriver As IWebDriver
    ''' <summary>
    ''' hubConnection and myHub hold one connection per session, made in srstart and disposed in
    ''' srstop. The SignalR client needs the proxy created before the connection starts.
    ''' </summary>
    Private hubConnection As HubConnection
    Private myHub As IHubProxy
    ''' <summary>
    ''' Dispatcher of the UI thread, captured in srstart. Hub callbacks arrive on other threads and
    ''' run their control updates through it.
    ''' </summary>
    Private _dispather As System.Windows.Threading.Dispatcher

    ''' <summary>
    ''' Session id sent to the hub's Join and to the Chrome page as id. ivdatap goes to the page as
    ''' iv.
    ''' </summary>
    Private usernamep As String
    Private ivdatap As String

    ''' <summary>
    ''' Hotkey id for Escape with no modifier keys. srstart registers it for the length of a session
    ''' and srstop unregisters it.
    ''' </summary>
    Private Const WM_MyHotkeyId1 As Integer = &H401
    'Ctrl+Alt+F7: 音声認識開始、F8: 停止、F9: 最前面、F10: 閉じる（WndProc）
    Private Const WM_MyHotkeyId2 As Integer = &H402
    Private Const WM_MyHotkeyId3 As Integer = &H403
    Private Const WM_MyHotkeyId4 As Integer = &H404
    Private Const WM_MyHotkeyId5 As Integer = &H405
    ''' <summary>
    ''' MOD_ALT and MOD_CONTROL are RegisterHotKey modifier flags, combined with Or for the Ctrl+Alt
    ''' keys registered at load.
    ''' </summary>
    Private Const MOD_ALT As Integer = &H1
    Private Const MOD_CONTROL As Integer = &H2

    ''' <summary>
    ''' Hosts the refresh-term NumericUpDown in the mic toolbar. srstart reads its value, and the
    ''' toolbar handlers enable it only while no session runs.
    ''' </summary>
    Private TSNum As System.Windows.Forms.ToolStripControlHost

    ''' <summary>
    ''' State of the web licence check: 0 while waiting, 1 licensed, 2 not licensed or failed.
    ''' srstart sets it to 0 and pumps messages until the browser handler changes it.
    ''' </summary>
    Private wflgcheck As Integer
    ''' <summary>
    ''' Height of the interim text box, taken once at load. The form and PanelMain grow by it when a
    ''' session starts and shrink by it when one stops.
    ''' </summary>
    Private ggcpretextheight As Integer

    Private Const WM_HOTKEY As Integer = &H312

    ''' <summary>
    ''' mciSendString is bound to the ANSI entry point, so its command strings and status buffer are
    ''' passed as ANSI text.
    ''' </summary>
    Private Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As Integer, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As Integer, ByVal id As Integer) As Integer
    ''' <summary>
    ''' srstart treats a device count of 0 or less as having no usable recording device.
    ''' </summary>
    Private Declare Function waveInGetNumDevs Lib "winmm" () As Integer
    Private Declare Function mciSendString Lib "winmm" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As StringBuilder, ByVal uReturnLength As Integer, ByVal hwndCallback As IntPtr) As Integer

    'レベルチェック用の録音ファイルと録音秒数
    Private ReadOnly recfilename As String = Path.Combine(Path.GetTempPath(), "VoiceCodeRec.wav")
    ''' <summary>
    ''' Ticks of TimerRec since recording began. Recording stops when the count reaches 10.
    ''' </summary>
    Private recseconds As Integer

    'パスワード用の文字
    Private Const pwchars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
    '開く・保存ダイアログのファイルの種類
    Private Const txtfilter As String = "テキスト ファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"

#End Region

    ''' <summary>
    ''' Adds the refresh-term spinner to the mic toolbar, hides the interim box and registers the
    ''' Ctrl+Alt hotkeys. Any error jumps to the handler and silently skips the rest of the load.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo FormMain_Load_ErrHandler

        vhashp = New VHash
        randomval = New Random
        dfilename = "無題"

        'リフレッシュ間隔［秒］（srn が 0 以外の srstart は 10 に固定）
        Dim fnup As New NumericUpDown
        ' Range is 1 to 60 with 10 as the default. srstart sends the value to the Chrome page as
        ' it.
        fnup.Minimum = 1
        fnup.Maximum = 60
        fnup.Value = 10
        TSNum = New ToolStripControlHost(fnup)
        TSNum.AutoSize = False
        TSNum.Width = 50
        ' Placed right after TSLblRefreshTerm, at its index plus one, so the label and spinner sit
        ' side by side.
        ToolStripMic.Items.Insert(ToolStripMic.Items.IndexOf(TSLblRefreshTerm) + 1, TSNum)
        fnup.Width = 50

        ' The interim text box stays hidden until srstart grows the form by its height.
        ggcpretextheight = GcPreTextBox.Height
        GcPreTextBox.Visible = False
        PanelMain.Height = PanelMain.Height - ggcpretextheight
        Me.Height = Me.Height - ggcpretextheight

        ' No session exists yet, so stop and reset stay off until TSBtnSRStart_Click.
        TSBtnSRStop.Enabled = False
        TSBtnReset.Enabled = False

        ' Last, since user32 is missing on Linux and the first call jumps to the handler.
        RegisterHotKey(Me.Handle.ToInt32(), WM_MyHotkeyId2, MOD_CONTROL Or MOD_ALT, Keys.F7)
        RegisterHotKey(Me.Handle.ToInt32(), WM_MyHotkeyId3, MOD_CONTROL Or MOD_ALT, Keys.F8)
        RegisterHotKey(Me.Handle.ToInt32(), WM_MyHotkeyId4, MOD_CONTROL Or MOD_ALT, Keys.F9)
        RegisterHotKey(Me.Handle.ToInt32(), WM_MyHotkeyId5, MOD_CONTROL Or MOD_ALT, Keys.F10)

        Exit Sub

FormMain_Load_ErrHandler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Rates the input volume from a recorded WAVE file and colours the level indicator. Any error
    ''' leaves the indicator as it was, because the handler only closes the file and exits.
    ''' </summary>
    Public Sub wave_read(filename As String)
        'レベルメータ用
        On Error GoTo wave_read_ErrHandler
        Dim datasize As Integer
        Dim samplecount As Integer
        Dim i As Integer

        Dim wavefile As System.IO.FileStream

        ' VB array bounds are upper indices, so (3) makes a 4-byte buffer and (1) makes a 2-byte
        ' buffer, one per header field.
        Dim riffid(3), riffsize(3), waveid(3), fmtid(3), fmtsize(3), formattag(1), channels(1), samplerate(3), byterate(3) As Byte
        Dim blockalign(1), bitspersample(1), extsize(1), chunkid(3), chunksize(3), factbody(3), sample(1) As Byte
        Dim samples() As Double
        Dim sumsquares As Double, meansquare As Double
        Dim rms As Double, logrms As Double, level As Double

        ' Opened read-only. Both the normal path and the error handler close it.
        wavefile = New FileStream(filename, FileMode.Open, FileAccess.Read)


        ' Reads the WAVE header field by field in file order: RIFF id, RIFF size, WAVE id, fmt id,
        ' fmt size, then format tag, channels, sample rate, byte rate, block align and bits per
        ' sample. Each read goes on where the last one ended.
        wavefile.Read(riffid, 0, 4)
        wavefile.Read(riffsize, 0, 4)
        wavefile.Read(waveid, 0, 4)
        wavefile.Read(fmtid, 0, 4)
        wavefile.Read(fmtsize, 0, 4)
        wavefile.Read(formattag, 0, 2)
        wavefile.Read(channels, 0, 2)
        wavefile.Read(samplerate, 0, 4)
        wavefile.Read(byterate, 0, 4)
        wavefile.Read(blockalign, 0, 2)
        wavefile.Read(bitspersample, 0, 2)
        ' A fmt size of 16 is plain PCM. A size of 18 means a 2-byte extension size follows, and
        ' reading it keeps the next chunk id aligned.
        If (BitConverter.ToInt32(fmtsize, 0) = 18) Then
            wavefile.Read(extsize, 0, 2)
        End If

        wavefile.Read(chunkid, 0, 4)
        wavefile.Read(chunksize, 0, 4)

        ' BitConverter reads the size little-endian, which matches WAVE layout on little-endian
        ' Windows machines.
        datasize = BitConverter.ToInt32(chunksize, 0)

        ' If a fact chunk comes before the data chunk, its 4-byte body is skipped and the next
        ' chunk id and size are read, so datasize still ends up as the data size.
        If (System.Text.Encoding.GetEncoding(932).GetString(chunkid) = "fact") Then
            wavefile.Read(factbody, 0, 4)
            wavefile.Read(chunkid, 0, 4)
            wavefile.Read(chunksize, 0, 4)

            datasize = BitConverter.ToInt32(chunksize, 0)
        End If

        '<--Start 2019/12/23
        samplecount = CType(datasize / 2, Integer)
        ' An upper bound of samplecount makes one more element than the loop fills.
        ReDim samples(samplecount) 'データ部
        '<--End 2019/12/23

        sumsquares = 0
        ' Each Read takes the next little-endian Int16. The squares are summed as Double, so
        ' 220500 full-scale samples (about 2.4e14) still fit.
        For i = 0 To samplecount - 1
            wavefile.Read(sample, 0, 2)
            samples(i) = BitConverter.ToInt16(sample, 0)
            sumsquares += samples(i) * samples(i)
        Next i

        ' If samplecount is 0 this is 0/0, which gives NaN. No band below matches NaN, so the Else
        ' label is shown.
        meansquare = sumsquares / samplecount

        rms = Math.Sqrt(meansquare)

        logrms = Math.Log10(rms)
        ' level is the log, base 5000, of rms, times 100. rms 5000 gives 100, rms 500 about 73,
        ' rms 100 about 54, rms 10 about 27 and rms 1 gives 0. Silence gives log10(0), which is
        ' minus infinity.
        level = (logrms / Math.Log10(5000)) * 100

        ' Bands are (0,20) magenta, [20,50) blue, [50,70) teal, [70,110) green, [110,130) orange
        ' and above 130 red. Zero, negatives, minus infinity, NaN and exactly 130 all fall to the
        ' Else label. For example, rms 500 gives 73, which is green.
        If level < 20 And level > 0 Then
            TSTBPreLebelColor.BackColor = Color.Magenta
            TSTBPreLebelWord.ForeColor = Color.Magenta
            TSTBPreLebelWord.Text = "ﾃﾞﾊﾞｲｽ反応なし"
        ElseIf level < 50 And level >= 20 Then
            TSTBPreLebelColor.BackColor = Color.Blue
            TSTBPreLebelWord.ForeColor = Color.Blue
            TSTBPreLebelWord.Text = "小さ過ぎます"
        ElseIf level < 70 And level >= 50 Then
            TSTBPreLebelColor.BackColor = Color.Teal
            TSTBPreLebelWord.ForeColor = Color.Teal
            TSTBPreLebelWord.Text = "やや小さい"
        ElseIf level < 110 And level >= 70 Then
            TSTBPreLebelColor.BackColor = Color.Green
            TSTBPreLebelWord.ForeColor = Color.Green
            TSTBPreLebelWord.Text = "適した音量"
        ElseIf level < 130 And level >= 110 Then
            TSTBPreLebelColor.BackColor = Color.Orange
            TSTBPreLebelWord.ForeColor = Color.Orange
            TSTBPreLebelWord.Text = "やや大きい"
        ElseIf level > 130 Then
            TSTBPreLebelColor.BackColor = Color.Red
            TSTBPreLebelWord.ForeColor = Color.Red
            TSTBPreLebelWord.Text = "大き過ぎます"
        Else
            TSTBPreLebelColor.BackColor = Color.White
            TSTBPreLebelWord.ForeColor = Color.Black
            TSTBPreLebelWord.Text = "状態の目安"
        End If
        wavefile.Close()

        Exit Sub

wave_read_ErrHandler:
        If wavefile IsNot Nothing Then wavefile.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Records from the default input, 16-bit mono, for up to 10 seconds (TimerRec).
    ''' </summary>
    Private Sub TSBtnSoundRec_Click(sender As Object, e As EventArgs) Handles TSBtnSoundRec.Click
        On Error GoTo TSBtnSoundRec_Click_ErrHandler

        ' Opens a new recording device under the alias reccheck. recstop later uses the same alias
        ' to stop, save and close it.
        mciSendString("open new type waveaudio alias reccheck", Nothing, 0, IntPtr.Zero)
        ' 16-bit mono at 22050 Hz: 44100 bytes per second is 22050 × 2 bytes × 1 channel, and an
        ' alignment of 2 is one sample's bytes. wave_read depends on this layout.
        mciSendString("set reccheck bitspersample 16 channels 1 samplespersec 22050 bytespersec 44100 alignment 2", Nothing, 0, IntPtr.Zero)
        mciSendString("record reccheck", Nothing, 0, IntPtr.Zero)

        ' Record and Play stay off while recording, so only the stop button or TimerRec can end
        ' it.
        TSBtnSoundRec.Enabled = False
        TSBtnSoundPlay.Enabled = False
        TSBtnSoundRecStop.Enabled = True
        ' Each new recording starts the count at zero, which gives TimerRec ten ticks again.
        recseconds = 0
        TimerRec.Start()

        Exit Sub

TSBtnSoundRec_Click_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TimerRec_Tick(sender As Object, e As EventArgs) Handles TimerRec.Tick
        ' At the tenth tick recstop ends the recording, the same path the stop button takes.
        recseconds = recseconds + 1
        If recseconds >= 10 Then
            recstop()
        End If
    End Sub

    Private Sub TSBtnSoundRecStop_Click(sender As Object, e As EventArgs) Handles TSBtnSoundRecStop.Click
        recstop()
    End Sub

    ''' <summary>
    ''' Stops recording, saves it to recfilename and rates it with wave_read. The buttons are put
    ''' back first, so that a failing MCI call leaves them usable.
    ''' </summary>
    Private Sub recstop()
        On Error GoTo recstop_ErrHandler

        TimerRec.Stop()
        TSBtnSoundRec.Enabled = True
        TSBtnSoundPlay.Enabled = True
        TSBtnSoundRecStop.Enabled = False

        ' Order matters: stop, then save to the temp file (quoted so a path with spaces works),
        ' then close to free the alias so the next recording can open it again. wave_read reads
        ' the saved file afterwards.
        mciSendString("stop reccheck", Nothing, 0, IntPtr.Zero)
        mciSendString("save reccheck """ & recfilename & """", Nothing, 0, IntPtr.Zero)
        mciSendString("close reccheck", Nothing, 0, IntPtr.Zero)

        wave_read(recfilename)

        Exit Sub

recstop_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TSBtnSoundPlay_Click(sender As Object, e As EventArgs) Handles TSBtnSoundPlay.Click
        On Error GoTo TSBtnSoundPlay_Click_ErrHandler

        ' Opens the saved file under the alias playcheck. play returns at once, so TimerPlay polls
        ' to find the end of playback.
        mciSendString("open """ & recfilename & """ type waveaudio alias playcheck", Nothing, 0, IntPtr.Zero)
        mciSendString("play playcheck", Nothing, 0, IntPtr.Zero)

        TSBtnSoundStop.Enabled = True
        TSBtnSoundPlay.Enabled = False
        TSBtnSoundRec.Enabled = False
        TimerPlay.Start()

        Exit Sub

TSBtnSoundPlay_Click_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TimerPlay_Tick(sender As Object, e As EventArgs) Handles TimerPlay.Tick
        On Error GoTo TimerPlay_Tick_ErrHandler

        Dim playmode As New StringBuilder(128)
        ' The mode reply is written into the 128-character buffer. Any mode but playing, such as
        ' stopped at the end of the file, ends playback, and an error also calls playstop so the
        ' buttons come back.
        mciSendString("status playcheck mode", playmode, playmode.Capacity, IntPtr.Zero)
        If playmode.ToString() <> "playing" Then
            playstop()
        End If

        Exit Sub

TimerPlay_Tick_ErrHandler:
        playstop()
        Exit Sub
    End Sub

    Private Sub TSBtnSoundStop_Click(sender As Object, e As EventArgs) Handles TSBtnSoundStop.Click
        playstop()
    End Sub

    Private Sub playstop()
        On Error GoTo playstop_ErrHandler

        ' The buttons are restored before the MCI calls, so a failing call still leaves Play and
        ' Record usable. Closing playcheck lets the next Play open it again.
        TimerPlay.Stop()
        TSBtnSoundStop.Enabled = False
        TSBtnSoundPlay.Enabled = True
        TSBtnSoundRec.Enabled = True

        mciSendString("stop playcheck", Nothing, 0, IntPtr.Zero)
        mciSendString("close playcheck", Nothing, 0, IntPtr.Zero)

        Exit Sub

playstop_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TSMenuItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUndo.Click
        editundo()
    End Sub

    Private Sub TSMenuItemRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemRedo.Click
        editredo()
    End Sub

    Private Sub TSMenuItemCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemCut.Click
        editcut()
    End Sub

    Private Sub TSMenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemCopy.Click
        editcopy()
    End Sub

    Private Sub TSMenuItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemPaste.Click
        editpaste()
    End Sub

    Private Sub TSMenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemDelete.Click
        editdelete()
    End Sub

    ''' <summary>
    ''' Each edit wrapper passes one call to the TextControl and swallows any error, so a menu click
    ''' that cannot act simply does nothing.
    ''' </summary>
    Private Sub editundo()
        On Error GoTo editundo_ErrHandler

        TextControl.Undo()

        Exit Sub

editundo_ErrHandler:
        Exit Sub
    End Sub

    Private Sub editredo()
        On Error GoTo editredo_ErrHandler

        TextControl.Redo()

        Exit Sub

editredo_ErrHandler:
        Exit Sub
    End Sub

    Private Sub editcut()
        On Error GoTo editcut_ErrHandler

        TextControl.Cut()

        Exit Sub

editcut_ErrHandler:
        Exit Sub
    End Sub

    Private Sub editcopy()
        On Error GoTo editcopy_ErrHandler

        TextControl.Copy()

        Exit Sub

editcopy_ErrHandler:
        Exit Sub
    End Sub

    Private Sub editpaste()
        On Error GoTo editpaste_ErrHandler

        TextControl.Paste()

        Exit Sub

editpaste_ErrHandler:
        Exit Sub
    End Sub

    Private Sub editdelete()
        On Error GoTo editdelete_ErrHandler

        ' Deletes by replacing the selected text with an empty string.
        TextControl.Selection.Text = ""

        Exit Sub

editdelete_ErrHandler:
        Exit Sub
    End Sub

    Private Sub editallselect()
        On Error GoTo editallselect_ErrHandler

        TextControl.SelectAll()

        Exit Sub

editallselect_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TSMenuItemAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemAllSelect.Click
        editallselect()
    End Sub

#Region " Public Functions "

    ' Can we copy something to the clipboard?
    Public ReadOnly Property CanCopy() As Boolean
        Get
            Return _TextControl.CanCopy
        End Get
    End Property

    ' Can we paste something from the clipboard?
    Public ReadOnly Property CanPaste() As Boolean
        Get
            Return _TextControl.CanPaste
        End Get
    End Property

    ' Can we call the Undo method?
    Public ReadOnly Property CanUndo() As Boolean
        Get
            Return _TextControl.CanUndo
        End Get
    End Property

    ' Can we call the Redo method?
    Public ReadOnly Property CanRedo() As Boolean
        Get
            Return _TextControl.CanRedo
        End Get
    End Property

    ''' <summary>
    ''' Called from Changed, GotFocus and InputPositionChanged, so the menu states follow edits and
    ''' the selection.
    ''' </summary>
    Public Sub EnableToolbarButtons()
        ' Edit Undo/Redo
        TSMenuItemUndo.Enabled = Me.CanUndo
        TSMenuItemRedo.Enabled = Me.CanRedo

        ' cut, copy, paste and delete
        TSMenuItemCut.Enabled = Me.CanCopy
        TSMenuItemCopy.Enabled = Me.CanCopy
        TSMenuItemPaste.Enabled = Me.CanPaste
        TSMenuItemDelete.Enabled = Me.CanCopy
    End Sub

#End Region

    Private Sub TextControl_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl.Changed

        ' Marks the document dirty on the first change that leaves text. Later changes return
        ' early, so the title is rewritten once until a save, open or New clears gdirty. A change
        ' that empties the text neither sets nor clears the mark.
        On Error GoTo TextChanged_ErrHandler

        EnableToolbarButtons()

        ' Select All is enabled only when the document has text.
        If TextControl.Text = "" Then
            TSMenuItemAllSelect.Enabled = False
        Else
            TSMenuItemAllSelect.Enabled = True
        End If

        If TextControl.Text.Length = 0 Then
            Exit Sub
        End If
        If gdirty = True Then
            Exit Sub
        End If
        gdirty = True
        ' The * after the file name marks unsaved changes. filewrite, fileread and New write the
        ' title without it.
        Me.Text = "Voice Code" & " [" & dfilename & "]" & "*" & " --norrirex"

        Exit Sub

TextChanged_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TextControl_GotFocus(sender As Object, e As EventArgs) Handles TextControl.GotFocus
        'nop
        On Error GoTo TextGotFocus_ErrHandler

        EnableToolbarButtons()

        If TextControl.Text = "" Then
            TSMenuItemAllSelect.Enabled = False
        Else
            TSMenuItemAllSelect.Enabled = True
        End If

        Exit Sub

TextGotFocus_ErrHandler:
        Exit Sub
    End Sub


    Private Sub TextControl_InputPositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl.InputPositionChanged
        'nop
        On Error GoTo TextControl_InputPositionChanged_ErrHandler

        EnableToolbarButtons()

        If TextControl.Text = "" Then
            TSMenuItemAllSelect.Enabled = False
        Else
            TSMenuItemAllSelect.Enabled = True
        End If

        Exit Sub

TextControl_InputPositionChanged_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TSMenuItemSave_Click(sender As Object, e As EventArgs) Handles TSMenuItemSave.Click
        filesave()
    End Sub

    Private Sub TSMenuItemSaveAs_Click(sender As Object, e As EventArgs) Handles TSMenuItemSaveAs.Click
        filesaveas()
    End Sub

    Private Sub TSMenuItemNew_Click(sender As Object, e As EventArgs) Handles TSMenuItemNew.Click
        On Error GoTo TSMenuItemNew_Click_ErrHandler

        ' Emptying the text fires Changed, which returns at its empty check, so gdirty stays false
        ' as set below.
        TextControl.Text = ""
        dfilename = "無題"
        gdirty = False
        Me.Text = "Voice Code [無題]  --norrirex"

        Exit Sub

TSMenuItemNew_Click_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TSMenuItemOpen_Click(sender As Object, e As EventArgs) Handles TSMenuItemOpen.Click
        On Error GoTo TSMenuItemOpen_Click_ErrHandler

        ' Cancelling the dialog leaves the document untouched.
        Dim ofd As New OpenFileDialog
        ofd.Filter = txtfilter
        If ofd.ShowDialog(Me) = DialogResult.OK Then
            fileread(ofd.FileName)
        End If

        Exit Sub

TSMenuItemOpen_Click_ErrHandler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads a plain text file in code page 932, as filewrite writes it, and makes it the current one.
    ''' </summary>
    Private Sub fileread(filename As String)
        On Error GoTo fileread_ErrHandler

        ' If reading fails, the exception comes before the assignment, so the document and its
        ' name stay as they were and only the message appears.
        TextControl.Text = File.ReadAllText(filename, Encoding.GetEncoding(932))
        ' Loading fires Changed, which marks the title; a file just read is not changed.
        dfilename = filename
        gdirty = False
        Me.Text = "Voice Code" & " [" & dfilename & "]" & " --norrirex"

        Exit Sub

fileread_ErrHandler:
        MsgBox("ファイルを開けませんでした。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Saves to the current file, or asks for a name where the document has none yet.
    ''' </summary>
    Private Sub filesave()
        ' 無題 is the never-saved value set at load and by New, and it sends the save to the dialog.
        If dfilename = "無題" Then
            filesaveas()
        Else
            filewrite(dfilename)
        End If
    End Sub

    Private Sub filesaveas()
        On Error GoTo filesaveas_ErrHandler

        ' Uses the same filter as Open. A cancel writes nothing, and errors from the write itself
        ' are reported by filewrite.
        Dim sfd As New SaveFileDialog
        sfd.Filter = txtfilter
        If sfd.ShowDialog(Me) = DialogResult.OK Then
            filewrite(sfd.FileName)
        End If

        Exit Sub

filesaveas_ErrHandler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Writes the document as plain text in code page 932 (Japanese Windows) and makes that file
    ''' the current one.
    ''' </summary>
    Private Sub filewrite(filename As String)
        On Error GoTo filewrite_ErrHandler

        ' The name, dirty flag and title change only after the write succeeds, because an error
        ' jumps past them.
        File.WriteAllText(filename, TextControl.Text, Encoding.GetEncoding(932))
        dfilename = filename
        gdirty = False
        Me.Text = "Voice Code" & " [" & dfilename & "]" & " --norrirex"

        Exit Sub

filewrite_ErrHandler:
        MsgBox("ファイルを保存できませんでした。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Starts a dictation session in this order: local and web licence checks, device and network
    ''' checks, closing Chrome, opening the result page, joining the hub, closing chromedriver, then
    ''' launching the hidden Chrome. srn 0 means it was started from the toolbar. Other values skip
    ''' the toolbar changes and the interim text flush, and use a fixed refresh term of 10. Where the
    ''' start fails, the toolbar goes back to the stopped state whatever srn is.
    ''' </summary>
    Private Sub srstart(srn As Integer)

        ' A result of 0 ends the whole program at once with End.
        Dim fgwinchrome As Integer = vhashp.vsha1()
        If fgwinchrome = 0 Then
            MsgBox("ライセンスされていません。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
            End
        End If


        ' Navigate is asynchronous. The loop pumps messages so DocumentCompleted can run and move
        ' the flag off 0.
        wflgcheck = 0
        WebLicenseCheck()
        While wflgcheck = 0
            Application.DoEvents()
        End While
        ' Any value but 1 ends the program.
        Select Case wflgcheck
            Case 1
                'nop
            Case Else
                MsgBox("ライセンスされていません。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
                End
        End Select

        ' Shown on every start, including the restart from TSBtnReset.
        MsgBox("音声認識結果を任意のソフトに、" & vbNewLine & _
            "「Ctrl + V キー押下」または、「貼り付け操作」で" & _
            "貼り付けます。" & vbNewLine & _
            "「Escキー押下」でクリップボードをクリアします" _
                    , MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")

        Dim webserver As String
        Dim webservers As String()
        Dim webindex As Integer
        Dim hubserver As String
        Dim hubservers As String()
        Dim hubindex As Integer

        ' With no recording device nothing has started yet, so the only work is restoring the
        ' toolbar.
        If waveInGetNumDevs() <= 0 Then
            Dim wret As MsgBoxResult
            wret = MsgBox("録音デバイスがすべて無効になっています。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
            ' Nothing has started, so the toolbar goes back to the stopped state.
            TSBtnSRStart.Enabled = True
            TSBtnSRStop.Enabled = False
            TSBtnReset.Enabled = False
            TSLblRefreshTerm.Enabled = True
            TSNum.Enabled = True
            ' The box has only an OK button, so dismissing it opens the recording settings.
            If wret = MsgBoxResult.Ok Then
                recdevicedisp()
                Exit Sub
            End If
            Exit Sub
        Else
            ' The check only reports that some network interface is up. A server that cannot be
            ' reached is caught when the hub starts below.
            If Not System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                MsgBox("ネットワークに接続されていません。" & vbNewLine & _
                       "音声入力を実行するには、ネット接続が必要です。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
                TSBtnSRStart.Enabled = True
                TSBtnSRStop.Enabled = False
                TSBtnReset.Enabled = False
                TSLblRefreshTerm.Enabled = True
                TSNum.Enabled = True
                Exit Sub
            End If

            Dim localAllByName As Process()
            localAllByName = Process.GetProcessesByName("chrome")

            ' flginset is 0 before asking, 1 to kill every Chrome and 2 when the user declined.
            ' The question comes once, on the first process found, and not at all if no Chrome
            ' runs.
            Dim flginset As Integer = 0
            For Each item As Process In localAllByName
                If flginset = 0 Then
                    Dim msgret As MsgBoxResult
                    msgret = MsgBox("既にChromeが起動しています。" & vbNewLine _
                                    & "全てのChromeを強制的に閉じてもよろしいですか？" _
                                    , MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle) Or MsgBoxStyle.YesNo, "Voice Code")
                    If msgret = MsgBoxResult.Yes Then
                        'nop
                        flginset = 1
                    Else
                        flginset = 2
                    End If
                End If

                If flginset = 1 Then
                    item.Kill()
                ElseIf flginset = 2 Then
                    ' With srn other than 0, declining leaves Chrome running and the start goes
                    ' on.
                    If srn = 0 Then
                        TSBtnSRStart.Enabled = True
                        TSBtnSRStop.Enabled = False
                        TSBtnReset.Enabled = False
                        TSLblRefreshTerm.Enabled = True
                        TSNum.Enabled = True
                        Exit Sub
                    End If
                End If
            Next

            ' Mirrors the shrink in srstop; both use ggcpretextheight.
            PanelMain.Height = PanelMain.Height + ggcpretextheight
            Me.Height = Me.Height + ggcpretextheight
            GcPreTextBox.Visible = True

            formmsgp = New FormMsg
            formmsgp.LblMsg.Text = "Chromeを起動中です。そのまましばらくお待ちください。"
            formmsgp.Show()

            Cursor.Current = Cursors.WaitCursor

            ' Escape is registered with no modifier keys for the length of the session. srstop
            ' unregisters it.
            RegisterHotKey(Me.Handle.ToInt32(), WM_MyHotkeyId1, &H0, Keys.Escape)

            Dim wtextstr As String
            Dim wlenp As Integer

            ' A toolbar start moves any interim text left in the box to the end of the document
            ' before clearing the box. A restart leaves the box as it is.
            If srn = 0 Then
                If GcPreTextBox.Text <> "" Then
                    wtextstr = GcPreTextBox.Text
                    TextControl.Focus()
                    wlenp = TextControl.Text.Length
                    TextControl.Select(wlenp, wtextstr.Length)
                    TextControl.Selection.Text = wtextstr
                    TextControl.Focus()
                Else
                    'nop
                End If
                GcPreTextBox.Text = ""
            End If

            ' The GUID text is UTF-8 encoded and hashed to 32 bytes, and X2 turns them into 64
            ' uppercase hex characters.
            Dim newGuid = Guid.NewGuid()
            Dim arrGuid As Byte() = Encoding.UTF8.GetBytes(newGuid.ToString)

            Dim sha256 As System.Security.Cryptography.SHA256
            sha256 = New System.Security.Cryptography.SHA256CryptoServiceProvider
            Dim hashValue As Byte() = sha256.ComputeHash(arrGuid)

            Dim sb As New StringBuilder()
            For i As Integer = 0 To hashValue.Length - 1
                sb.AppendFormat("{0:X2}", hashValue(i))
            Next
            hash = sb.ToString()

            Dim resultindex As Integer
            ' Next(10) gives 0 to 9, so the page number resultindex + 1 runs from 1 to 10.
            resultindex = randomval.Next(10)

            'server selection
            webservers = New String() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10"}
            ' An index of 0 to 9 picks a server from 00 to 09.
            webindex = randomval.Next(10)
            webserver = webservers(webindex)

            ' Script errors on the result page raise no dialogs.
            WebBrowser1.ScriptErrorsSuppressed = True
            WebBrowser1.Navigate(New System.Uri("https://solrezo.example/VoiceCode/WebVoiceMain/" & webserver & "/" & "SRResult" & (resultindex + 1) & ".aspx?id=" & hash))
            ' Pumps messages until the page reports Complete, so the UI keeps painting.
            While Not WebBrowser1.ReadyState = WebBrowserReadyState.Complete
                Application.DoEvents()
            End While

            ' Timer1 runs only for a toolbar start. srstop stops it.
            If srn = 0 Then
                'タイマー開始
                TSBtnSRStart.Enabled = False
                TSBtnSRStop.Enabled = True
                Timer1.Start()
            Else
                'nop
            End If

            ' The first 20 of the 64 hex characters.
            usernamep = hash.Substring(0, 20)
            ' Both strings are 16 characters from pwchars. ivdatap comes from System.Random and
            ' fipassword from the cryptographic generator.
            ivdatap = GeneratePassword1(16)

            Dim fipassword As String = GeneratePassword2(16)

            Dim fnup As NumericUpDown
            fnup = CType(TSNum.Control, NumericUpDown)
            ' A restart always uses 10. A toolbar start uses the spinner's 1 to 60.
            Dim refreshterm As Integer = 10
            If srn = 0 Then
                refreshterm = Convert.ToInt32(fnup.Value)
            End If

            'server selection
            hubservers = New String() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10"}
            ' The hub server is picked separately from the web server, and its index goes to the
            ' page as ir.
            hubindex = randomval.Next(10)
            hubserver = hubservers(hubindex)
            hubConnection = New HubConnection("https://solrezo.example/VoiceCode/SVRVV3/" & hubserver & "/")

            Try
                myHub = hubConnection.CreateHubProxy("vHub")
                ' Wait blocks until the connection is up or has failed. A failure arrives wrapped
                ' in an AggregateException, which Catch As Exception takes.
                hubConnection.Start().Wait()
            Catch ex As Exception
                ' As where ChromeDriver fails below: the toolbar is reset and srstop(0) undoes the
                ' session setup.
                MsgBox("正しくネット接続されていない可能性があります。" & vbNewLine _
                       & "ネット接続を確認してください。" _
                       , MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
                TSBtnSRStart.Enabled = True
                TSBtnSRStop.Enabled = False
                TSBtnReset.Enabled = False
                TSLblRefreshTerm.Enabled = True
                TSNum.Enabled = True
                srstop(0)
                Exit Sub
            End Try

            ' Emptied so that wreceivemsg builds the session's clipboard text from nothing.
            System.Windows.Forms.Clipboard.Clear()

            _dispather = System.Windows.Threading.Dispatcher.CurrentDispatcher
            ' Receive carries final results and ReceiveInterTrim interim ones. Invoke runs each
            ' handler on the UI thread and waits for it to finish.
            myHub.On(Of String, String)("Receive",
                                    Sub(username, message)
                                        _dispather.Invoke(
                    Sub()
                        wreceivemsg(username, message)
                    End Sub)
                                    End Sub)

            myHub.On(Of String, String)("ReceiveInterTrim",
                                    Sub(username, message)
                                        _dispather.Invoke(
                    Sub()
                        wreceivemsgtrim(username, message)
                    End Sub)
                                    End Sub)

            ' The handlers are in place before Join is invoked with the session id. The returned
            ' task is not awaited.
            myHub.Invoke("Join", usernamep)

            Dim localAllByName2 As Process()
            ' Any chromedriver processes still running are killed before a new driver starts.
            localAllByName2 = Process.GetProcessesByName("chromedriver")

            For Each item2 As Process In localAllByName2
                item2.Kill()
            Next

            'errorの場合フレームワークアップグレードの聞く
            Try
                service = ChromeDriverService.CreateDefaultService()
                service.HideCommandPromptWindow = True
                Dim options As New ChromeOptions()
                ' The window sits 2000 pixels above the top of the screen, out of view. The fake
                ' media UI flag makes Chrome grant microphone requests without a prompt.
                options.AddArgument("--window-position=0,-2000")
                options.AddArgument("--window-size=1015,800")
                options.AddArgument("--disable-infobars")
                options.AddArgument("--allow-running-insecure-content")
                options.AddArgument("--use-fake-ui-for-media-stream")

                webDriver = New ChromeDriver(service, options)
                ' Page parameters: id is usernamep, iv is ivdatap, ip is fipassword, it is the
                ' refresh term and ir is the hub server index.
                webDriver.Navigate().GoToUrl("https://solrezo.example/VoiceCode/WebVoiceMain/" & webserver & "/" & "Default.aspx?id=" & usernamep _
                                       & "&iv=" & ivdatap _
                                       & "&ip=" & fipassword _
                                        & "&it=" & refreshterm _
                                        & "&ir=" & hubserver _
                                       )
            Catch ex As Exception
                ' The hub is already joined here, so srstop(0) below disposes it and kills the
                ' drivers. webDriver is still Nothing when its constructor failed.
                Timer1.Stop()
                MsgBox("ご利用のChromeのバージョンとchromedriverに不整合があります。" & vbNewLine _
                       & "更新が必要です。" & vbNewLine _
                       & "説明ページを開きます。", MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
                System.Diagnostics.Process.Start("https://cybevel.example/faq/")
                TSBtnSRStart.Enabled = True
                TSBtnSRStop.Enabled = False
                TSBtnReset.Enabled = False
                TSLblRefreshTerm.Enabled = True
                TSNum.Enabled = True
                srstop(0)
            End Try

            Cursor.Current = Cursors.Default

            formmsgp.Close()

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Asks the program's server for the licence page. WebBrowserCheck_DocumentCompleted sets
    ''' wflgcheck from it: 1 where the page grants the licence, else 2.
    ''' </summary>
    Private Sub WebLicenseCheck()
        On Error GoTo WebLicenseCheck_ErrHandler

        ' If Navigate itself throws, the handler sets 2 directly so the wait loop in srstart ends.
        WebBrowserCheck.Navigate(New System.Uri("https://solrezo.example/VoiceCode/License/LicenseCheck.aspx"))

        Exit Sub

WebLicenseCheck_ErrHandler:
        wflgcheck = 2
        Exit Sub
    End Sub

    Private Sub WebBrowserCheck_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowserCheck.DocumentCompleted
        On Error GoTo WebBrowserCheck_DocumentCompleted_ErrHandler

        ' The licence is granted only when the trimmed page body is exactly OK.
        If WebBrowserCheck.DocumentText.Trim() = "OK" Then
            wflgcheck = 1
        Else
            wflgcheck = 2
        End If

        Exit Sub

WebBrowserCheck_DocumentCompleted_ErrHandler:
        wflgcheck = 2
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the Recording tab of Windows' sound settings.
    ''' </summary>
    Private Sub recdevicedisp()
        On Error GoTo recdevicedisp_ErrHandler

        Process.Start("control", "mmsys.cpl,,1")

        Exit Sub

recdevicedisp_ErrHandler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns n characters, each picked with System.Random from the 62 in pwchars.
    ''' </summary>
    Private Function GeneratePassword1(n As Integer) As String
        Dim sb As New StringBuilder()
        For i As Integer = 1 To n
            sb.Append(pwchars(randomval.Next(pwchars.Length)))
        Next
        Return sb.ToString()
    End Function

    Private Function GeneratePassword2(n As Integer) As String
        ' n random bytes, each mapped into pwchars by Mod 62. For example, byte 200 gives 200 Mod
        ' 62 = 14, the letter O.
        Dim rbytes(n - 1) As Byte
        Dim rng As New RNGCryptoServiceProvider()
        rng.GetBytes(rbytes)
        Dim sb As New StringBuilder()
        For Each b As Byte In rbytes
            sb.Append(pwchars(b Mod pwchars.Length))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Waits ms milliseconds while pumping messages, so that forms still paint.
    ''' </summary>
    Private Sub Wait(ms As Integer)
        ' Each round sleeps 10 ms, so the wait can run about one round past ms.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' A final result: appended to the clipboard's text and to the end of the document, as srstop
    ''' flushes interim text, and the interim text box is emptied.
    ''' </summary>
    Private Sub wreceivemsg(username As String, message As String)
        On Error GoTo wreceivemsg_ErrHandler

        Dim currentclip As String
        ' Results build up on the clipboard one line each. With A and a newline already there,
        ' message B leaves A, a newline, B and a newline.
        currentclip = System.Windows.Forms.Clipboard.GetText()
        System.Windows.Forms.Clipboard.SetText(currentclip & message & vbNewLine)
        Dim lenc As Integer = TextControl.Text.Length
        ' A zero-length selection at the end makes the insert go there, wherever the caret was.
        TextControl.Select(lenc, 0)
        TextControl.Selection.Text = message & vbNewLine
        GcPreTextBox.Text = ""

        Exit Sub

wreceivemsg_ErrHandler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' An interim result: shown in the interim text box until the final one arrives.
    ''' </summary>
    Private Sub wreceivemsgtrim(username As String, message As String)
        ' Each interim message replaces the whole box. wreceivemsg clears it when the final result
        ' comes.
        GcPreTextBox.Text = message
    End Sub

    ''' <summary>
    ''' Takes a session down in order: timer, window height, progress window, driver, hub, leftover
    ''' chromedriver processes. srn 0 also restores the toolbar and moves the interim text into the
    ''' document. srn 1, used by Reset, skips both.
    ''' </summary>
    Private Sub srstop(srn As Integer)

        On Error GoTo srstop_ErrHandler

        Timer1.Stop()

        PanelMain.Height = PanelMain.Height - ggcpretextheight
        Me.Height = Me.Height - ggcpretextheight
        GcPreTextBox.Visible = False

        ' The start window is closed before the shutdown one is shown.
        formmsgp.Close()
        formmsgp = New FormMsg
        formmsgp.LblMsg.Text = "Chromeを終了中です。そのまましばらくお待ちください。"
        formmsgp.Show()

        ' Waiting 500 ms with messages pumped lets the new window paint before the blocking Quit
        ' call.
        Wait(500)

        Cursor.Current = Cursors.WaitCursor

        ' Quit closes the browser and its driver, and any chromedriver processes still left are
        ' killed after it. The driver is empty where it failed to start.
        If webDriver IsNot Nothing Then webDriver.Quit()
        webDriver = Nothing
        ' The session's hub connection ends with it; srstart opens a new one.
        If hubConnection IsNot Nothing Then hubConnection.Dispose()

        Dim localAllByName2 As Process()
        localAllByName2 = Process.GetProcessesByName("chromedriver")

        For Each item2 As Process In localAllByName2
            item2.Kill()
        Next

        If srn = 0 Then
            TSBtnSRStart.Enabled = True
            TSBtnSRStop.Enabled = False
            TSBtnReset.Enabled = False
            ' Same format as wreceivemsg: the text plus a newline goes to the clipboard and to the
            ' end of the document.
            If GcPreTextBox.Text.Length > 0 Then
                Dim currentclip As String
                currentclip = System.Windows.Forms.Clipboard.GetText()
                System.Windows.Forms.Clipboard.SetText(currentclip & GcPreTextBox.Text & vbNewLine)
                TextControl.Focus()
                Dim lenc As Integer = TextControl.Text.Length
                TextControl.Select(lenc, GcPreTextBox.Text.Length)
                TextControl.Selection.Text = GcPreTextBox.Text & vbNewLine
                GcPreTextBox.Text = ""
                TextControl.Focus()
            End If

        End If

        Cursor.Current = Cursors.Default

        formmsgp.Close()

        ' Releasing Escape returns the key to other programs once the session ends.
        UnregisterHotKey(Me.Handle.ToInt32(), WM_MyHotkeyId1)


        Exit Sub
srstop_ErrHandler:
        ' The rest of the teardown is skipped here, but the open progress window is still closed.
        formmsgp.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Replaces the whole document through the TextControl, so that Undo takes it back and the
    ''' title's dirty mark follows as for typing.
    ''' </summary>
    Private Sub textreplace(newtext As String)
        TextControl.SelectAll()
        TextControl.Selection.Text = newtext
    End Sub

    Private Sub TSMenuItemRemoveCR_Click(sender As Object, e As EventArgs) Handles TSMenuItemRemoveCR.Click
        On Error GoTo TSMenuItemRemoveCR_Click_ErrHandler

        ' Removes every CR and LF, joining all lines into one.
        textreplace(TextControl.Text.Replace(vbCr, "").Replace(vbLf, ""))

        Exit Sub

TSMenuItemRemoveCR_Click_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TStripMenuItemSpaceDel_Click(sender As Object, e As EventArgs) Handles TStripMenuItemSpaceDel.Click
        On Error GoTo TStripMenuItemSpaceDel_Click_ErrHandler

        ' Removes both half-width and full-width spaces.
        textreplace(TextControl.Text.Replace(" ", "").Replace("　", ""))

        Exit Sub

TStripMenuItemSpaceDel_Click_ErrHandler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Recognised text comes one utterance a line, with spaces at its pauses: each pause inside a
    ''' line becomes 、 and each line that does not already end in a mark gets 。.
    ''' </summary>
    Private Sub TSBtnKutoTen_Click(sender As Object, e As EventArgs) Handles TSBtnKutoTen.Click
        On Error GoTo TSBtnKutoTen_Click_ErrHandler

        ' Splitting on LF leaves a CR on each CRLF line, which Trim removes. Joining with LF alone
        ' turns CRLF endings into LF.
        Dim lines As String() = TextControl.Text.Split(CChar(vbLf))
        For i As Integer = 0 To lines.Length - 1
            ' For example, 今日は, a space, 晴れ, two spaces and です, with a trailing CR, becomes
            ' 今日は、晴れ、です and then gets 。 below.
            lines(i) = System.Text.RegularExpressions.Regex.Replace(lines(i).Trim(" "c, "　"c, CChar(vbCr)), "[ 　]+", "、")
            ' Only the full-width marks in the list count, so a line ending in an ASCII ? or !
            ' still gets 。. Empty lines stay empty.
            If lines(i) <> "" AndAlso "。、？！".IndexOf(lines(i).Chars(lines(i).Length - 1)) < 0 Then
                lines(i) = lines(i) & "。"
            End If
        Next
        textreplace(String.Join(vbLf, lines))

        Exit Sub

TSBtnKutoTen_Click_ErrHandler:
        Exit Sub
    End Sub

    Private Sub TSMenuItemVersion_Click(sender As Object, e As EventArgs) Handles TSMenuItemVersion.Click
        MsgBox("Voice Code" & vbNewLine & "バージョン " & My.Application.Info.Version.ToString(), MsgBoxStyle.MsgBoxSetForeground Or CType(&H40000, MsgBoxStyle), "Voice Code")
    End Sub

    Private Sub TSMenuItemEnd_Click(sender As Object, e As EventArgs) Handles TSMenuItemEnd.Click
        Me.Close()
    End Sub

    Private Sub TSBtnSRStart_Click(sender As Object, e As EventArgs) Handles TSBtnSRStart.Click
        On Error GoTo err

        ' The toolbar is put in the running state before srstart, whose failure paths turn it
        ' back.
        TSBtnSRStart.Enabled = False
        TSBtnSRStop.Enabled = True
        TSBtnReset.Enabled = True
        TSLblRefreshTerm.Enabled = False
        TSNum.Enabled = False
        srstart(0)
        Exit Sub
err:

    End Sub

    ''' <summary>
    ''' Restarts a running session without touching the toolbar (srn 1).
    ''' </summary>
    Private Sub TSBtnReset_Click(sender As Object, e As EventArgs) Handles TSBtnReset.Click
        On Error GoTo err

        ' With srn 1 neither call touches the toolbar, and any interim text stays in its box.
        srstop(1)
        srstart(1)
        Exit Sub
err:

    End Sub

    Private Sub TSBtnRecDevice_Click(sender As Object, e As EventArgs) Handles TSBtnRecDevice.Click
        recdevicedisp()
    End Sub

    Private Sub TSBtnHowtoMic_Click(sender As Object, e As EventArgs) Handles TSBtnHowtoMic.Click
        On Error GoTo err

        System.Diagnostics.Process.Start("https://cybevel.example/faq/")
        Exit Sub
err:

    End Sub

    Private Sub TSBtnSRStop_Click(sender As Object, e As EventArgs) Handles TSBtnSRStop.Click
        On Error GoTo err

        ' The toolbar goes back to the stopped state first, and srstop(0) repeats this and moves
        ' the interim text into the document.
        TSBtnSRStart.Enabled = True
        TSBtnSRStop.Enabled = False
        TSBtnReset.Enabled = False
        TSLblRefreshTerm.Enabled = True
        TSNum.Enabled = True
        srstop(0)
        Exit Sub
err:

    End Sub


End Class
