<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnListItemAdd = New System.Windows.Forms.Button
        Me.btnDeleteAll = New System.Windows.Forms.Button
        Me.ColorDialog = New System.Windows.Forms.ColorDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.pbxSample = New System.Windows.Forms.PictureBox
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.slblItem = New System.Windows.Forms.ToolStripStatusLabel
        Me.slblFile = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuItemSaveImage = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuItemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemScaleEven = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemScaleLinear = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemScaleExp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuItemUDReverse = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmOption = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemLstvBackColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemSaveSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemSaveAuto = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHelpHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tssHelp01 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiHelpVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.btnListItemDelete = New System.Windows.Forms.Button
        Me.pbxLegend = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.nudB = New System.Windows.Forms.NumericUpDown
        Me.nudG = New System.Windows.Forms.NumericUpDown
        Me.nudR = New System.Windows.Forms.NumericUpDown
        Me.nudAlfa = New System.Windows.Forms.NumericUpDown
        Me.lblG = New System.Windows.Forms.Label
        Me.lblB = New System.Windows.Forms.Label
        Me.lblR = New System.Windows.Forms.Label
        Me.lblAlfa = New System.Windows.Forms.Label
        Me.lblColorBorderList = New System.Windows.Forms.Label
        Me.gpbColorEdit = New System.Windows.Forms.GroupBox
        Me.lstvColorBorder = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.tsStandard = New System.Windows.Forms.ToolStrip
        Me.tbtnNew = New System.Windows.Forms.ToolStripButton
        Me.tbtnOpen = New System.Windows.Forms.ToolStripButton
        Me.tbtnSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tbtnHelp = New System.Windows.Forms.ToolStripButton
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.tsmiHelpRegist = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHelpActivate = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHelpFeedback = New System.Windows.Forms.ToolStripMenuItem
        Me.tssHelp02 = New System.Windows.Forms.ToolStripSeparator
        CType(Me.pbxSample, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.pbxLegend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAlfa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbColorEdit.SuspendLayout()
        Me.tsStandard.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnListItemAdd
        '
        Me.btnListItemAdd.Location = New System.Drawing.Point(13, 295)
        Me.btnListItemAdd.Name = "btnListItemAdd"
        Me.btnListItemAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnListItemAdd.TabIndex = 5
        Me.btnListItemAdd.Text = "追加"
        Me.btnListItemAdd.UseVisualStyleBackColor = True
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Location = New System.Drawing.Point(349, 398)
        Me.btnDeleteAll.Name = "btnDeleteAll"
        Me.btnDeleteAll.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteAll.TabIndex = 3
        Me.btnDeleteAll.Text = "全削除"
        Me.btnDeleteAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "カラーサンプル"
        '
        'pbxSample
        '
        Me.pbxSample.BackColor = System.Drawing.Color.White
        Me.pbxSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbxSample.Location = New System.Drawing.Point(14, 83)
        Me.pbxSample.Margin = New System.Windows.Forms.Padding(5)
        Me.pbxSample.Name = "pbxSample"
        Me.pbxSample.Size = New System.Drawing.Size(144, 309)
        Me.pbxSample.TabIndex = 3
        Me.pbxSample.TabStop = False
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.slblItem, Me.slblFile, Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 429)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(634, 23)
        Me.StatusStrip.TabIndex = 0
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'slblItem
        '
        Me.slblItem.AutoSize = False
        Me.slblItem.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.slblItem.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.slblItem.Name = "slblItem"
        Me.slblItem.Size = New System.Drawing.Size(120, 18)
        Me.slblItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'slblFile
        '
        Me.slblFile.AutoSize = False
        Me.slblFile.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.slblFile.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.slblFile.Name = "slblFile"
        Me.slblFile.Size = New System.Drawing.Size(460, 18)
        Me.slblFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(136, 18)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmView, Me.tsmOption, Me.tsmHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(634, 26)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuItemNew, Me.mnuItemOpen, Me.mnuItemSave, Me.mnuItemSaveAs, Me.ToolStripSeparator1, Me.mnuItemSaveImage, Me.ToolStripSeparator2, Me.mnuItemExit})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(85, 22)
        Me.tsmFile.Text = "ファイル(&F)"
        '
        'mnuItemNew
        '
        Me.mnuItemNew.Name = "mnuItemNew"
        Me.mnuItemNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuItemNew.Size = New System.Drawing.Size(214, 22)
        Me.mnuItemNew.Text = "新規(&N)"
        '
        'mnuItemOpen
        '
        Me.mnuItemOpen.Name = "mnuItemOpen"
        Me.mnuItemOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuItemOpen.Size = New System.Drawing.Size(214, 22)
        Me.mnuItemOpen.Text = "開く(&O)"
        '
        'mnuItemSave
        '
        Me.mnuItemSave.Enabled = False
        Me.mnuItemSave.Name = "mnuItemSave"
        Me.mnuItemSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuItemSave.Size = New System.Drawing.Size(214, 22)
        Me.mnuItemSave.Text = "上書き保存(&S)"
        '
        'mnuItemSaveAs
        '
        Me.mnuItemSaveAs.Name = "mnuItemSaveAs"
        Me.mnuItemSaveAs.Size = New System.Drawing.Size(214, 22)
        Me.mnuItemSaveAs.Text = "名前をつけて保存(&A)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(211, 6)
        '
        'mnuItemSaveImage
        '
        Me.mnuItemSaveImage.Name = "mnuItemSaveImage"
        Me.mnuItemSaveImage.Size = New System.Drawing.Size(214, 22)
        Me.mnuItemSaveImage.Text = "カラーイメージを保存(&S)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(211, 6)
        '
        'mnuItemExit
        '
        Me.mnuItemExit.Name = "mnuItemExit"
        Me.mnuItemExit.Size = New System.Drawing.Size(214, 22)
        Me.mnuItemExit.Text = "終了(&X)"
        '
        'tsmView
        '
        Me.tsmView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuItemScaleEven, Me.mnuItemScaleLinear, Me.mnuItemScaleExp, Me.ToolStripSeparator3, Me.mnuItemUDReverse})
        Me.tsmView.Name = "tsmView"
        Me.tsmView.Size = New System.Drawing.Size(62, 22)
        Me.tsmView.Text = "表示(&V)"
        '
        'mnuItemScaleEven
        '
        Me.mnuItemScaleEven.Name = "mnuItemScaleEven"
        Me.mnuItemScaleEven.Size = New System.Drawing.Size(152, 22)
        Me.mnuItemScaleEven.Text = "等間隔目盛"
        '
        'mnuItemScaleLinear
        '
        Me.mnuItemScaleLinear.Checked = True
        Me.mnuItemScaleLinear.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuItemScaleLinear.Name = "mnuItemScaleLinear"
        Me.mnuItemScaleLinear.Size = New System.Drawing.Size(152, 22)
        Me.mnuItemScaleLinear.Text = "線形目盛"
        '
        'mnuItemScaleExp
        '
        Me.mnuItemScaleExp.Name = "mnuItemScaleExp"
        Me.mnuItemScaleExp.Size = New System.Drawing.Size(152, 22)
        Me.mnuItemScaleExp.Text = "対数目盛"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(149, 6)
        Me.ToolStripSeparator3.Visible = False
        '
        'mnuItemUDReverse
        '
        Me.mnuItemUDReverse.Name = "mnuItemUDReverse"
        Me.mnuItemUDReverse.Size = New System.Drawing.Size(152, 22)
        Me.mnuItemUDReverse.Text = "上下反転"
        Me.mnuItemUDReverse.Visible = False
        '
        'tsmOption
        '
        Me.tsmOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuItemLstvBackColor, Me.mnuItemSaveSettings, Me.mnuItemSaveAuto})
        Me.tsmOption.Name = "tsmOption"
        Me.tsmOption.Size = New System.Drawing.Size(99, 22)
        Me.tsmOption.Text = "オプション(&O)"
        '
        'mnuItemLstvBackColor
        '
        Me.mnuItemLstvBackColor.Checked = True
        Me.mnuItemLstvBackColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuItemLstvBackColor.Name = "mnuItemLstvBackColor"
        Me.mnuItemLstvBackColor.Size = New System.Drawing.Size(196, 22)
        Me.mnuItemLstvBackColor.Text = "リストに背景色を設定"
        '
        'mnuItemSaveSettings
        '
        Me.mnuItemSaveSettings.Checked = True
        Me.mnuItemSaveSettings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuItemSaveSettings.Name = "mnuItemSaveSettings"
        Me.mnuItemSaveSettings.Size = New System.Drawing.Size(196, 22)
        Me.mnuItemSaveSettings.Text = "設定を保存"
        '
        'mnuItemSaveAuto
        '
        Me.mnuItemSaveAuto.Checked = True
        Me.mnuItemSaveAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuItemSaveAuto.Name = "mnuItemSaveAuto"
        Me.mnuItemSaveAuto.Size = New System.Drawing.Size(196, 22)
        Me.mnuItemSaveAuto.Text = "自動保存"
        '
        'tsmHelp
        '
        Me.tsmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHelpHelp, Me.tssHelp01, Me.tsmiHelpRegist, Me.tsmiHelpActivate, Me.tsmiHelpFeedback, Me.tssHelp02, Me.tsmiHelpVersion})
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.Size = New System.Drawing.Size(75, 22)
        Me.tsmHelp.Text = "ヘルプ(&H)"
        '
        'tsmiHelpHelp
        '
        Me.tsmiHelpHelp.Name = "tsmiHelpHelp"
        Me.tsmiHelpHelp.Size = New System.Drawing.Size(178, 22)
        Me.tsmiHelpHelp.Text = "ヘルプ"
        '
        'tssHelp01
        '
        Me.tssHelp01.Name = "tssHelp01"
        Me.tssHelp01.Size = New System.Drawing.Size(175, 6)
        '
        'tsmiHelpVersion
        '
        Me.tsmiHelpVersion.Name = "tsmiHelpVersion"
        Me.tsmiHelpVersion.Size = New System.Drawing.Size(178, 22)
        Me.tsmiHelpVersion.Text = "バージョン情報(&A)"
        '
        'btnListItemDelete
        '
        Me.btnListItemDelete.Location = New System.Drawing.Point(94, 295)
        Me.btnListItemDelete.Name = "btnListItemDelete"
        Me.btnListItemDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnListItemDelete.TabIndex = 6
        Me.btnListItemDelete.Text = "削除"
        Me.btnListItemDelete.UseVisualStyleBackColor = True
        '
        'pbxLegend
        '
        Me.pbxLegend.BackColor = System.Drawing.Color.White
        Me.pbxLegend.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbxLegend.Location = New System.Drawing.Point(15, 27)
        Me.pbxLegend.Margin = New System.Windows.Forms.Padding(5, 5, 5, 10)
        Me.pbxLegend.Name = "pbxLegend"
        Me.pbxLegend.Size = New System.Drawing.Size(154, 106)
        Me.pbxLegend.TabIndex = 23
        Me.pbxLegend.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 149)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "値"
        '
        'txtValue
        '
        Me.txtValue.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue.Location = New System.Drawing.Point(89, 146)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(80, 19)
        Me.txtValue.TabIndex = 0
        Me.txtValue.Text = "0"
        Me.txtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudB
        '
        Me.nudB.Location = New System.Drawing.Point(89, 260)
        Me.nudB.Margin = New System.Windows.Forms.Padding(5)
        Me.nudB.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudB.Name = "nudB"
        Me.nudB.Size = New System.Drawing.Size(80, 19)
        Me.nudB.TabIndex = 4
        Me.nudB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudB.Value = New Decimal(New Integer() {128, 0, 0, 0})
        '
        'nudG
        '
        Me.nudG.Location = New System.Drawing.Point(89, 231)
        Me.nudG.Margin = New System.Windows.Forms.Padding(5)
        Me.nudG.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudG.Name = "nudG"
        Me.nudG.Size = New System.Drawing.Size(80, 19)
        Me.nudG.TabIndex = 3
        Me.nudG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudG.Value = New Decimal(New Integer() {128, 0, 0, 0})
        '
        'nudR
        '
        Me.nudR.Location = New System.Drawing.Point(89, 202)
        Me.nudR.Margin = New System.Windows.Forms.Padding(5)
        Me.nudR.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudR.Name = "nudR"
        Me.nudR.Size = New System.Drawing.Size(80, 19)
        Me.nudR.TabIndex = 2
        Me.nudR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudR.Value = New Decimal(New Integer() {128, 0, 0, 0})
        '
        'nudAlfa
        '
        Me.nudAlfa.Location = New System.Drawing.Point(89, 173)
        Me.nudAlfa.Margin = New System.Windows.Forms.Padding(5)
        Me.nudAlfa.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudAlfa.Name = "nudAlfa"
        Me.nudAlfa.Size = New System.Drawing.Size(80, 19)
        Me.nudAlfa.TabIndex = 1
        Me.nudAlfa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAlfa.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'lblG
        '
        Me.lblG.AutoSize = True
        Me.lblG.Location = New System.Drawing.Point(15, 233)
        Me.lblG.Margin = New System.Windows.Forms.Padding(5)
        Me.lblG.Name = "lblG"
        Me.lblG.Size = New System.Drawing.Size(49, 12)
        Me.lblG.TabIndex = 16
        Me.lblG.Text = "緑色（G）"
        '
        'lblB
        '
        Me.lblB.AutoSize = True
        Me.lblB.Location = New System.Drawing.Point(15, 262)
        Me.lblB.Margin = New System.Windows.Forms.Padding(5)
        Me.lblB.Name = "lblB"
        Me.lblB.Size = New System.Drawing.Size(49, 12)
        Me.lblB.TabIndex = 14
        Me.lblB.Text = "青色（B）"
        '
        'lblR
        '
        Me.lblR.AutoSize = True
        Me.lblR.Location = New System.Drawing.Point(15, 204)
        Me.lblR.Margin = New System.Windows.Forms.Padding(5)
        Me.lblR.Name = "lblR"
        Me.lblR.Size = New System.Drawing.Size(49, 12)
        Me.lblR.TabIndex = 12
        Me.lblR.Text = "赤色（R）"
        '
        'lblAlfa
        '
        Me.lblAlfa.AutoSize = True
        Me.lblAlfa.Location = New System.Drawing.Point(15, 175)
        Me.lblAlfa.Margin = New System.Windows.Forms.Padding(5)
        Me.lblAlfa.Name = "lblAlfa"
        Me.lblAlfa.Size = New System.Drawing.Size(65, 12)
        Me.lblAlfa.TabIndex = 10
        Me.lblAlfa.Text = "透明度（α）"
        '
        'lblColorBorderList
        '
        Me.lblColorBorderList.AutoSize = True
        Me.lblColorBorderList.Location = New System.Drawing.Point(166, 61)
        Me.lblColorBorderList.Name = "lblColorBorderList"
        Me.lblColorBorderList.Size = New System.Drawing.Size(77, 12)
        Me.lblColorBorderList.TabIndex = 13
        Me.lblColorBorderList.Text = "色境界値リスト"
        '
        'gpbColorEdit
        '
        Me.gpbColorEdit.Controls.Add(Me.pbxLegend)
        Me.gpbColorEdit.Controls.Add(Me.Label5)
        Me.gpbColorEdit.Controls.Add(Me.lblAlfa)
        Me.gpbColorEdit.Controls.Add(Me.txtValue)
        Me.gpbColorEdit.Controls.Add(Me.btnListItemDelete)
        Me.gpbColorEdit.Controls.Add(Me.lblR)
        Me.gpbColorEdit.Controls.Add(Me.nudB)
        Me.gpbColorEdit.Controls.Add(Me.lblB)
        Me.gpbColorEdit.Controls.Add(Me.nudG)
        Me.gpbColorEdit.Controls.Add(Me.lblG)
        Me.gpbColorEdit.Controls.Add(Me.nudR)
        Me.gpbColorEdit.Controls.Add(Me.nudAlfa)
        Me.gpbColorEdit.Controls.Add(Me.btnListItemAdd)
        Me.gpbColorEdit.Location = New System.Drawing.Point(432, 83)
        Me.gpbColorEdit.Name = "gpbColorEdit"
        Me.gpbColorEdit.Padding = New System.Windows.Forms.Padding(10)
        Me.gpbColorEdit.Size = New System.Drawing.Size(187, 338)
        Me.gpbColorEdit.TabIndex = 4
        Me.gpbColorEdit.TabStop = False
        Me.gpbColorEdit.Text = "編集ボックス"
        '
        'lstvColorBorder
        '
        Me.lstvColorBorder.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstvColorBorder.FullRowSelect = True
        Me.lstvColorBorder.Location = New System.Drawing.Point(168, 83)
        Me.lstvColorBorder.Margin = New System.Windows.Forms.Padding(5)
        Me.lstvColorBorder.Name = "lstvColorBorder"
        Me.lstvColorBorder.Size = New System.Drawing.Size(256, 309)
        Me.lstvColorBorder.TabIndex = 2
        Me.lstvColorBorder.UseCompatibleStateImageBehavior = False
        Me.lstvColorBorder.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "値"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "透明度"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "R"
        Me.ColumnHeader3.Width = 36
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "G"
        Me.ColumnHeader4.Width = 36
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "B"
        Me.ColumnHeader5.Width = 36
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'tsStandard
        '
        Me.tsStandard.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbtnNew, Me.tbtnOpen, Me.tbtnSave, Me.ToolStripSeparator5, Me.tbtnHelp})
        Me.tsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tsStandard.Name = "tsStandard"
        Me.tsStandard.Size = New System.Drawing.Size(634, 49)
        Me.tsStandard.TabIndex = 1
        Me.tsStandard.Text = "標準"
        '
        'tbtnNew
        '
        Me.tbtnNew.AutoSize = False
        Me.tbtnNew.Image = CType(resources.GetObject("tbtnNew.Image"), System.Drawing.Image)
        Me.tbtnNew.ImageTransparentColor = System.Drawing.Color.White
        Me.tbtnNew.Name = "tbtnNew"
        Me.tbtnNew.Size = New System.Drawing.Size(60, 46)
        Me.tbtnNew.Text = "新規作成"
        Me.tbtnNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tbtnOpen
        '
        Me.tbtnOpen.AutoSize = False
        Me.tbtnOpen.Image = CType(resources.GetObject("tbtnOpen.Image"), System.Drawing.Image)
        Me.tbtnOpen.ImageTransparentColor = System.Drawing.Color.White
        Me.tbtnOpen.Name = "tbtnOpen"
        Me.tbtnOpen.Size = New System.Drawing.Size(60, 46)
        Me.tbtnOpen.Text = "開く"
        Me.tbtnOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tbtnSave
        '
        Me.tbtnSave.AutoSize = False
        Me.tbtnSave.Enabled = False
        Me.tbtnSave.Image = CType(resources.GetObject("tbtnSave.Image"), System.Drawing.Image)
        Me.tbtnSave.ImageTransparentColor = System.Drawing.Color.White
        Me.tbtnSave.Name = "tbtnSave"
        Me.tbtnSave.Size = New System.Drawing.Size(60, 46)
        Me.tbtnSave.Text = "保存"
        Me.tbtnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 49)
        '
        'tbtnHelp
        '
        Me.tbtnHelp.AutoSize = False
        Me.tbtnHelp.Image = CType(resources.GetObject("tbtnHelp.Image"), System.Drawing.Image)
        Me.tbtnHelp.ImageTransparentColor = System.Drawing.Color.White
        Me.tbtnHelp.Name = "tbtnHelp"
        Me.tbtnHelp.Size = New System.Drawing.Size(60, 46)
        Me.tbtnHelp.Text = "ヘルプ"
        Me.tbtnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Timer
        '
        Me.Timer.Interval = 600000
        '
        'tsmiHelpRegist
        '
        Me.tsmiHelpRegist.Name = "tsmiHelpRegist"
        Me.tsmiHelpRegist.Size = New System.Drawing.Size(178, 22)
        Me.tsmiHelpRegist.Text = "ライセンス登録"
        '
        'tsmiHelpActivate
        '
        Me.tsmiHelpActivate.Name = "tsmiHelpActivate"
        Me.tsmiHelpActivate.Size = New System.Drawing.Size(178, 22)
        Me.tsmiHelpActivate.Text = "ライセンス認証"
        '
        'tsmiHelpFeedback
        '
        Me.tsmiHelpFeedback.Name = "tsmiHelpFeedback"
        Me.tsmiHelpFeedback.Size = New System.Drawing.Size(178, 22)
        Me.tsmiHelpFeedback.Text = "フィードバック"
        '
        'tssHelp02
        '
        Me.tssHelp02.Name = "tssHelp02"
        Me.tssHelp02.Size = New System.Drawing.Size(175, 6)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 452)
        Me.Controls.Add(Me.tsStandard)
        Me.Controls.Add(Me.lstvColorBorder)
        Me.Controls.Add(Me.gpbColorEdit)
        Me.Controls.Add(Me.lblColorBorderList)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.pbxSample)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnDeleteAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Color Map Editor"
        CType(Me.pbxSample, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.pbxLegend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAlfa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbColorEdit.ResumeLayout(False)
        Me.gpbColorEdit.PerformLayout()
        Me.tsStandard.ResumeLayout(False)
        Me.tsStandard.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnListItemAdd As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbxSample As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents btnListItemDelete As System.Windows.Forms.Button
    Friend WithEvents nudAlfa As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblG As System.Windows.Forms.Label
    Friend WithEvents lblB As System.Windows.Forms.Label
    Friend WithEvents lblR As System.Windows.Forms.Label
    Friend WithEvents lblAlfa As System.Windows.Forms.Label
    Friend WithEvents nudB As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudG As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudR As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblColorBorderList As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pbxLegend As System.Windows.Forms.PictureBox
    Friend WithEvents gpbColorEdit As System.Windows.Forms.GroupBox
    Friend WithEvents lstvColorBorder As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelpVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents slblItem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents slblFile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tbtnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuItemSaveImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemScaleEven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemLstvBackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemScaleLinear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemScaleExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuItemUDReverse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelpHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssHelp01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuItemSaveAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtnHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuItemSaveSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsmiHelpRegist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelpActivate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelpFeedback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssHelp02 As System.Windows.Forms.ToolStripSeparator

End Class
