''-----------------------------------------------------------
'' Stand-in for the maker's library mivarex (module mivarexlib_wf):
'' the save check that frmMain calls before New, Open and closing.
''-----------------------------------------------------------

Public Module mivarexlib_wf

    '未保存時の確認（編集なし: No、編集あり: Yes / No / Cancel を問い合わせる）
    Public Function fdrVerifySave(ByVal edited As Boolean, ByVal title As String) As DialogResult
        If Not edited Then
            Return DialogResult.No
        End If
        Return MessageBox.Show("「" & title & "」への変更を保存しますか。", title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    End Function

End Module
