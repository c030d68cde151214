''-----------------------------------------------------------
'' カラーマップ作成編集
''-----------------------------------------------------------

Imports mivarex

''' <summary>
''' Main window of the color map editor. The list view lstvColorBorder holds one row per color
''' border, as text: value, then alpha, R, G and B. Opening, saving, adding, deleting and drawing
''' all read the map from that list or rebuild it. blnEdited and cmnOpenFilename together record
''' whether the list differs from the file and where Save writes it. cmnTrial is set once at load
''' and controls saving, auto-save and the size of saved images.
''' </summary>
Public Class frmMain

    ''作業用関連
    Private listViewItemSorter As ListViewItemComparer

    ''設定関連
    Private cmnOpenFilename As String = ""
    ''' <summary>
    ''' Set True by any change to the list, and back to False by a load, New or a successful save.
    ''' Save and tbtnSave are enabled exactly when it is True. New, Open and FormClosing pass it to
    ''' fdrVerifySave so the user is asked before unsaved changes are dropped.
    ''' </summary>
    Private blnEdited As Boolean = False
    ''' <summary>
    ''' Cleared only in Load, and only when the licensing result is one of the licensed cases. While
    ''' it is True, mnuItemSave and mnuItemSaveAs refuse to write a map, auto-save is switched off
    ''' and image saves are shrunk.
    ''' </summary>
    Private cmnTrial As Boolean = True  'Trial
    Private cmnSoftwareName As String = "ColorMapEditor"
    ''' <summary>
    ''' Declared before cmnSupportUrl and dlgAbout because field initializers run in declaration
    ''' order and both of those read it. The value comes from the assembly version.
    ''' </summary>
    Private cmnVersion As String = My.Application.Info.Version.ToString

    'ヘルプ
    Private cmnSupportUrl As String = "http://support.example/manual/cm_editor/?ver=" & cmnVersion

    '自動保存
    Private cmnAutoSaveInterval As Integer = 10 '分単位
    ''' <summary>
    ''' Set in Load to a file in the per-user application data folder. The timer writes to it, and
    ''' so does FormClosing when settings are saved. Its .cmp extension selects the .cmp writer in
    ''' fblnSaveColorMapFile.
    ''' </summary>
    Private cmnAutoSaveFilename As String   '自動保存ファイル名

    'イメージファイル高さ
    Private cmnImageFileWidth As Integer = 600
    ''' <summary>
    ''' Pixel size used by the image save. In trial mode mnuItemSaveImage_Click overwrites both
    ''' fields with smaller values, and the smaller size then holds for the rest of the session.
    ''' </summary>
    Private cmnImageFileHeight As Integer = 1200

    'エンコーディング定数
    Private ec As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)  'SHIFT JIS（日本語 Windows）

    'バージョン情報ダイアログ
    Private dlgAbout As New mivarex.dlgAbout_v3(cmnSoftwareName, cmnVersion, "2012", "http://support.example/")

    '------------------------------------------------------------------------------------------------------------
    'ライセンス管理関連
    '------------------------------------------------------------------------------------------------------------

    'From mivarexlm.exe
    Private cmn_lm_path As String = Application.StartupPath & "\mivarexlm.exe"
    Private cmn_lm_result As mivarexlib_lm._lmResult = mivarexlib_lm._lmResult.failure
    Private cmn_lm_launch As Boolean = False

    'From Server
    Private cmn_lm_dev_id As String = "mivarex"
    ''' <summary>
    ''' These identifiers are passed unchanged to the activation, access-log and feedback calls of
    ''' mivarexlib_lm. cmn_lm_sw_name copies cmnSoftwareName, so it must stay declared after that
    ''' field.
    ''' </summary>
    Private cmn_lm_sw_id As Integer = 41
    Private cmn_lm_sw_name As String = cmnSoftwareName
    Private cmn_lm_md5 As String = "YOUR_LICENSE_HASH"
    ''' <summary>
    ''' Passed as the sixth argument of fenmActivation_lm only at load. The Activate menu passes 0
    ''' in that position instead.
    ''' </summary>
    Private cmn_lm_itvl As Integer = 24
    Private cmn_lm_term As Integer = 14
    Private cmn_lm_trial As Integer = 7

    '------------------------------------------------------------------------------------------------------------


    'フォームロード
    Private Sub frmColorMapMaker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs in this order: auto-save path, licensing, access log, feedback query, trial
        ' setup, list sorter, restored preferences, timer, command-line file. An exception at any
        ' step shows a message and skips every later step.
        Try
            '自動保存ファイル名
            Dim strFilename As String = "autosave.cmp"
            strFilename = strFilename.Replace(My.Computer.Name, "")
            strFilename = strFilename.Replace("\", "_")
            strFilename = strFilename.Replace("/", "_")
            ' Application.LocalUserAppDataPath is a per-user folder that WinForms creates on first
            ' access, so the auto-save file is kept apart from the user's own map files.
            cmnAutoSaveFilename = Application.LocalUserAppDataPath & "\" & strFilename

            '------------------------------------------------------------------------------------------------------------
            'From Server
            '------------------------------------------------------------------------------------------------------------
            'ライセンス認証およびバージョン確認
            Dim lm_result As mivarexlib_lm._lmResult = mivarexlib_lm.fenmActivation_lm( _
              cmn_lm_path, _
              cmn_lm_dev_id, _
              cmn_lm_sw_id, _
              cmn_lm_sw_name, _
              cmn_lm_md5, _
              cmn_lm_itvl, _
              cmn_lm_trial, _
              cmn_lm_term, _
              mivarexlib_lm._lmResult_noRegist.Trial, _
              True, _
              False, _
              False, _
              True, _
              False)

            'アクセスログ送信
            mivarexlib_lm.pAccessLog_lm(cmn_lm_path, cmn_lm_dev_id, cmn_lm_sw_id)

            'フィードバック照会
            mivarexlib_lm.pShowFeedbackAnswer_lm(cmn_lm_path, cmn_lm_dev_id, cmn_lm_sw_id)

            '認証失敗時は終了
            If lm_result = mivarexlib_lm._lmResult.failure Then
                ' A failed activation closes the form, and End then terminates the process at
                ' once, so none of the setup below runs.
                Me.Close()
                End
            End If

            ' Only the five process_end_* results count as licensed. The two execute_* results and
            ' any value not listed keep the trial restrictions.
            Select Case lm_result
                Case mivarexlib_lm._lmResult.execute_os, _
                     mivarexlib_lm._lmResult.execute_nt
                    'ライセンス未認証のため、試用版
                    cmnTrial = True

                Case mivarexlib_lm._lmResult.process_end_standard, _
                     mivarexlib_lm._lmResult.process_end_netance_needless, _
                     mivarexlib_lm._lmResult.process_end_netance_deprecated, _
                     mivarexlib_lm._lmResult.process_end_trial, _
                     mivarexlib_lm._lmResult.process_end_expired
                    'ライセンス認証済み、正規版
                    cmnTrial = False

                Case Else
                    '想定外の終了 - 試用版制限
                    cmnTrial = True

            End Select

            '------------------------------------------------------------------------------------------------------------
            'Local Control
            '------------------------------------------------------------------------------------------------------------
            'end - 試用版制限
            If cmnTrial Then
                Dim strTrial As String
                ' The trial marker is appended to the window caption. Later prompts that pass Text
                ' as their caption carry it too.
                Text = Text & " - 【 試用版 】"
                strTrial = "本製品は、試用版です。試用版では、次の制限があります。" & vbNewLine & _
                    vbNewLine & _
                    "(1)カラーマップファイルの保存ができません。" & vbNewLine & _
                    "(2)カラーイメージは小さいサイズでしか保存することができません。" & vbNewLine & _
                    vbNewLine & _
                    "全ての機能を有効にするためには、ライセンスキーを登録する必要があります。"

                MessageBox.Show(strTrial, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Auto-save is forced off in the stored settings before preferences are restored
                ' below. Restoring copies .blnSaveAuto back into the menu item, and that is now
                ' False, so in trial mode auto-save stays off even when saved settings had it on.
                My.Settings.blnSaveAuto = False
                mnuItemSaveAuto.Checked = False
                mnuItemSaveAuto.Enabled = False
            End If

            'コントロール配置
            '-----------------------------------------------------
            'リストビューインスタンス
            listViewItemSorter = New ListViewItemComparer

            '列情報指定
            listViewItemSorter.ColumnModes = New ListViewItemComparer.ComparerMode() {ListViewItemComparer.ComparerMode.Double}

            '並び替えの対象
            lstvColorBorder.ListViewItemSorter = listViewItemSorter

            '起動時ソート（値, 昇順）
            listViewItemSorter.Column = 0
            ' Sorting uses column 0, in the Double comparer mode, ascending. The drawing and
            ' saving code relies on this order, taking item 0 as the minimum and the last item as
            ' the maximum.
            listViewItemSorter.Order = SortOrder.Ascending
            '-----------------------------------------------------

            '設定読み込み（終了時に設定を保存の場合のみ）
            With My.Settings
                ' The "save settings on exit" flag is always restored. The other preferences are
                ' applied only when it is on, which mirrors what FormClosing writes.
                mnuItemSaveSettings.Checked = .blnSaveSettings
                If mnuItemSaveSettings.Checked Then
                    ' The scale is applied through the menu click handlers so the other two check
                    ' marks are cleared. Each handler returns early when its own item is already
                    ' checked. The list is still empty here, so the redraw they trigger only
                    ' clears the sample.
                    Select Case .intScaleType
                        Case mivarexlib._ScaleType.even
                            mnuItemScaleEven_Click(sender, e)

                        Case mivarexlib._ScaleType.linear
                            mnuItemScaleLinear_Click(sender, e)

                        Case mivarexlib._ScaleType.exp
                            mnuItemScaleExp_Click(sender, e)

                    End Select

                    ' These two preferences only set check marks here. List coloring takes effect
                    ' the next time prcListViewColored runs, after a file is opened or an item is
                    ' added.
                    mnuItemUDReverse.Checked = .blnUDReverse
                    mnuItemLstvBackColor.Checked = .blnLstvBackColor

                    mnuItemSaveAuto.Checked = .blnSaveAuto
                    ' The interval is in minutes. It is read from settings only when preferences
                    ' are restored; otherwise the field keeps its initial value of 10.
                    cmnAutoSaveInterval = .intAutoSaveInterval
                End If
            End With


            '自動保存設定
            If mnuItemSaveAuto.Checked Then
                ' Minutes are converted to milliseconds: the default 10 gives 10 * 60 * 1000 =
                ' 600000. The timer starts only if auto-save is still checked after the trial and
                ' settings steps.
                Timer.Interval = cmnAutoSaveInterval * 60 * 1000    'ミリ秒
                Timer.Start()
            End If

            '開くファイル（コマンドラインによる起動時）
            Dim strColorMapFile As String = Command().Replace("""", "")
            ' Command() returns the whole argument string and the quotes were stripped above, so
            ' only a single path is recognised, spaces included. Anything that is not an existing
            ' file is ignored without a message.
            If System.IO.File.Exists(strColorMapFile) Then
                ' sender and e are passed on because the open routine may fall back to
                ' mnuItemNew_Click on failure.
                prcOpenColorMapFile(strColorMapFile, sender, e)
            End If

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'フォームクロージング
    Private Sub frmColorMapMaker_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' If the save check answers Yes but nothing is saved (the trial's notice, a cancelled
        ' dialog or a failed write), the document stays edited and closing is cancelled. New and
        ' Open stop the same way.
        Try
            Dim rst As DialogResult

            'end -- 未保存時のメッセージ
            rst = mivarexlib_wf.fdrVerifySave(blnEdited, Text)
            Select Case rst
                Case DialogResult.Yes
                    '保存
                    mnuItemSave_Click(sender, e)
                    If blnEdited Then
                        '保存されなかった場合は終了処理キャンセル
                        e.Cancel = True
                        Exit Sub
                    End If

                Case DialogResult.No
                    '保存しない
                Case DialogResult.Cancel
                    '終了処理キャンセル
                    e.Cancel = True
                    Exit Sub
            End Select


            ' Reached after No, or after a save that succeeded. Only the "save settings" flag is
            ' written every time. The other preferences, and the copy of the list in the auto-save
            ' file, are written only while it is checked.
            With My.Settings
                .blnSaveSettings = mnuItemSaveSettings.Checked
                If mnuItemSaveSettings.Checked Then
                    Dim st As mivarexlib._ScaleType
                    ' The scale type is derived from the check marks, with Exp as the fallback, so
                    ' Exp is stored when neither Even nor Linear is checked.
                    If mnuItemScaleEven.Checked Then
                        st = mivarexlib._ScaleType.even
                    ElseIf mnuItemScaleLinear.Checked Then
                        st = mivarexlib._ScaleType.linear
                    Else
                        st = mivarexlib._ScaleType.exp
                    End If
                    .intScaleType = st
                    .blnUDReverse = mnuItemUDReverse.Checked
                    .blnLstvBackColor = mnuItemLstvBackColor.Checked

                    .blnSaveAuto = mnuItemSaveAuto.Checked
                    .intAutoSaveInterval = cmnAutoSaveInterval

                    ' The list is written to the auto-save file in .cmp format, chosen by the
                    ' file's extension. The Boolean result is ignored; fblnSaveColorMapFile
                    ' reports its own failures.
                    fblnSaveColorMapFile(cmnAutoSaveFilename)
                End If
            End With

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'リストアイテムの追加
    Private Sub btnListItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListItemAdd.Click
        Try
            ' Every direct child control is disabled while the item is added. They are re-enabled
            ' both on the normal path and in the Catch.
            prcControlEnabled(False)
            ' CSng throws InvalidCastException on empty or non-numeric txtValue text. That lands
            ' in the Catch below, which re-enables the controls before showing the message.
            prcListViewItemsAdd(CSng(txtValue.Text), _
                        Convert.ToInt32(nudAlfa.Value), _
                        Convert.ToInt32(nudR.Value), _
                        Convert.ToInt32(nudG.Value), _
                        Convert.ToInt32(nudB.Value))
            ' Running the selection handler refreshes the status text with the new item count.
            lstvColorBorder_SelectedIndexChanged(sender, e)
            prcControlEnabled(True)

        Catch ex As Exception
            prcControlEnabled(True)
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'リストアイテムの選択分を削除
    Private Sub btnListItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListItemDelete.Click
        Try
            ' An empty list returns at once, without marking the document edited.
            If lstvColorBorder.Items.Count = 0 Then
                Exit Sub
            End If

            prcControlEnabled(False)
            With lstvColorBorder
                Dim lvItem As ListViewItem
                For Each lvItem In .SelectedItems
                    .Items.Remove(lvItem)
                Next
            End With

            ' blnEdited is set whenever the list was non-empty, whether or not any item was
            ' selected.
            blnEdited = True
            lstvColorBorder.Sort()
            ' The sample is redrawn at the picture box's own size. With fewer than two items left
            ' it is only cleared.
            prcDrawColorSample(pbxSample.Width, pbxSample.Height, False)
            lstvColorBorder_SelectedIndexChanged(sender, e)
            prcControlEnabled(True)

            '---------------------------------
            '更新・保存メニュー（編集有無）
            '---------------------------------
            mnuItemSave.Enabled = blnEdited
            tbtnSave.Enabled = blnEdited
            btnListItemDelete.Focus()

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'リストアイテムの全削除
    Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAll.Click
        Try
            Dim result As DialogResult
            ' The confirmation text names the list by its label's current text.
            Dim strMessage As String = lblColorBorderList.Text & "を消去します。"
            result = MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OKCancel)
            Select Case result
                ' OK empties the list and marks the map edited. Cancel returns with nothing
                ' changed. An OKCancel box cannot return any other result.
                Case DialogResult.OK
                    '削除
                    lstvColorBorder.Items.Clear()
                    blnEdited = True

                    '---------------------------------
                    '更新・保存メニュー（編集有）
                    '---------------------------------
                    mnuItemSave.Enabled = blnEdited
                    tbtnSave.Enabled = blnEdited

                Case DialogResult.Cancel
                    Exit Sub
            End Select
            ' The status text is cleared, and the redraw with zero items removes the previous
            ' sample image.
            slblItem.Text = ""
            prcDrawColorSample(pbxSample.Width, pbxSample.Height, False)

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'リストの列幅の調整
    Private Sub lstvColorBorder_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lstvColorBorder.ColumnWidthChanged
        Try
            '列幅設定
            Dim intcolWidth() As Integer = New Integer() {80, 60, 36, 36, 36}
            Dim i As Integer
            With lstvColorBorder.Columns
                For i = 0 To intcolWidth.Length - 1
                    If .Item(i).Width <> intcolWidth(i) Then
                        .Item(i).Width = intcolWidth(i)
                    End If
                Next
            End With

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'キー入力確認（ColorBorderの選択アイテムの削除）
    Private Sub lstvColorBorder_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstvColorBorder.KeyUp
        Try
            ' The Delete key reuses the delete button's handler, with the KeyEventArgs passed on
            ' as EventArgs.
            If e.KeyCode = Keys.Delete Then
                btnListItemDelete_Click(sender, e)
            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '選択項目の選択変更後
    Private Sub lstvColorBorder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstvColorBorder.SelectedIndexChanged
        ' Copies the selected item's fields into the editors. With several items selected each
        ' overwrites the previous one, so the last item in SelectedItems wins. With none selected
        ' the editors keep their values and intIndex stays 0. WinForms raises this event
        ' separately for deselection and selection.
        Try
            Dim intIndex As Integer
            With lstvColorBorder
                Console.WriteLine("SelectedItems.Count = " & .SelectedItems.Count())
                For Each lvItem As ListViewItem In .SelectedItems
                    ' Val returns 0 for text that does not start with a number. Assigning a value
                    ' outside a NumericUpDown's Minimum–Maximum range throws
                    ' ArgumentOutOfRangeException, which the Catch below reports.
                    txtValue.Text = Val(lvItem.SubItems(0).Text)
                    nudAlfa.Value = Val(lvItem.SubItems(1).Text)
                    nudR.Value = Val(lvItem.SubItems(2).Text)
                    nudG.Value = Val(lvItem.SubItems(3).Text)
                    nudB.Value = Val(lvItem.SubItems(4).Text)
                    intIndex = lvItem.Index
                Next

                ' The index is zero-based but the count is not. With the third of five items
                ' selected, 2 is formatted by fstrWithSpace with width argument 3 and followed by
                ' " / 5".
                slblItem.Text = "Item No. = " & mivarexlib.fstrWithSpace(intIndex, 3, False) & " / " & .Items.Count()
            End With

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Nudキーアップ（Alfa）
    Private Sub nudAlfa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nudAlfa.KeyUp
        Try
            ' Enter moves focus along the entry order: value, then A, R, G, B, and finally the Add
            ' button, so a border can be entered from the keyboard alone.
            If e.KeyCode = Keys.Enter Then
                nudR.Focus()
            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Nudキーアップ（R）
    Private Sub nudR_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nudR.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                nudG.Focus()
            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Nudキーアップ（G）
    Private Sub nudG_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nudG.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                nudB.Focus()
            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Nudキーアップ（B）
    Private Sub nudB_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nudB.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                btnListItemAdd.Focus()
            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '色見本設定
    Private Sub nud_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAlfa.ValueChanged, nudR.ValueChanged, nudG.ValueChanged, nudB.ValueChanged
        Try
            Dim clrSample As Color
            ' Color.FromArgb throws ArgumentException for any component outside 0–255, so the four
            ' spinners' ranges must stay within that. The preview follows every change, including
            ' those made by the selection handler and the color dialog.
            clrSample = Color.FromArgb(Convert.ToInt32(nudAlfa.Value), _
                                       Convert.ToInt32(nudR.Value), _
                                       Convert.ToInt32(nudG.Value), _
                                       Convert.ToInt32(nudB.Value))
            pbxLegend.BackColor = clrSample
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '色選択
    Private Sub pbxLegend_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxLegend.DoubleClick
        Try
            ColorDialog.Color = Color.FromArgb(Convert.ToInt32(nudAlfa.Value), _
                                               Convert.ToInt32(nudR.Value), _
                                               Convert.ToInt32(nudG.Value), _
                                               Convert.ToInt32(nudB.Value))
            ColorDialog.FullOpen = True
            ' The dialog result is not checked. The dialog has no alpha: after OK its color comes
            ' back fully opaque, so nudAlfa is reset to 255. After Cancel it returns the color set
            ' above, leaving all four fields unchanged. ColorDialog is the form's shared instance,
            ' so FullOpen and custom colors persist between uses.
            ColorDialog.ShowDialog()
            pbxLegend.BackColor = ColorDialog.Color
            nudAlfa.Value = ColorDialog.Color.A
            nudR.Value = ColorDialog.Color.R
            nudG.Value = ColorDialog.Color.G
            nudB.Value = ColorDialog.Color.B

            btnListItemAdd.Focus()

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Txtキーアップ（色境界値）
    Private Sub txtValue_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValue.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                nudAlfa.Focus()
            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'タイマー
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Each tick writes the whole list to the auto-save file whether or not it was edited.
        ' blnEdited, the open file name and the status bar are left unchanged. An empty list
        ' produces the single line of three zeros.
        Try
            '自動保存
            fblnSaveColorMapFile(cmnAutoSaveFilename)
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '新規
    Private Sub mnuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemNew.Click, tbtnNew.Click
        Try
            Dim rst As DialogResult

            '確認処理
            rst = mivarexlib_wf.fdrVerifySave(blnEdited, Text)
            Select Case rst
                Case DialogResult.Yes
                    '保存
                    mnuItemSave_Click(sender, e)
                    If blnEdited Then
                        '保存されなかった場合は中止
                        Exit Sub
                    End If

                Case DialogResult.No
                    '保存しない

                Case DialogResult.Cancel
                    '終了処理キャンセル
                    Exit Sub
            End Select


            '新規処理
            lstvColorBorder.Items.Clear()
            ' The picture box is emptied here. The next redraw then has no previous image to
            ' dispose.
            pbxSample.Image = Nothing

            ' With the name cleared, the next Save asks for a file name.
            cmnOpenFilename = ""
            ' The selection handler resets the status text to index 0 of 0 items.
            lstvColorBorder_SelectedIndexChanged(sender, e)

            '---------------------------------
            '更新・保存メニュー（編集無）
            '---------------------------------
            slblFile.Text = cmnOpenFilename
            ' A new document counts as unedited, so Save stays disabled until something is added.
            blnEdited = False
            mnuItemSave.Enabled = blnEdited
            tbtnSave.Enabled = blnEdited

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '開く
    Private Sub mnuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemOpen.Click, tbtnOpen.Click
        Try
            Dim rst As DialogResult

            '確認処理
            rst = mivarexlib_wf.fdrVerifySave(blnEdited, Text)
            Select Case rst
                Case DialogResult.Yes
                    '保存
                    mnuItemSave_Click(sender, e)
                    If blnEdited Then
                        '保存されなかった場合は中止
                        Exit Sub
                    End If

                Case DialogResult.No
                    '保存しない

                Case DialogResult.Cancel
                    '終了処理キャンセル
                    Exit Sub
            End Select

            '開く処理
            With OpenFileDialog
                ' The filter lists the three readable formats and "all files". The extension of
                ' the chosen file, not the filter, decides how prcOpenColorMapFile reads it.
                .CheckFileExists = True
                .CheckPathExists = True
                .DefaultExt = "cmp"
                .Filter = "MicroAVS ColorMapFile (*.cmp)|*.cmp|" & _
                          "Surfer ColorMapFile (*.clr)|*.clr|" & _
                          "mivarex ColorMapFile (*.cmf)|*.cmf|" & _
                          "すべてのファイル(*.*)|*.*"
                .FilterIndex = 0
                .FileName = Nothing
                .Title = Application.ProductName
                .ShowDialog()

                ' FileName was cleared before the dialog opened, so a cancelled dialog gives an
                ' empty string here and Open stops.
                cmnOpenFilename = .FileName
                If cmnOpenFilename = "" Then
                    Exit Sub
                End If

                ' The open routine records the file name itself and resets blnEdited.
                prcOpenColorMapFile(cmnOpenFilename, sender, e)
            End With
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '上書き保存
    Private Sub mnuItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSave.Click, tbtnSave.Click
        Try
            Dim strMessage As String

            'Disabled
            If cmnTrial Then
                strMessage = "試用版ではファイルを保存することができません。"
                MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If


            'For the first time or the save-as command
            If cmnOpenFilename = "" Then
                With SaveFileDialog
                    ' Only the extension of the chosen name selects the writer in
                    ' fblnSaveColorMapFile. A name that ends in anything other than .cmp, .clr or
                    ' .cmf writes nothing, returns False, and the save stops below.
                    .DefaultExt = "cmp"
                    .Filter = "MicroAVS ColorMapFile (*.cmp)|*.cmp|" & _
                              "Surfer ColorMapFile (*.clr)|*.clr|" & _
                              "mivarex ColorMapFile (*.cmf)|*.cmf|" & _
                              "すべてのファイル(*.*)|*.*"
                    .FilterIndex = 0
                    .FileName = Nothing
                    .Title = Application.ProductName
                    .ShowDialog()

                    ' A cancelled dialog leaves FileName empty because it was cleared above. The
                    ' empty check below then ends the save with blnEdited still True.
                    cmnOpenFilename = .FileName
                End With
            End If


            '上書き保存
            If cmnOpenFilename = "" Then
                Exit Sub
            End If

            ' The status bar's file name changes, and the document counts as saved, only when
            ' writing succeeded.
            If fblnSaveColorMapFile(cmnOpenFilename) Then
                slblFile.Text = cmnOpenFilename
            Else
                Exit Sub
            End If

            '---------------------------------
            '更新・保存メニュー（編集無）
            '---------------------------------
            blnEdited = False
            ' Both Save controls follow blnEdited, so they are disabled until the next change.
            mnuItemSave.Enabled = blnEdited
            tbtnSave.Enabled = blnEdited

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '名前を付けて保存
    Private Sub mnuItemSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSaveAs.Click
        Dim strOpenFilename As String
        Dim strMessage As String
        Try

            'Disabled
            If cmnTrial Then
                strMessage = "試用版ではファイルを保存することができません。"
                MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If


            ' Save As empties cmnOpenFilename so that mnuItemSave_Click asks for a name. If the
            ' dialog was cancelled, the name is still empty afterwards and the previous one is put
            ' back.
            strOpenFilename = cmnOpenFilename
            cmnOpenFilename = ""
            mnuItemSave_Click(sender, e)
            If cmnOpenFilename = "" Then
                cmnOpenFilename = strOpenFilename
            End If

        Catch ex As Exception
            Dim strMessage2 As String = ex.Message
            MessageBox.Show(strMessage2, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'カラーイメージを保存
    Private Sub mnuItemSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSaveImage.Click
        Try
            ' In trial mode the size fields are overwritten, so 180 × 360 then applies to every
            ' later image save in the session. The notice is shown on each trial save.
            If cmnTrial Then
                '試用版
                cmnImageFileHeight = 360
                cmnImageFileWidth = 180

                Dim strMessage As String
                strMessage = "試用版で保存できるイメージのサイズは180pixel×360pixelです。" & vbNewLine & _
                             "正規ライセンス版では、600pixel×1200pixelで保存できます。"

                MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


            ' blnSave True makes prcDrawColorSample2 draw off-screen at this size and then ask for
            ' a .bmp name. The on-screen sample is left as it is.
            prcDrawColorSample(cmnImageFileWidth, cmnImageFileHeight, True)

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '終了
    Private Sub mnuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemExit.Click
        Try
            ' Close raises FormClosing, so the save check and the saving of settings run here too.
            Close()
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '目盛等間隔
    Private Sub mnuItemScaleEven_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemScaleEven.Click
        Try
            ' Returns early when this scale is already checked, so choosing it again neither
            ' redraws nor unchecks it. Otherwise it checks its own item, unchecks the other two
            ' and redraws. The Linear and Exp handlers below work the same way.
            If mnuItemScaleEven.Checked Then
                Exit Sub
            End If

            mnuItemScaleEven.Checked = True
            mnuItemScaleLinear.Checked = False
            mnuItemScaleExp.Checked = False
            prcDrawColorSample(pbxSample.Width, pbxSample.Height, False)
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '目盛線形
    Private Sub mnuItemScaleLinear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemScaleLinear.Click
        Try
            If mnuItemScaleLinear.Checked Then
                Exit Sub
            End If

            mnuItemScaleEven.Checked = False
            mnuItemScaleLinear.Checked = True
            mnuItemScaleExp.Checked = False
            prcDrawColorSample(pbxSample.Width, pbxSample.Height, False)
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '目盛対数
    Private Sub mnuItemScaleExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemScaleExp.Click
        Try
            If mnuItemScaleExp.Checked Then
                Exit Sub
            End If

            mnuItemScaleEven.Checked = False
            mnuItemScaleLinear.Checked = False
            mnuItemScaleExp.Checked = True
            prcDrawColorSample(pbxSample.Width, pbxSample.Height, False)
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '上下反転
    Private Sub mnuItemUDReverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemUDReverse.Click
        Try
            '変更無し

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'リストビュー背景色
    Private Sub mnuItemLstvBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemLstvBackColor.Click
        Try
            ' The check mark is toggled here and every row is recolored at once. Turning it off
            ' returns all rows to a white background with black text.
            mnuItemLstvBackColor.Checked = Not mnuItemLstvBackColor.Checked
            prcListViewColored(mnuItemLstvBackColor.Checked)

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '設定保存
    Private Sub mnuItemSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSaveSettings.Click
        Try
            ' Only flips the check mark. FormClosing reads it to decide what to store.
            mnuItemSaveSettings.Checked = Not mnuItemSaveSettings.Checked
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '自動保存
    Private Sub mnuItemSaveAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSaveAuto.Click
        Try
            mnuItemSaveAuto.Checked = Not mnuItemSaveAuto.Checked
            If mnuItemSaveAuto.Checked Then
                ' The interval is recomputed from cmnAutoSaveInterval each time auto-save is
                ' switched on. In trial mode this item was disabled at load.
                Timer.Interval = cmnAutoSaveInterval * 60 * 1000    'ミリ秒
                Timer.Start()

            Else
                Timer.Stop()

            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ヘルプ
    Private Sub mnuItemHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnHelp.Click, tsmiHelpHelp.Click
        Try
            ' Process.Start with a URL opens it through the shell's default handler. The query
            ' string carries the assembly version.
            System.Diagnostics.Process.Start(cmnSupportUrl)
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ライセンス登録
    Private Sub tsmiHelpRegist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHelpRegist.Click
        Try
            ' Shell starts the license manager from the application folder with focus and does not
            ' wait for it. cmnTrial is not re-read here, so a registration made now takes effect
            ' at the next start.
            Shell(cmn_lm_path, AppWinStyle.NormalFocus, False)

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    'ライセンス認証
    Private Sub tsmiHelpActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHelpActivate.Click
        Try
            ' Calls the same activation routine as Load, with 0 in the sixth position and a
            ' different set of Boolean flags. The result only decides whether a message is shown;
            ' cmnTrial is not updated.
            Dim lm_result As mivarexlib_lm._lmResult = mivarexlib_lm.fenmActivation_lm( _
                  cmn_lm_path, _
                  cmn_lm_dev_id, _
                  cmn_lm_sw_id, _
                  cmn_lm_sw_name, _
                  cmn_lm_md5, _
                  0, _
                  cmn_lm_trial, _
                  cmn_lm_term, _
                  mivarexlib_lm._lmResult_noRegist.Trial, _
                  False, _
                  False, _
                  True, _
                  True, _
                  False)

            'ライセンス未登録
            If lm_result = mivarexlib_lm._lmResult.failure Then
                Dim strMessage As String = "ライセンス登録を行ってください。"
                MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'フィードバック
    Private Sub tsmiHelpFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHelpFeedback.Click
        Try
            mivarexlib_lm.pShowFeedbackDialog_lm(cmn_lm_path, cmn_lm_dev_id, cmn_lm_sw_id)

        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'バージョン情報ダイアログ
    Private Sub tsmiHelpVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHelpVersion.Click
        Try
            ' One instance, created as a field, is reused for every showing. It is shown modally,
            ' owned by this form.
            dlgAbout.ShowDialog(Me)
        Catch ex As Exception
            Dim strMessage As String = ex.Message
            MessageBox.Show(strMessage, cmnSoftwareName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    '-----------------------------------------------------
    'ローカル
    '-----------------------------------------------------

    '操作の無効化
    Private Sub prcControlEnabled(ByVal blnEnabled As Boolean)
        ' Only the form's direct children are toggled. Their nested controls follow, because
        ' WinForms treats a control under a disabled parent as disabled.
        For Each ctrl As Control In Me.Controls
            ctrl.Enabled = blnEnabled
        Next
    End Sub

    'カラーマップファイルの読込
    Private Sub prcOpenColorMapFile(ByVal strFilename As String, ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reads a .cmp, .clr or .cmf file, chosen by its extension, into lstvColorBorder. Each
        ' format is converted to the list's form: a value plus A, R, G and B in 0–255. After the
        ' read, a failed read or an unknown extension, the tail marks the document unedited,
        ' updates the status, redraws the sample and recolors the rows.
        Dim fi As System.IO.FileInfo
        Dim intColor As Integer
        Dim strBuf As String
        Dim sngValueMin As Single
        Dim sngValueMax As Single
        Dim intDecimal As Integer
        Dim intPower As Integer
        Dim strValues() As String
        Dim strSplitChars() As String
        Dim blnDuplicatedValue As Boolean

        Dim i As Integer, j As Integer
        Dim strMessage As String

        Dim sngColorMapSet(,) As Single
        Dim strBufTemp As String
        Dim sngColors(,) As Single

        ' A missing file is reported, and the editor is reset through mnuItemNew_Click, which runs
        ' its own save check first.
        If Not System.IO.File.Exists(strFilename) Then
            MessageBox.Show("ファイルがありません。" & vbNewLine & cmnOpenFilename, Text)
            mnuItemNew_Click(sender, e)
            Exit Sub
        End If

        'start - カラーマップファイルの読込
        Try
            fi = New System.IO.FileInfo(strFilename)
            ' The extension is compared in lower case, so .CMP and .cmp are read alike.
            Select Case fi.Extension.ToLower
                Case ".cmp"
                    Using st = New System.IO.StreamReader(strFilename, ec)
                        '【ピリオドを含む形式】
                        '例)
                        '　<色境界数> <最小値（色境界値1）> <最大値（色境界値n）>
                        '　<色境界値1，2，3，...，n> <透明度> <赤色> <緑色> <青色>
                        '　※<色境界値>は、最小値を0、最大値を255とした値で表される。
                        '　※<透明度> <赤色> <緑色> <青色>は、0.0～1.0で表される。
                        strBuf = st.ReadLine()

                        '区切り文字: "," " " tab　→ "/"
                        strSplitChars = New String() {",", " ", vbTab}
                        strBuf = mivarexlib.fstrReplaceSplitChar(strBuf, strSplitChars, "/", True)   '半角カンマ、半角スペース一文字、タブ一文字を"/"に置換
                        strValues = strBuf.Split("/"c)
                        intColor = CInt(strValues(0))           '色境界数
                        sngValueMin = CSng(strValues(1))        '色境界値1
                        sngValueMax = CSng(strValues(2))        '色境界値n
                        ' intPower is 7 minus the digit count of the range, and sets where the
                        ' scaled values are rounded, because a Single holds about 7 significant
                        ' digits. If fintGetPlaceNumber returned 3 for the range, rounding would
                        ' be at 4.
                        intDecimal = mivarexlib.fintGetPlaceNumber(sngValueMax - sngValueMin)      '精度：Valueに対する有効数字
                        intPower = 7 - intDecimal                                                   '丸める桁
                        ' ReDim takes upper bounds, so this allocates intColor + 1 rows of 5
                        ' columns. The loops fill and read rows 0 to intColor - 1.
                        ReDim sngColorMapSet(intColor, 4)
                        For i = 0 To intColor - 1
                            strBuf = st.ReadLine()
                            strBufTemp = mivarexlib.fstrReplaceSplitChar(strBuf, strSplitChars, "/", True)   '半角カンマ、半角スペース一文字、タブ一文字を"/"に置換
                            strValues = strBufTemp.Split("/"c)
                            ' The 0–255 position stored in the file is turned back into a real
                            ' value: stored * (max - min) / 255 + min. Example: min 10, max 60 and
                            ' stored 127.5 give 127.5 * 50 / 255 + 10 = 35.
                            sngColorMapSet(i, 0) = CSng(strValues(0)) * (sngValueMax - sngValueMin) / 255 + sngValueMin
                            ' Each value is rounded with fdblRound4D5U at intPower before being
                            ' stored.
                            sngColorMapSet(i, 0) = mivarexlib.fdblRound4D5U(sngColorMapSet(i, 0), intPower)
                            sngColorMapSet(i, 1) = CSng(strValues(1))
                            sngColorMapSet(i, 2) = CSng(strValues(2))
                            sngColorMapSet(i, 3) = CSng(strValues(3))
                            sngColorMapSet(i, 4) = CSng(strValues(4))
                        Next

                        '---------------------------------------------------------------------------------------------------
                        'data set
                        '---------------------------------------------------------------------------------------------------
                        'Listview 設定前に、リストのクリア
                        lstvColorBorder.Items.Clear()

                        For i = 0 To intColor - 1
                            '色精度変更（255を最大とした値へ変換）
                            For j = 1 To 4
                                ' Fractions from 0.0 to 1.0 become 0–255. CInt rounds halves to
                                ' even, so 0.5 * 255 = 127.5 gives 128 and 0.25 * 255 = 63.75
                                ' gives 64. Results are then clamped to 0–255.
                                sngColorMapSet(i, j) = CInt(sngColorMapSet(i, j) * 255)
                                If sngColorMapSet(i, j) > 255 Then
                                    sngColorMapSet(i, j) = 255
                                End If
                                If sngColorMapSet(i, j) < 0 Then
                                    sngColorMapSet(i, j) = 0
                                End If
                            Next

                            '重複する境界値の判断
                            blnDuplicatedValue = False
                            If i > 0 Then
                                ' Only a value equal to the one in the row just before counts as a
                                ' duplicate. Each such row is skipped with its own message. The
                                ' test runs on the rounded values, so two file positions that
                                ' round to the same value count as duplicates.
                                If sngColorMapSet(i, 0) = sngColorMapSet(i - 1, 0) Then
                                    blnDuplicatedValue = True
                                End If
                            End If

                            If blnDuplicatedValue = True Then
                                strMessage = "色境界値が重複します。重複するデータをスキップして読み込みます。"
                                MessageBox.Show(strMessage, Text)
                            Else
                                'Listview にデータをセット
                                lstvColorBorder.Items.Add( _
                                    New ListViewItem( _
                                        New String() {sngColorMapSet(i, 0), _
                                                      sngColorMapSet(i, 1), _
                                                      sngColorMapSet(i, 2), _
                                                      sngColorMapSet(i, 3), _
                                                      sngColorMapSet(i, 4)}))
                            End If
                        Next
                    End Using

                Case ".clr"
                    ' Four slots: percent, R, G, B. The buffer is reused for every line.
                    Dim sngColorMapSet2(3) As Single

                    Using st = New System.IO.StreamReader(strFilename, ec)
                        '【単純な百分率】
                        '例)
                        '　<色境界値[%]> <赤色> <緑色> <青色>
                        '　※<色境界値>は、最小値を0％、最大値を100％とした百分率で表される。
                        strBuf = st.ReadLine()
                        ' The first line was read above and is not used. Every following line up
                        ' to the end of the stream is one border.
                        strSplitChars = New String() {",", " ", vbTab}
                        lstvColorBorder.Items.Clear()
                        Do Until st.EndOfStream
                            ' The line is trimmed before separators are replaced. A line with
                            ' fewer than four fields makes the indexing below throw, which aborts
                            ' the whole load through the Catch.
                            strBuf = st.ReadLine.Trim
                            strBufTemp = mivarexlib.fstrReplaceSplitChar(strBuf, strSplitChars, "/", True)   '半角カンマ、半角スペース一文字、タブ一文字を"/"に置換
                            strValues = strBufTemp.Split("/"c)
                            sngColorMapSet2(0) = CSng(strValues(0))
                            sngColorMapSet2(1) = CSng(strValues(1))
                            sngColorMapSet2(2) = CSng(strValues(2))
                            sngColorMapSet2(3) = CSng(strValues(3))

                            '色精度変更（255を最大とした値へ変換）
                            For i = 1 To 3
                                ' Components here are already 0–255, so unlike .cmp they are only
                                ' clamped, not scaled.
                                If sngColorMapSet2(i) > 255 Then
                                    sngColorMapSet2(i) = 255
                                End If
                                If sngColorMapSet2(i) < 0 Then
                                    sngColorMapSet2(i) = 0
                                End If
                            Next

                            ' Alpha is always 255 because this format has no alpha column. The
                            ' percent value is kept as the border value, so the list then shows
                            ' percentages.
                            lstvColorBorder.Items.Add( _
                                    New ListViewItem(New String() {sngColorMapSet2(0), 255, _
                                                                   sngColorMapSet2(1), _
                                                                   sngColorMapSet2(2), _
                                                                   sngColorMapSet2(3)}))

                        Loop

                    End Using

                Case ".cmf"
                    'mivarex color map file
                    Using st = New System.IO.StreamReader(strFilename, ec)
                        '【小数点を含む数値】
                        '例)
                        '　<色境界数> <最小値（色境界値1）> <最大値（色境界値n）>
                        '　<色境界値1，2，3，...，n> <透明度（0-255）> <赤色（0-255）> <緑色（0-255）> <青色（0-255）>
                        strBuf = st.ReadLine()

                        '区切り文字: "," " " tab　→ "/"
                        strSplitChars = New String() {",", " ", vbTab}
                        strBuf = mivarexlib.fstrReplaceSplitChar(strBuf, strSplitChars, "/", True)   '半角カンマ、半角スペース一文字、タブ一文字を"/"に置換
                        strValues = strBuf.Split("/"c)
                        intColor = CInt(strValues(0))           '色境界数
                        sngValueMin = CSng(strValues(1))        '色境界値1
                        sngValueMax = CSng(strValues(2))        '色境界値n
                        ' ReDim again allocates one row more than the loops use.
                        ReDim sngColors(intColor, 4)
                        For i = 0 To intColor - 1
                            strBuf = st.ReadLine()
                            strBufTemp = mivarexlib.fstrReplaceSplitChar(strBuf, strSplitChars, "/", True)   '半角カンマ、半角スペース一文字、タブ一文字を"/"に置換
                            strValues = strBufTemp.Split("/"c)
                            ' Values and components are taken as written, with no scaling or
                            ' rounding.
                            sngColors(i, 0) = CSng(strValues(0))
                            sngColors(i, 1) = CSng(strValues(1))
                            sngColors(i, 2) = CSng(strValues(2))
                            sngColors(i, 3) = CSng(strValues(3))
                            sngColors(i, 4) = CSng(strValues(4))
                        Next

                        '---------------------------------------------------------------------------------------------------
                        'data set
                        '---------------------------------------------------------------------------------------------------
                        'Listview 設定前に、リストのクリア
                        lstvColorBorder.Items.Clear()

                        ' Components are clamped to 0–255 but not rounded, so a fraction such as
                        ' 127.6 stays in the list text. Unlike .cmp, no duplicate check is made.
                        For i = 0 To intColor - 1
                            '色の範囲（0-255）
                            For j = 1 To 4
                                If sngColors(i, j) > 255 Then
                                    sngColors(i, j) = 255
                                End If
                                If sngColors(i, j) < 0 Then
                                    sngColors(i, j) = 0
                                End If
                            Next

                            'Listview にデータをセット
                            lstvColorBorder.Items.Add( _
                                New ListViewItem( _
                                    New String() {sngColors(i, 0), _
                                                  sngColors(i, 1), _
                                                  sngColors(i, 2), _
                                                  sngColors(i, 3), _
                                                  sngColors(i, 4)}))
                        Next
                    End Using

                ' An unrecognised extension reads nothing and leaves the list as it was. The steps
                ' after the Select still run.
                Case Else
                    '対応していないファイル形式

            End Select

            ' Recorded only when the read finishes without an exception. On an exception the Catch
            ' resets through mnuItemNew_Click, which clears the name.
            cmnOpenFilename = strFilename
            'open
            slblFile.Text = cmnOpenFilename
        Catch ex As Exception
            ' Only a generic message is shown; the exception text goes to the console. New then
            ' clears any rows already added.
            MessageBox.Show("ファイルの読み込みに失敗しました。", Text)
            Console.WriteLine(ex.Message)
            mnuItemNew_Click(sender, e)
        End Try
        'end - カラーマップファイルの読込

        'end - data set for listview, drawing
        blnEdited = False
        mnuItemSave.Enabled = blnEdited
        tbtnSave.Enabled = blnEdited
        slblFile.Text = cmnOpenFilename

        ' The selection handler updates the status, the sample is redrawn at the picture box size,
        ' and the rows are recolored according to the background option.
        lstvColorBorder_SelectedIndexChanged(sender, e)
        prcDrawColorSample(pbxSample.Width, pbxSample.Height, False)
        prcListViewColored(mnuItemLstvBackColor.Checked)

    End Sub

    'カラーマップファイルの書き込み
    Private Function fblnSaveColorMapFile(ByVal strFilename As String) As Boolean
        ' Writes the list to strFilename in the format chosen by its extension, overwriting any
        ' existing file with code page 932 text. Returns False when the user declines the .clr
        ' conversion, for an extension with no writer, or on any error, which is reported here.
        ' Returns True otherwise.
        Dim fi As System.IO.FileInfo
        Dim intColorCount As Integer
        Dim dblColorValue() As Double
        Dim sngAlfa() As Single
        Dim sngR() As Single
        Dim sngG() As Single
        Dim sngB() As Single
        Dim dblValueTemp As Double
        Dim lenValueSize As Integer
        Dim i As Integer
        Dim dblValueMax As Double

        Try

            '--------------------------------------------------------
            'set data
            '--------------------------------------------------------
            With lstvColorBorder
                '色数
                intColorCount = .Items.Count
                ' An upper bound of intColorCount - 1 gives zero-length arrays for an empty list,
                ' so the loops below do not run.
                ReDim dblColorValue(intColorCount - 1)
                ReDim sngAlfa(intColorCount - 1)
                ReDim sngR(intColorCount - 1)
                ReDim sngG(intColorCount - 1)
                ReDim sngB(intColorCount - 1)

                'データ収集
                fi = New System.IO.FileInfo(strFilename)
                Select Case fi.Extension.ToLower

                    'ColorMapFile
                    Case ".cmp"
                        Dim strValue() As String

                        ReDim strValue(intColorCount - 1)

                        lenValueSize = 0
                        dblValueMax = 0
                        If intColorCount > 0 Then
                            ' The list is kept in ascending order, so the last item is the maximum
                            ' and item 0 the minimum.
                            dblValueMax = Val(.Items(intColorCount - 1).SubItems(0).Text)
                        End If

                        For i = 0 To intColorCount - 1
                            dblColorValue(i) = Val(.Items(i).SubItems(0).Text)
                            sngAlfa(i) = Val(.Items(i).SubItems(1).Text) / 255
                            sngR(i) = Val(.Items(i).SubItems(2).Text) / 255
                            sngG(i) = Val(.Items(i).SubItems(3).Text) / 255
                            sngB(i) = Val(.Items(i).SubItems(4).Text) / 255

                            'value set
                            dblValueTemp = (dblColorValue(i) - dblColorValue(0)) / (dblValueMax - dblColorValue(0)) * 255
                            ' Each value is mapped to 0–255 by (v - min) / (max - min) * 255, the
                            ' inverse of the reading formula. Example: min 10, max 60, v 35 gives
                            ' 25 / 50 * 255 = 127.5. With a single item the division is 0 / 0,
                            ' which gives NaN for Double instead of throwing.
                            strValue(i) = dblValueTemp

                            'find bigger than the value length
                            lenValueSize = Math.Max(lenValueSize, strValue(i).Length)
                        Next

                        'file data
                        '
                        '<Number of value> <min value> <max value>
                        '<value color[0, 255]> <a[0.0~1.0]> <r> <g> <b>
                        Using sr = New System.IO.StreamWriter(strFilename, False, ec)
                            ' An empty list writes a single line of three tab-separated zeros
                            ' instead of the header and rows.
                            If intColorCount > 0 Then
                                ' The header holds the count and the real minimum and maximum,
                                ' which the reader needs to scale the 0–255 positions back.
                                sr.WriteLine(intColorCount & " " & dblColorValue(0) & " " & dblColorValue(intColorCount - 1))
                                For i = 0 To intColorCount - 1
                                    ' The value column is padded with fstrWithSpace to the longest
                                    ' value text found above. A, R, G and B are written as
                                    ' fractions with five decimals: 128 becomes 128 / 255 =
                                    ' 0.50196.
                                    sr.WriteLine( _
                                        mivarexlib.fstrWithSpace(strValue(i), lenValueSize, True) & " " & _
                                        sngAlfa(i).ToString("0.00000") & " " & _
                                        sngR(i).ToString("0.00000") & " " & _
                                        sngG(i).ToString("0.00000") & " " & _
                                        sngB(i).ToString("0.00000"))
                                Next
                            Else
                                'invalid data
                                sr.WriteLine("0" & vbTab & "0" & vbTab & "0")
                            End If
                        End Using

                    'clr - Surfer Color Map File
                    Case ".clr"
                        'This model does not consider alfa of rgba format
                        Dim strMessage As String
                        strMessage = "clr形式で保存すると、現在表示されている色境界値の最小値を0％、最大値を100％とした百分率に換算されます。" & vbNewLine & _
                                     "また、現在の表示も百分率に変換されます。" & vbNewLine & _
                                     "保存処理を継続しますか。"
                        ' Declining returns False before anything is written, so the callers treat
                        ' the save as not done.
                        Select Case MessageBox.Show(strMessage, Text, MessageBoxButtons.YesNo)
                            Case DialogResult.Yes
                                'reformat dblColorValue
                                For i = 0 To intColorCount - 1
                                    ' The raw list values are collected here. Alpha is dropped
                                    ' because this format has no alpha column.
                                    dblColorValue(i) = Val(.Items(i).SubItems(0).Text)
                                    sngR(i) = Val(.Items(i).SubItems(2).Text)
                                    sngG(i) = Val(.Items(i).SubItems(3).Text)
                                    sngB(i) = Val(.Items(i).SubItems(4).Text)
                                Next

                                ' The file is written and then read straight back. The reload puts
                                ' the percentages and alpha 255 into the list, records the file
                                ' name and marks the document unedited, so the display matches the
                                ' file as the prompt warns.
                                Using sr = New System.IO.StreamWriter(strFilename, False, ec)
                                    If intColorCount > 0 Then
                                        ' A fixed header line comes first. The reader skips it.
                                        sr.WriteLine("ColorMap 1 1")
                                        For i = 0 To intColorCount - 1
                                            ' Percent = (v - min) / (max - min) * 100. Example:
                                            ' min 10, max 60, v 35 gives 50, written as 50.000000
                                            ' through fstrWithSpace with width argument 11.
                                            dblValueTemp = (dblColorValue(i) - dblColorValue(0)) / (dblColorValue(intColorCount - 1) - dblColorValue(0)) * 100

                                            sr.WriteLine( _
                                                mivarexlib.fstrWithSpace(dblValueTemp.ToString("0.000000"), 11, False) & " " & _
                                                mivarexlib.fstrWithSpace(sngR(i), 3, False) & " " & _
                                                mivarexlib.fstrWithSpace(sngG(i), 3, False) & " " & _
                                                mivarexlib.fstrWithSpace(sngB(i), 3, False))
                                        Next
                                    Else
                                        sr.WriteLine("0" & vbTab & "0" & vbTab & "0")
                                    End If
                                End Using

                                'open again
                                prcOpenColorMapFile(strFilename, New System.Object, New System.EventArgs)

                            Case DialogResult.No
                                Return False

                        End Select

                    Case ".cmf"
                        Dim strValue() As String

                        ReDim strValue(intColorCount - 1)

                        lenValueSize = 0
                        dblValueMax = 0
                        If intColorCount > 0 Then
                            dblValueMax = Val(.Items(intColorCount - 1).SubItems(0).Text)
                        End If

                        ' Values and all four components, alpha included, are written as they
                        ' appear in the list, with no scaling. This matches what the .cmf reader
                        ' accepts.
                        For i = 0 To intColorCount - 1
                            dblColorValue(i) = Val(.Items(i).SubItems(0).Text)
                            sngAlfa(i) = Val(.Items(i).SubItems(1).Text)
                            sngR(i) = Val(.Items(i).SubItems(2).Text)
                            sngG(i) = Val(.Items(i).SubItems(3).Text)
                            sngB(i) = Val(.Items(i).SubItems(4).Text)

                            'value set
                            strValue(i) = dblColorValue(i)

                            'find bigger than the value length
                            lenValueSize = Math.Max(lenValueSize, strValue(i).Length)
                        Next

                        'file data
                        '
                        '<Number of value> <min value> <max value>
                        '<value> <a[0~255]> <r> <g> <b>
                        Using sr = New System.IO.StreamWriter(strFilename, False, ec)
                            If intColorCount > 0 Then
                                sr.WriteLine(intColorCount & " " & dblColorValue(0) & " " & dblColorValue(intColorCount - 1))
                                For i = 0 To intColorCount - 1
                                    sr.WriteLine( _
                                        mivarexlib.fstrWithSpace(dblColorValue(i), lenValueSize, True) & " " & _
                                        mivarexlib.fstrWithSpace(sngAlfa(i), 3, False) & " " & _
                                        mivarexlib.fstrWithSpace(sngR(i), 3, False) & " " & _
                                        mivarexlib.fstrWithSpace(sngG(i), 3, False) & " " & _
                                        mivarexlib.fstrWithSpace(sngB(i), 3, False))
                                Next
                            Else
                                'invalid data
                                sr.WriteLine("0" & vbTab & "0" & vbTab & "0")
                            End If
                        End Using

                    ' No file is written, so False is returned.
                    Case Else
                        'for new file 保存時
                        Return False
                End Select
            End With
            ' Reached after a .cmp or .cmf write, or a .clr write the user accepted.
            Return True

        Catch ex As Exception
            Dim strMessage As String
            strMessage = "prcSaveColorMapFile : " & ex.Message & vbNewLine & strFilename
            Console.WriteLine(strMessage)
            MessageBox.Show(strMessage)
            Return False
        End Try
    End Function

    '等価と追加処理
    Private Sub prcListViewItemsAdd(ByVal sngValue As Single, ByVal intAlfa As Integer, ByVal intR As Integer, ByVal intG As Integer, ByVal intB As Integer)
        ' Adds one border, first dealing with any row that already has the same value. Matching
        ' compares the row text with sngValue.ToString. Every row is stored through the same
        ' Single-to-text conversion, so a typed 0.50 matches a stored 0.5. Identical colors make
        ' the add do nothing; different colors ask whether to replace the row.
        With lstvColorBorder
            Dim i As Integer
            For i = 0 To .Items.Count - 1

                Console.WriteLine(.Items(i).SubItems(0).Text)
                If .Items(i).SubItems(0).Text = sngValue.ToString Then
                    ' intColorMatch(0) counts how many of the four color fields already match; slots
                    ' 1–4 hold the new alpha, R, G and B.
                    Dim intColorMatch() As Integer = New Integer() {0, intAlfa, intR, intG, intB}
                    Dim j As Integer

                    For j = 1 To 4
                        ' Comparing a String with an Integer converts the text to a number, so a
                        ' cell "128" equals 128.
                        If .Items(i).SubItems(j).Text = intColorMatch(j) Then
                            intColorMatch(0) += 1
                        End If
                    Next

                    If intColorMatch(0) = 4 Then
                        Console.WriteLine("同値処理")
                        ' Same value and same colors: nothing is added, and blnEdited and the Save
                        ' controls stay as they were.
                        Exit Sub
                    Else
                        '境界値の値が重複する場合
                        Dim strMessage As String
                        strMessage = "境界値が重複します。" & vbNewLine & "上書きしますか。"
                        Select Case MessageBox.Show(strMessage, Text, MessageBoxButtons.YesNo)
                            Case DialogResult.Yes
                                '上書き
                                .Items.RemoveAt(i)
                                Exit For
                            Case DialogResult.No
                                ' Declining leaves the list unchanged and only re-syncs the Save
                                ' controls with blnEdited.
                                mnuItemSave.Enabled = blnEdited
                                tbtnSave.Enabled = blnEdited
                                Exit Sub
                        End Select
                    End If
                End If
            Next

            '処理実行
            .Items.Add( _
                New ListViewItem(New String() {sngValue, _
                                               intAlfa, _
                                               intR, _
                                               intG, _
                                               intB}))

            ' An explicit Sort puts the new row in value order, as the drawing and saving code
            ' expect.
            .Sort()

            blnEdited = True

            '-------------------------
            '更新・保存メニュー（編集中）
            '-------------------------
            mnuItemSave.Enabled = blnEdited
            tbtnSave.Enabled = blnEdited

            ' Redraws the sample at the picture box size and recolors the rows according to the
            ' background option.
            prcDrawColorSample(pbxSample.Width, pbxSample.Height, False)
            prcListViewColored(mnuItemLstvBackColor.Checked)
        End With
    End Sub

    'Set Color Cell
    Private Sub prcListViewColored(Optional ByVal blnColord As Boolean = True)
        ' With blnColord, each row's background becomes its own color, alpha included, and its
        ' text turns white if any of R, G or B is below 100, black otherwise. Example: (255, 200,
        ' 50) has B 50, so the text is white. Without it, every row goes back to a white
        ' background with black text.
        With lstvColorBorder
            Dim clrW As Color = Color.White
            Dim clrB As Color = Color.Black
            Dim intColorRed As Integer
            Dim intColorGreen As Integer
            Dim intColorBlue As Integer
            Dim intAlfa As Integer
            Dim sngThreshold As Single

            For i As Integer = 0 To .Items.Count - 1
                If blnColord Then
                    intAlfa = Val(.Items(i).SubItems(1).Text)
                    intColorRed = Val(.Items(i).SubItems(2).Text)
                    intColorGreen = Val(.Items(i).SubItems(3).Text)
                    intColorBlue = Val(.Items(i).SubItems(4).Text)

                    clrW = Color.FromArgb(intAlfa, intColorRed, intColorGreen, intColorBlue)

                    clrB = Color.Black
                    sngThreshold = 100
                    If ((intColorRed < sngThreshold) OrElse (intColorGreen < sngThreshold) OrElse (intColorBlue < sngThreshold)) Then
                        clrB = Color.White
                    Else
                        clrB = Color.Black
                    End If

                End If

                ' Both colors are set on every row in both modes, so switching the option off also
                ' undoes earlier coloring.
                .Items(i).BackColor = clrW
                .Items(i).ForeColor = clrB
            Next
        End With
    End Sub

    'カラーサンプル(a-r-g-b color)の描画（リストから色を取得）
    Private Sub prcDrawColorSample(ByVal intBmpW As Integer, _
                                   ByVal intBmpH As Integer, _
                                   ByVal blnSave As Boolean)
        ' Gathers the list into parallel value and Color arrays for prcDrawColorSample2. For an
        ' empty list, an upper bound of -1 gives zero-length arrays.
        With lstvColorBorder
            Dim colors(.Items.Count - 1) As Color
            Dim sngValues(.Items.Count - 1) As Single
            Dim intColorsCount As Integer

            intColorsCount = .Items.Count
            For i As Integer = 0 To .Items.Count - 1
                sngValues(i) = Val(.Items.Item(i).SubItems(0).Text)

                Dim intA, intR, intG, intB As Integer
                intA = Val(.Items.Item(i).SubItems(1).Text)
                intR = Val(.Items.Item(i).SubItems(2).Text)
                intG = Val(.Items.Item(i).SubItems(3).Text)
                intB = Val(.Items.Item(i).SubItems(4).Text)
                ' Val returns a Double, and assigning it to an Integer rounds it, so fractional
                ' .cmf components become whole numbers. FromArgb throws for anything outside
                ' 0–255.
                colors(i) = Color.FromArgb(intA, intR, intG, intB)
            Next

            prcDrawColorSample2(sngValues, _
                                colors, _
                                intColorsCount, _
                                intBmpW, intBmpH, blnSave)
        End With
    End Sub

    'カラーサンプル(a-r-g-b color)の描画
    Private Sub prcDrawColorSample2(ByVal sngValues() As Single, _
                                    ByVal colors() As Color, _
                                    ByVal intItemsCount As Integer, _
                                    ByVal intBmpW As Integer, ByVal intBmpH As Integer, _
                                    ByVal blnSave As Boolean)
        '上下反転
        Dim blnUDRes As Boolean = mnuItemUDReverse.Checked

        '◆表示方法
        Dim strScaleType As String

        ' The scale comes from the menu check marks, with Exp as the fallback when neither Even
        ' nor Linear is checked.
        If mnuItemScaleEven.Checked Then
            strScaleType = "Even"       '等間隔目盛

        ElseIf mnuItemScaleLinear.Checked Then
            strScaleType = "Linear"     '線形目盛

        Else
            strScaleType = "Exp"        '対数目盛

        End If

        '◆描画関連
        Dim cmp As Bitmap
        Dim gfx As Drawing.Graphics
        Dim rect As Rectangle
        Dim fntLabel As Font

        ' An on-screen draw disposes the current sample first, so every redraw clears the picture
        ' box, even one that ends early below. A save leaves the on-screen sample alone.
        If Not blnSave Then
            Dim imgOld As Image = pbxSample.Image
            pbxSample.Image = Nothing
            If imgOld IsNot Nothing Then imgOld.Dispose()
        End If
        ' A gradient needs at least two borders. With 0 or 1 the screen stays cleared, and a save
        ' reports that there is no image to save.
        If intItemsCount < 2 Then
            If blnSave Then
                MessageBox.Show("保存するカラーイメージがありません。", Me.Text)
            End If
            Exit Sub
        End If

        '対数目盛の場合、最小値と最大値の符号が異なる（または0を含む）と表示できない
        If strScaleType = "Exp" And (sngValues(0) * sngValues(intItemsCount - 1) <= 0) Then
            MessageBox.Show("対数表示ができません。" & vbCrLf & "線形目盛で表示します。", Me.Text)

            strScaleType = "Linear"
            mnuItemScaleEven.Checked = False
            mnuItemScaleLinear.Checked = True
            mnuItemScaleExp.Checked = False
        End If

        'ビットマップでは、左上が原点
        Dim sngCp_X As Single           'カラーバー左端
        Dim sngCp_X2 As Single          'カラーバー右端
        Dim sngMaxX As Single           'カラーバー幅
        Dim sngBoderWidth As Single     '目盛線の長さ
        ' The bar fills the middle fifth of the width: its left edge is at W / 2.5 and its right
        ' edge at W - W / 2.5. Example: W 600 gives 240 to 360, a 120-pixel bar with 12-pixel
        ' ticks, a tenth of its width.
        sngCp_X = CType(intBmpW / 2.5, Single)
        sngCp_X2 = CType(intBmpW - intBmpW / 2.5, Single)
        sngMaxX = sngCp_X2 - sngCp_X
        sngBoderWidth = sngMaxX / 10
        Dim sngBmpcolorValues() As Single
        Dim sngBmpcolorValues2() As Single
        Dim sngBmpHs() As Single
        Dim sngBmpToCorrectDiff As Single
        Dim sngDiff As Single
        Dim sngDiffRate As Single   '上下の余白
        ReDim sngBmpcolorValues(intItemsCount - 1)
        ReDim sngBmpcolorValues2(intItemsCount - 1)
        ReDim sngBmpHs(intItemsCount - 1)
        sngDiff = sngValues(intItemsCount - 1) - sngValues(0)

        ' A margin of one 35th of the range is kept above and below, and values are shifted so the
        ' minimum sits at that margin. Example: range 10 to 60 gives a range of 50 and a margin of
        ' about 1.43, so 10 maps to 1.43 and 60 to 51.43.
        sngDiffRate = sngDiff / 35
        sngBmpToCorrectDiff = sngDiffRate - sngValues(0)    'まず始点を余白位置に訂正する
        ' For band j, sngBmpcolorValues holds its top, sngBmpcolorValues2 its bottom (border j +
        ' 1) and sngBmpHs its height, all in value units. The bitmap's origin is top-left, so the
        ' minimum is drawn at the top.
        For j As Integer = 0 To intItemsCount - 2
            sngBmpcolorValues(j) = sngValues(j) + sngBmpToCorrectDiff               'すべての値を訂正し、sngBmpcolorValues配列に記録
            sngBmpcolorValues2(j) = sngValues(j + 1) + sngBmpToCorrectDiff
            sngBmpHs(j) = sngBmpcolorValues2(j) - sngBmpcolorValues(j)              'sngBmpHs配列の設定
        Next

        '---------------------------------------------------------------------------------
        'intItemsCount-1(最終項目)の処理
        '---------------------------------------------------------------------------------
        sngBmpcolorValues(intItemsCount - 1) = sngBmpcolorValues2(intItemsCount - 2)
        ' The last border has no band of its own. It becomes a zero-height entry at the bottom
        ' edge, so the border and label loops can treat every border alike.
        sngBmpcolorValues2(intItemsCount - 1) = sngBmpcolorValues(intItemsCount - 1)
        sngBmpHs(intItemsCount - 1) = 0

        '描画高さ/グラフに使用する数値のレンジ
        Dim sngBmpPraH As Single
        ' Pixels per value unit: the height divided by the range plus both margins. Example: H
        ' 1200, range 50 and margins of about 2.86 give 1200 / 52.86, about 22.7.
        sngBmpPraH = intBmpH / (sngDiff + sngDiffRate * 2)

        'フォントサイズ
        Dim intFontSize As Integer

        '描画開始位置
        Dim intStartX As Integer

        '描画終了位置
        Dim intEndX As Integer

        '描画幅
        Dim intBarW As Integer

        '目盛線の長さ
        Dim intFontMaxInterval As Integer

        ' The font size equals the top margin in pixels: margin * scale = (D / 35) * H / (D + 2D /
        ' 35) = H / 37. H 1200 gives 32, and H 360 gives 9. The Exp branch recomputes both factors
        ' with the same ratio, so this holds there too. Font takes it as an em size in points.
        intFontSize = CInt(sngDiffRate * sngBmpPraH)
        intStartX = CInt(sngCp_X)
        intEndX = CInt(sngCp_X2)
        intBarW = CInt(sngMaxX)
        intFontMaxInterval = CInt(sngBoderWidth)

        '境界線の座標(Pixel)
        Dim intBmpBoder() As Integer
        Dim intBmpBoder2() As Integer
        Dim intBmpHs() As Integer
        Dim intBuf As Integer

        ReDim intBmpBoder(intItemsCount - 1)
        ReDim intBmpBoder2(intItemsCount - 1)
        ReDim intBmpHs(intItemsCount - 1)
        Select Case strScaleType
            Case "Even"
                '等間隔目盛
                Dim sngEvenH As Single
                ' The even scale ignores the values and splits the range into count - 1 equal
                ' bands from the top margin. Example: 5 items, range 50 and scale 22.7 give bands
                ' of 12.5 * 22.7, about 283.8 pixels.
                sngEvenH = sngDiff / (intItemsCount - 1) * sngBmpPraH
                For j As Integer = 0 To intItemsCount - 1
                    intBmpBoder(j) = CInt(sngBmpcolorValues(0) * sngBmpPraH + j * sngEvenH)
                    intBmpBoder2(j) = CInt(sngBmpcolorValues(0) * sngBmpPraH + (j + 1) * sngEvenH)
                    intBmpHs(j) = CInt(sngEvenH)

                    '丸め誤差の訂正
                    intBuf = intBmpBoder2(j) - (intBmpBoder(j) + intBmpHs(j))
                    ' The height is corrected so that top + height lands exactly on the rounded
                    ' bottom border. Otherwise separate rounding of each figure could leave
                    ' one-pixel gaps or overlaps between neighbouring bands.
                    If intBuf <> 0 Then
                        intBmpHs(j) += intBuf
                    End If
                Next

            Case "Linear"
                '線形目盛
                For j As Integer = 0 To intItemsCount - 1
                    ' Top, bottom and height are each converted to pixels, then the height is
                    ' reconciled with bottom - top as in the even case.
                    intBmpBoder(j) = CInt(sngBmpcolorValues(j) * sngBmpPraH)        '座標設定（Point to Pixel）
                    intBmpBoder2(j) = CInt(sngBmpcolorValues2(j) * sngBmpPraH)      '座標設定（Point to Pixel）
                    intBmpHs(j) = CInt(sngBmpHs(j) * sngBmpPraH)                    '高さ設定　単位変換
                    '丸め誤差の訂正
                    intBuf = intBmpBoder2(j) - (intBmpBoder(j) + intBmpHs(j))
                    If intBuf <> 0 Then
                        intBmpHs(j) += intBuf
                    End If
                Next

            Case "Exp"
                '対数目盛
                sngDiff = CType(Math.Abs(Math.Log10(Math.Abs(sngValues(intItemsCount - 1))) - Math.Log10(Math.Abs(sngValues(0)))), Single)
                sngDiffRate = sngDiff / 35
                sngBmpPraH = intBmpH / (sngDiff + sngDiffRate * 2)

                '負の値の場合は符号を反転
                Dim intAdapter As Integer = 1
                ' For a negative map the logs are negated so that position still rises from the
                ' sorted minimum to the maximum. Example: -1000 to -1 gives log magnitudes 3 and
                ' 0, negated to -3 and 0.
                If sngValues(0) > 0 Then
                    intAdapter = 1
                Else
                    intAdapter = -1
                End If
                ' As in the linear case, the shift puts the minimum's log position at the margin.
                sngBmpToCorrectDiff = CType(sngDiffRate - Math.Log10(Math.Abs(sngValues(0))) * intAdapter, Single)    'まず始点を余白位置に訂正する

                For j As Integer = 0 To intItemsCount - 2
                    sngBmpcolorValues(j) = CType(Math.Log10(Math.Abs(sngValues(j))) * intAdapter + sngBmpToCorrectDiff, Single)       'すべての値を訂正し、sngBmpcolorValues配列に記録
                    sngBmpcolorValues2(j) = CType(Math.Log10(Math.Abs(sngValues(j + 1))) * intAdapter + sngBmpToCorrectDiff, Single)

                    sngBmpHs(j) = sngBmpcolorValues2(j) - sngBmpcolorValues(j)      'sngBmpHs配列の設定
                Next

                '---------------------------------------------------------------------------------
                'intItemsCount-1(最終項目)の処理
                '---------------------------------------------------------------------------------
                sngBmpcolorValues(intItemsCount - 1) = sngBmpcolorValues2(intItemsCount - 2)
                ' The last border again becomes a zero-height entry at the bottom.
                sngBmpcolorValues2(intItemsCount - 1) = sngBmpcolorValues(intItemsCount - 1)
                sngBmpHs(intItemsCount - 1) = 0

                ' Converted to pixels and reconciled exactly as in the linear case.
                For j As Integer = 0 To intItemsCount - 1
                    intBmpBoder(j) = CInt(sngBmpcolorValues(j) * sngBmpPraH)        '座標設定（Point to Pixel）
                    intBmpBoder2(j) = CInt(sngBmpcolorValues2(j) * sngBmpPraH)      '座標設定（Point to Pixel）
                    intBmpHs(j) = CInt(sngBmpHs(j) * sngBmpPraH)                    '高さ設定　単位変換
                    '丸め誤差の訂正
                    intBuf = intBmpBoder2(j) - (intBmpBoder(j) + intBmpHs(j))
                    If intBuf <> 0 Then
                        intBmpHs(j) += intBuf
                    End If
                Next
        End Select

        'Format Picture Box
        cmp = New Bitmap(intBmpW, intBmpH)
        '　１）グラフィックスオブジェクトの生成
        gfx = Graphics.FromImage(cmp)
        '　２）グラフィックスオブジェクトに描画
        rect = New Rectangle(0, 0, intBmpW, intBmpH)

        '白く塗りつぶされた四角形
        gfx.FillRectangle(Brushes.White, rect)

        ' Zero-height bands are skipped, which covers equal neighbouring values and the trailing
        ' border; LinearGradientBrush throws for a rectangle with zero height. Each band is a
        ' vertical gradient from its own color to the next border's color. Partly transparent
        ' colors blend with the white fill beneath.
        For j As Integer = 0 To intItemsCount - 2
            If intBmpHs(j) > 0 Then
                Dim rect2 As Rectangle
                Dim brush2 As Drawing2D.LinearGradientBrush
                Dim sngPen As Single

                rect2 = New Rectangle(intStartX, intBmpBoder(j), intBarW, intBmpHs(j))
                brush2 = New Drawing2D.LinearGradientBrush(rect2, colors(j), colors(j + 1), Drawing2D.LinearGradientMode.Vertical)

                'グラデーション描画
                gfx.FillRectangle(brush2, rect2)

                '白枠線
                sngPen = 0.5F
                Using penWhite As New Pen(Color.White, sngPen), penColor As New Pen(colors(j), sngPen)
                    gfx.DrawLines(penWhite, New Point() {New Point(intStartX, intBmpBoder(j)), _
                                                         New Point(intEndX, intBmpBoder(j))})

                    '色枠線 上境界線
                    gfx.DrawLines(penColor, New Point() {New Point(intStartX, intBmpBoder(j)), _
                                                         New Point(intEndX, intBmpBoder(j))})
                End Using
                brush2.Dispose()
            End If
        Next

        '黒枠線の描画
        Dim pntFrame() As Point
        ' A closed black outline from the first border to the last. It takes five points because
        ' DrawLines does not close the shape by itself.
        pntFrame = New Point() {New Point(intStartX, intBmpBoder(0)), _
                                New Point(intEndX, intBmpBoder(0)), _
                                New Point(intEndX, intBmpBoder(intBmpBoder.Length - 1)), _
                                New Point(intStartX, intBmpBoder(intBmpBoder.Length - 1)), _
                                New Point(intStartX, intBmpBoder(0))}
        gfx.DrawLines(Pens.Black, pntFrame)

        ' If this family is not installed, GDI+ substitutes a default one.
        fntLabel = New Font("MS Gothic", intFontSize)

        Dim intPointX As Integer
        Dim intPointY As Integer
        Dim strBmpValues As String

        '項目（右側：境界値）
        For j As Integer = 0 To intItemsCount - 1
            ' Right side: a tick drawn inward from the bar's right edge and the exact value for
            ' every border. The label is raised by half the font size so it sits centred on the
            ' line.
            gfx.DrawLines(Pens.Black, New Point() {New Point(intEndX, intBmpBoder(j)), _
                                                   New Point(intEndX - intFontMaxInterval, intBmpBoder(j))})
            intPointY = CInt(intBmpBoder(j) - intFontSize / 2 - 1)
            gfx.DrawString(CStr(sngValues(j)), _
                           fntLabel, Brushes.Black, _
                           intEndX + 1, _
                           intPointY)
        Next

        '目盛（左側）
        Dim intPlaceMin As Integer
        Dim intPlaceMax As Integer
        Dim intPlaceDistance As Integer
        Dim intSign As Integer
        Dim sngScaleStep As Single
        Dim sngScaleStart As Single
        Dim sngBmpTemp1 As Single
        Dim sngLabelValue As Single
        Dim intBuf2 As Integer
        Dim sngBufArray() As Single
        Dim intBufArrayCount As Integer
        Const strKisuu As String = "1.0E"

        Select Case strScaleType
            Case "Even"
                '等間隔目盛
                For j As Integer = 0 To intItemsCount - 1
                    gfx.DrawLines(Pens.Black, New Point() {New Point(intStartX, intBmpBoder(j)), _
                                                           New Point(intStartX + intFontMaxInterval, intBmpBoder(j))})
                    ' The even scale labels every border with its value in "0.0E+00" form; 1234.5
                    ' becomes "1.2E+03". The x position leaves room for the label to the left of
                    ' the bar.
                    strBmpValues = mivarexlib.fstrWithSpace(sngValues(j).ToString("0.0E+00"), 10, False)  '指数表示
                    intPointX = CInt(intStartX - intFontSize / 2 * 14 - 2)
                    intPointY = CInt(intBmpBoder(j) - intFontSize / 2 - 1)

                    gfx.DrawString(strBmpValues, _
                                   fntLabel, Brushes.Black, _
                                   intPointX, _
                                   intPointY)
                Next

            Case "Linear"
                '線形目盛
                '10のべき乗である最小位置
                intPlaceMin = -mivarexlib.fintGetPlaceNumber(sngDiff) + 1   '基準位置

                '目盛間隔（有効数字1桁）
                sngScaleStep = CSng(Math.Round(sngDiff * Math.Pow(10, intPlaceMin - 1), 1) * Math.Pow(10, -intPlaceMin))

                '目盛開始値
                sngScaleStart = CSng(sngValues(0) - mivarexlib.fdblMod(sngValues(0), sngScaleStep, sngScaleStep / 100))

                ' Eleven linear ticks, 0 to 10 steps from sngScaleStart, are placed with the same
                ' shift, margin and scale as the bands. The step comes from the range's order of
                ' magnitude through fintGetPlaceNumber, and the start is the minimum reduced by
                ' fdblMod of it by the step. Ticks that fall outside the bitmap are clipped by
                ' GDI+.
                For intScale As Integer = 0 To 10
                    sngBmpTemp1 = sngScaleStart + sngScaleStep * intScale - sngValues(0) + sngDiffRate
                    intBuf2 = CInt(sngBmpTemp1 * sngBmpPraH)

                    gfx.DrawLines(Pens.Black, New Point() {New Point(intStartX, intBuf2), _
                                                           New Point(intStartX + intFontMaxInterval, intBuf2)})

                    sngLabelValue = sngScaleStart + sngScaleStep * intScale
                    strBmpValues = mivarexlib.fstrWithSpace(sngLabelValue.ToString("0.0E+00"), 10, False)  '指数表示
                    intPointX = CInt(intStartX - intFontSize / 2 * 14 - 2)
                    intPointY = CInt(intBuf2 - intFontSize / 2 - 1)

                    gfx.DrawString(strBmpValues, _
                                   fntLabel, Brushes.Black, _
                                   intPointX, _
                                   intPointY)
                Next

            Case "Exp"
                '対数目盛
                intPlaceMin = mivarexlib.fintGetPlaceNumber(sngValues(0))
                intPlaceMax = mivarexlib.fintGetPlaceNumber(sngValues(intItemsCount - 1))

                ' The two decade exponents are put in order so the candidate loop runs upward,
                ' even for a negative map.
                If intPlaceMin > intPlaceMax Then
                    mivarexlib.SWAP(intPlaceMin, intPlaceMax)
                End If

                intPlaceDistance = Math.Abs(intPlaceMax - intPlaceMin)

                '負の値の場合は符号を反転
                intSign = 1
                If sngValues(0) > 0 Then
                    intSign = 1
                Else
                    intSign = -1
                End If

                '目盛値の配列（1～9 × 10^n）
                ReDim sngBufArray((intPlaceDistance + 1) * 9 - 1)

                intBufArrayCount = 0
                ' Candidates are 1 to 9 times 10^n for every decade n from low to high, signed
                ' like the data. Example: exponents 0 to 2 give 27 values: 1, 2, and so on up to
                ' 900.
                For intPlace As Integer = intPlaceMin To intPlaceMax
                    For intInterval As Integer = 1 To 9
                        sngBufArray(intBufArrayCount) = CType(intInterval * Math.Pow(10, intPlace) * intSign, Single)
                        Console.WriteLine("LC = " & intBufArrayCount & " / " & ((intPlaceDistance + 1) * 9 - 1) & "    Val = " & sngBufArray(intBufArrayCount))
                        intBufArrayCount += 1
                    Next
                Next

                sngBmpToCorrectDiff = CType(sngDiffRate - Math.Log10(Math.Abs(sngValues(0))) * intSign, Single)

                For intBufIndex As Integer = 0 To sngBufArray.Length - 1
                    ' Only candidates inside [min, max] get a tick, placed with the same log shift
                    ' and scale as the bands. When the exponents are more than two apart, only
                    ' mantissas 1 and 5 are labelled. That is tested on the "0.0E+00" text, so
                    ' 5000 becomes "5.0E+03"; a negative value such as "-1.0E+00" still contains
                    ' "1.0E".
                    If sngBufArray(intBufIndex) >= sngValues(0) AndAlso sngBufArray(intBufIndex) <= sngValues(intItemsCount - 1) Then
                        '（範囲内）
                        sngBmpTemp1 = CType(Math.Log10(Math.Abs(sngBufArray(intBufIndex))) * intSign + sngBmpToCorrectDiff, Single)
                        intBuf2 = CInt(sngBmpTemp1 * sngBmpPraH)

                        '目盛線の描画
                        gfx.DrawLines(Pens.Black, New Point() {New Point(intStartX, intBuf2), _
                                                               New Point(intStartX + intFontMaxInterval, intBuf2)})

                        '目盛値は桁数が少ない場合はすべて、それ以外は1と5のみ表示
                        If intPlaceDistance <= 2 OrElse _
                           sngBufArray(intBufIndex).ToString("0.0E+00").Contains(strKisuu) OrElse _
                           sngBufArray(intBufIndex).ToString("0.0E+00").Contains("5.0E") Then
                            Console.WriteLine(sngBufArray(intBufIndex).ToString)
                            sngLabelValue = sngBufArray(intBufIndex)
                            strBmpValues = mivarexlib.fstrWithSpace(sngLabelValue.ToString("0.0E+00"), 10, False)

                            ' This x offset uses the label's length and the form's font height,
                            ' not intFontSize.
                            intPointX = CInt(intStartX - strBmpValues.Length * Me.Font.Height / 2 - 2)
                            intPointY = CInt(intBuf2 - intFontSize / 2 - 1)

                            gfx.DrawString(strBmpValues, _
                                           fntLabel, Brushes.Black, _
                                           intPointX, _
                                           intPointY)
                        End If
                    End If
                Next
        End Select

        '後処理
        gfx.Dispose()
        fntLabel.Dispose()
        ' On screen, the new bitmap goes into the picture box and is disposed by the next redraw.
        ' For a save it is written as BMP after the file dialog, and a cancel writes nothing. This
        ' SaveFileDialog is shared with map saving, and each user sets its properties fully before
        ' showing it.
        If blnSave = False Then
            pbxSample.Image = cmp
        Else
            '保存
            With SaveFileDialog
                .DefaultExt = "bmp"
                .Filter = "Bitmap File (*.bmp)|*.bmp|" & _
                          "すべてのファイル(*.*)|*.*"
                .FilterIndex = 0
                .FileName = Nothing
                .Title = Application.ProductName
                .ShowDialog()

                '保存実行
                Dim strSaveFileName As String = .FileName
                If strSaveFileName = "" Then
                    Exit Sub
                End If
                cmp.Save(strSaveFileName, System.Drawing.Imaging.ImageFormat.Bmp)
            End With
        End If
    End Sub

End Class
