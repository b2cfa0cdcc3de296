<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.TextControl = New TXTextControl.TextControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMenuItemUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMenuItemCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMenuItemAllSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMenuItemNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMenuItemRemoveCR = New System.Windows.Forms.ToolStripMenuItem()
        Me.TStripMenuItemSpaceDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMenuItemVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMenuItemEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulerBar1 = New TXTextControl.RulerBar()
        Me.StatusBar1 = New TXTextControl.StatusBar()
        Me.RulerBar2 = New TXTextControl.RulerBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRec = New System.Windows.Forms.Timer(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.GcPreTextBox = New GrapeCity.Win.Editors.GcTextBox(Me.components)
        Me.ToolStripRecCheck = New System.Windows.Forms.ToolStrip()
        Me.TSLblInputLevel = New System.Windows.Forms.ToolStripLabel()
        Me.TSBtnSoundRec = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnSoundRecStop = New System.Windows.Forms.ToolStripButton()
        Me.TSTBPreLebelColor = New System.Windows.Forms.ToolStripTextBox()
        Me.TSTBPreLebelWord = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBtnSoundPlay = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnSoundStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMic = New System.Windows.Forms.ToolStrip()
        Me.TSLblSR = New System.Windows.Forms.ToolStripLabel()
        Me.TSBtnSRStart = New System.Windows.Forms.ToolStripButton()
        Me.TSBtnSRStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSLblRefreshTerm = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBtnReset = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBtnRecDevice = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBtnKutoTen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBtnHowtoMic = New System.Windows.Forms.ToolStripButton()
        Me.TimerPlay = New System.Windows.Forms.Timer(Me.components)
        Me.WebBrowserCheck = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.PanelText = New System.Windows.Forms.Panel()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GcPreTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripRecCheck.SuspendLayout()
        Me.ToolStripMic.SuspendLayout()
        Me.PanelText.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextControl
        '
        Me.TextControl.BorderStyle = TXTextControl.BorderStyle.FixedSingleInner
        Me.TextControl.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TextControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextControl.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextControl.Location = New System.Drawing.Point(25, 25)
        Me.TextControl.Name = "TextControl"
        Me.TextControl.RulerBar = Me.RulerBar1
        Me.TextControl.Size = New System.Drawing.Size(959, 366)
        Me.TextControl.StatusBar = Me.StatusBar1
        Me.TextControl.TabIndex = 4
        Me.TextControl.TabStop = False
        Me.TextControl.VerticalRulerBar = Me.RulerBar2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMenuItemUndo, Me.TSMenuItemRedo, Me.ToolStripSeparator5, Me.TSMenuItemCut, Me.TSMenuItemCopy, Me.TSMenuItemPaste, Me.TSMenuItemDelete, Me.ToolStripSeparator9, Me.TSMenuItemAllSelect, Me.ToolStripSeparator7, Me.TSMenuItemNew, Me.TSMenuItemOpen, Me.TSMenuItemSave, Me.TSMenuItemSaveAs, Me.ToolStripSeparator13, Me.TSMenuItemRemoveCR, Me.TStripMenuItemSpaceDel, Me.ToolStripSeparator15, Me.TSMenuItemVersion, Me.TSMenuItemEnd})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(196, 364)
        '
        'TSMenuItemUndo
        '
        Me.TSMenuItemUndo.Image = Global.VoiceCode.My.Resources.Resources.arrow_undo
        Me.TSMenuItemUndo.Name = "TSMenuItemUndo"
        Me.TSMenuItemUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.TSMenuItemUndo.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemUndo.Text = "元に戻す"
        '
        'TSMenuItemRedo
        '
        Me.TSMenuItemRedo.Image = Global.VoiceCode.My.Resources.Resources.arrow_redo
        Me.TSMenuItemRedo.Name = "TSMenuItemRedo"
        Me.TSMenuItemRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.TSMenuItemRedo.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemRedo.Text = "やり直し"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(192, 6)
        '
        'TSMenuItemCut
        '
        Me.TSMenuItemCut.Image = Global.VoiceCode.My.Resources.Resources.cut
        Me.TSMenuItemCut.Name = "TSMenuItemCut"
        Me.TSMenuItemCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.TSMenuItemCut.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemCut.Text = "切り取り"
        '
        'TSMenuItemCopy
        '
        Me.TSMenuItemCopy.Image = Global.VoiceCode.My.Resources.Resources.page_white_copy
        Me.TSMenuItemCopy.Name = "TSMenuItemCopy"
        Me.TSMenuItemCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.TSMenuItemCopy.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemCopy.Text = "コピー"
        '
        'TSMenuItemPaste
        '
        Me.TSMenuItemPaste.Image = Global.VoiceCode.My.Resources.Resources.paste_plain
        Me.TSMenuItemPaste.Name = "TSMenuItemPaste"
        Me.TSMenuItemPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.TSMenuItemPaste.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemPaste.Text = "貼り付け"
        '
        'TSMenuItemDelete
        '
        Me.TSMenuItemDelete.Image = CType(resources.GetObject("TSMenuItemDelete.Image"), System.Drawing.Image)
        Me.TSMenuItemDelete.Name = "TSMenuItemDelete"
        Me.TSMenuItemDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.TSMenuItemDelete.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemDelete.Text = "削除"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(192, 6)
        '
        'TSMenuItemAllSelect
        '
        Me.TSMenuItemAllSelect.Image = CType(resources.GetObject("TSMenuItemAllSelect.Image"), System.Drawing.Image)
        Me.TSMenuItemAllSelect.Name = "TSMenuItemAllSelect"
        Me.TSMenuItemAllSelect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.TSMenuItemAllSelect.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemAllSelect.Text = "すべて選択"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(192, 6)
        '
        'TSMenuItemNew
        '
        Me.TSMenuItemNew.Image = Global.VoiceCode.My.Resources.Resources.page_white
        Me.TSMenuItemNew.Name = "TSMenuItemNew"
        Me.TSMenuItemNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.TSMenuItemNew.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemNew.Text = "新規作成"
        '
        'TSMenuItemOpen
        '
        Me.TSMenuItemOpen.Image = Global.VoiceCode.My.Resources.Resources.folder_page_white
        Me.TSMenuItemOpen.Name = "TSMenuItemOpen"
        Me.TSMenuItemOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.TSMenuItemOpen.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemOpen.Text = "開く..."
        '
        'TSMenuItemSave
        '
        Me.TSMenuItemSave.Image = CType(resources.GetObject("TSMenuItemSave.Image"), System.Drawing.Image)
        Me.TSMenuItemSave.Name = "TSMenuItemSave"
        Me.TSMenuItemSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.TSMenuItemSave.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemSave.Text = "上書き保存"
        '
        'TSMenuItemSaveAs
        '
        Me.TSMenuItemSaveAs.Image = CType(resources.GetObject("TSMenuItemSaveAs.Image"), System.Drawing.Image)
        Me.TSMenuItemSaveAs.Name = "TSMenuItemSaveAs"
        Me.TSMenuItemSaveAs.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.TSMenuItemSaveAs.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemSaveAs.Text = "名前を付けて保存..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(192, 6)
        '
        'TSMenuItemRemoveCR
        '
        Me.TSMenuItemRemoveCR.Image = CType(resources.GetObject("TSMenuItemRemoveCR.Image"), System.Drawing.Image)
        Me.TSMenuItemRemoveCR.Name = "TSMenuItemRemoveCR"
        Me.TSMenuItemRemoveCR.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.TSMenuItemRemoveCR.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemRemoveCR.Text = "改行を除去"
        '
        'TStripMenuItemSpaceDel
        '
        Me.TStripMenuItemSpaceDel.Image = CType(resources.GetObject("TStripMenuItemSpaceDel.Image"), System.Drawing.Image)
        Me.TStripMenuItemSpaceDel.Name = "TStripMenuItemSpaceDel"
        Me.TStripMenuItemSpaceDel.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.TStripMenuItemSpaceDel.Size = New System.Drawing.Size(195, 22)
        Me.TStripMenuItemSpaceDel.Text = "スペースを削除"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(192, 6)
        '
        'TSMenuItemVersion
        '
        Me.TSMenuItemVersion.Image = CType(resources.GetObject("TSMenuItemVersion.Image"), System.Drawing.Image)
        Me.TSMenuItemVersion.Name = "TSMenuItemVersion"
        Me.TSMenuItemVersion.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.TSMenuItemVersion.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemVersion.Text = "バージョン情報"
        '
        'TSMenuItemEnd
        '
        Me.TSMenuItemEnd.Image = CType(resources.GetObject("TSMenuItemEnd.Image"), System.Drawing.Image)
        Me.TSMenuItemEnd.Name = "TSMenuItemEnd"
        Me.TSMenuItemEnd.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.TSMenuItemEnd.Size = New System.Drawing.Size(195, 22)
        Me.TSMenuItemEnd.Text = "終了"
        '
        'RulerBar1
        '
        Me.RulerBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RulerBar1.Location = New System.Drawing.Point(0, 0)
        Me.RulerBar1.Name = "RulerBar1"
        Me.RulerBar1.Size = New System.Drawing.Size(984, 25)
        Me.RulerBar1.TabIndex = 8
        Me.RulerBar1.Text = "RulerBar1"
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusBar1.ColumnText = "列 "
        Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar1.LineText = "行 "
        Me.StatusBar1.Location = New System.Drawing.Point(25, 369)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.PageText = "ページ "
        Me.StatusBar1.SectionText = "セクション "
        Me.StatusBar1.ShowSection = False
        Me.StatusBar1.ShowSectionCounter = False
        Me.StatusBar1.Size = New System.Drawing.Size(959, 22)
        Me.StatusBar1.TabIndex = 3
        '
        'RulerBar2
        '
        Me.RulerBar2.Alignment = TXTextControl.RulerBarAlignment.Top
        Me.RulerBar2.Dock = System.Windows.Forms.DockStyle.Left
        Me.RulerBar2.Location = New System.Drawing.Point(0, 25)
        Me.RulerBar2.Name = "RulerBar2"
        Me.RulerBar2.Size = New System.Drawing.Size(25, 366)
        Me.RulerBar2.TabIndex = 9
        Me.RulerBar2.Text = "RulerBar2"
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'TimerRec
        '
        Me.TimerRec.Interval = 1000
        '
        'GcShortcut1
        '
        '
        'GcPreTextBox
        '
        Me.GcPreTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GcPreTextBox.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GcPreTextBox.Location = New System.Drawing.Point(0, 39)
        Me.GcPreTextBox.Multiline = True
        Me.GcPreTextBox.Name = "GcPreTextBox"
        Me.GcPreTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GcShortcut1.SetShortcuts(Me.GcPreTextBox, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.GcPreTextBox}, New String() {"ShortcutClear"}))
        Me.GcPreTextBox.Size = New System.Drawing.Size(984, 60)
        Me.GcPreTextBox.TabIndex = 12
        '
        'ToolStripRecCheck
        '
        Me.ToolStripRecCheck.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStripRecCheck.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripRecCheck.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStripRecCheck.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLblInputLevel, Me.TSBtnSoundRec, Me.TSBtnSoundRecStop, Me.TSTBPreLebelColor, Me.TSTBPreLebelWord, Me.ToolStripSeparator40, Me.TSBtnSoundPlay, Me.TSBtnSoundStop, Me.ToolStripSeparator34})
        Me.ToolStripRecCheck.Location = New System.Drawing.Point(0, 99)
        Me.ToolStripRecCheck.Name = "ToolStripRecCheck"
        Me.ToolStripRecCheck.Size = New System.Drawing.Size(984, 31)
        Me.ToolStripRecCheck.TabIndex = 1047
        '
        'TSLblInputLevel
        '
        Me.TSLblInputLevel.BackColor = System.Drawing.SystemColors.Control
        Me.TSLblInputLevel.Name = "TSLblInputLevel"
        Me.TSLblInputLevel.Size = New System.Drawing.Size(178, 28)
        Me.TSLblInputLevel.Text = "入力音声のレベル（最大10秒）："
        '
        'TSBtnSoundRec
        '
        Me.TSBtnSoundRec.Image = CType(resources.GetObject("TSBtnSoundRec.Image"), System.Drawing.Image)
        Me.TSBtnSoundRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnSoundRec.Name = "TSBtnSoundRec"
        Me.TSBtnSoundRec.Size = New System.Drawing.Size(83, 28)
        Me.TSBtnSoundRec.Text = "録音開始"
        '
        'TSBtnSoundRecStop
        '
        Me.TSBtnSoundRecStop.Enabled = False
        Me.TSBtnSoundRecStop.Image = CType(resources.GetObject("TSBtnSoundRecStop.Image"), System.Drawing.Image)
        Me.TSBtnSoundRecStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnSoundRecStop.Name = "TSBtnSoundRecStop"
        Me.TSBtnSoundRecStop.Size = New System.Drawing.Size(83, 28)
        Me.TSBtnSoundRecStop.Text = "録音停止"
        '
        'TSTBPreLebelColor
        '
        Me.TSTBPreLebelColor.AutoSize = False
        Me.TSTBPreLebelColor.BackColor = System.Drawing.Color.White
        Me.TSTBPreLebelColor.Name = "TSTBPreLebelColor"
        Me.TSTBPreLebelColor.ReadOnly = True
        Me.TSTBPreLebelColor.Size = New System.Drawing.Size(20, 25)
        '
        'TSTBPreLebelWord
        '
        Me.TSTBPreLebelWord.AutoSize = False
        Me.TSTBPreLebelWord.ForeColor = System.Drawing.Color.Black
        Me.TSTBPreLebelWord.Name = "TSTBPreLebelWord"
        Me.TSTBPreLebelWord.Size = New System.Drawing.Size(80, 28)
        Me.TSTBPreLebelWord.Text = "状態の目安"
        Me.TSTBPreLebelWord.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(6, 31)
        '
        'TSBtnSoundPlay
        '
        Me.TSBtnSoundPlay.Image = CType(resources.GetObject("TSBtnSoundPlay.Image"), System.Drawing.Image)
        Me.TSBtnSoundPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnSoundPlay.Name = "TSBtnSoundPlay"
        Me.TSBtnSoundPlay.Size = New System.Drawing.Size(59, 28)
        Me.TSBtnSoundPlay.Text = "再生"
        '
        'TSBtnSoundStop
        '
        Me.TSBtnSoundStop.Enabled = False
        Me.TSBtnSoundStop.Image = CType(resources.GetObject("TSBtnSoundStop.Image"), System.Drawing.Image)
        Me.TSBtnSoundStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnSoundStop.Name = "TSBtnSoundStop"
        Me.TSBtnSoundStop.Size = New System.Drawing.Size(59, 28)
        Me.TSBtnSoundStop.Text = "停止"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripMic
        '
        Me.ToolStripMic.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMic.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripMic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLblSR, Me.TSBtnSRStart, Me.TSBtnSRStop, Me.ToolStripSeparator16, Me.TSLblRefreshTerm, Me.ToolStripSeparator17, Me.TSBtnReset, Me.ToolStripSeparator37, Me.TSBtnRecDevice, Me.ToolStripSeparator1, Me.ToolStripSeparator2, Me.TSBtnKutoTen, Me.ToolStripSeparator3, Me.TSBtnHowtoMic})
        Me.ToolStripMic.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMic.Name = "ToolStripMic"
        Me.ToolStripMic.Size = New System.Drawing.Size(984, 39)
        Me.ToolStripMic.TabIndex = 8
        Me.ToolStripMic.Text = "ToolStrip3"
        '
        'TSLblSR
        '
        Me.TSLblSR.Name = "TSLblSR"
        Me.TSLblSR.Size = New System.Drawing.Size(58, 36)
        Me.TSLblSR.Text = "音声認識:"
        '
        'TSBtnSRStart
        '
        Me.TSBtnSRStart.Image = CType(resources.GetObject("TSBtnSRStart.Image"), System.Drawing.Image)
        Me.TSBtnSRStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnSRStart.Name = "TSBtnSRStart"
        Me.TSBtnSRStart.Size = New System.Drawing.Size(67, 36)
        Me.TSBtnSRStart.Text = "開始"
        '
        'TSBtnSRStop
        '
        Me.TSBtnSRStop.Image = CType(resources.GetObject("TSBtnSRStop.Image"), System.Drawing.Image)
        Me.TSBtnSRStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnSRStop.Name = "TSBtnSRStop"
        Me.TSBtnSRStop.Size = New System.Drawing.Size(67, 36)
        Me.TSBtnSRStop.Text = "停止"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 39)
        '
        'TSLblRefreshTerm
        '
        Me.TSLblRefreshTerm.Name = "TSLblRefreshTerm"
        Me.TSLblRefreshTerm.Size = New System.Drawing.Size(118, 36)
        Me.TSLblRefreshTerm.Text = "リフレッシュ間隔［秒］"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 39)
        '
        'TSBtnReset
        '
        Me.TSBtnReset.Image = CType(resources.GetObject("TSBtnReset.Image"), System.Drawing.Image)
        Me.TSBtnReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnReset.Name = "TSBtnReset"
        Me.TSBtnReset.Size = New System.Drawing.Size(77, 36)
        Me.TSBtnReset.Text = "リセット"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 39)
        '
        'TSBtnRecDevice
        '
        Me.TSBtnRecDevice.Image = CType(resources.GetObject("TSBtnRecDevice.Image"), System.Drawing.Image)
        Me.TSBtnRecDevice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnRecDevice.Name = "TSBtnRecDevice"
        Me.TSBtnRecDevice.Size = New System.Drawing.Size(104, 36)
        Me.TSBtnRecDevice.Text = "録音デバイス"
        Me.TSBtnRecDevice.ToolTipText = "録音デバイス"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'TSBtnKutoTen
        '
        Me.TSBtnKutoTen.Image = CType(resources.GetObject("TSBtnKutoTen.Image"), System.Drawing.Image)
        Me.TSBtnKutoTen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnKutoTen.Name = "TSBtnKutoTen"
        Me.TSBtnKutoTen.Size = New System.Drawing.Size(103, 36)
        Me.TSBtnKutoTen.Text = "句読点付与"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'TSBtnHowtoMic
        '
        Me.TSBtnHowtoMic.Image = CType(resources.GetObject("TSBtnHowtoMic.Image"), System.Drawing.Image)
        Me.TSBtnHowtoMic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBtnHowtoMic.Name = "TSBtnHowtoMic"
        Me.TSBtnHowtoMic.Size = New System.Drawing.Size(77, 36)
        Me.TSBtnHowtoMic.Text = "使い方"
        '
        'TimerPlay
        '
        '
        'WebBrowserCheck
        '
        Me.WebBrowserCheck.Location = New System.Drawing.Point(65, 40)
        Me.WebBrowserCheck.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserCheck.Name = "WebBrowserCheck"
        Me.WebBrowserCheck.ScriptErrorsSuppressed = True
        Me.WebBrowserCheck.Size = New System.Drawing.Size(37, 20)
        Me.WebBrowserCheck.TabIndex = 1049
        Me.WebBrowserCheck.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(846, 35)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(49, 25)
        Me.WebBrowser1.TabIndex = 10
        Me.WebBrowser1.Visible = False
        '
        'PanelText
        '
        Me.PanelText.Controls.Add(Me.WebBrowser1)
        Me.PanelText.Controls.Add(Me.StatusBar1)
        Me.PanelText.Controls.Add(Me.WebBrowserCheck)
        Me.PanelText.Controls.Add(Me.TextControl)
        Me.PanelText.Controls.Add(Me.RulerBar2)
        Me.PanelText.Controls.Add(Me.RulerBar1)
        Me.PanelText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelText.Location = New System.Drawing.Point(0, 130)
        Me.PanelText.Name = "PanelText"
        Me.PanelText.Size = New System.Drawing.Size(984, 391)
        Me.PanelText.TabIndex = 1050
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GcPreTextBox)
        Me.PanelMain.Controls.Add(Me.ToolStripRecCheck)
        Me.PanelMain.Controls.Add(Me.ToolStripMic)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(984, 130)
        Me.PanelMain.TabIndex = 1051
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 521)
        Me.Controls.Add(Me.PanelText)
        Me.Controls.Add(Me.PanelMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(980, 39)
        Me.Name = "FormMain"
        Me.Text = "Voice Code [無題]  --norrirex"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GcPreTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripRecCheck.ResumeLayout(False)
        Me.ToolStripRecCheck.PerformLayout()
        Me.ToolStripMic.ResumeLayout(False)
        Me.ToolStripMic.PerformLayout()
        Me.PanelText.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
