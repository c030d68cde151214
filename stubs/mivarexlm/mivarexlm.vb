''-----------------------------------------------------------
'' Stand-in for the maker's licence registration program mivarexlm.exe.
'' The licence server is not rebuilt: it asks for a key and refuses every key.
''-----------------------------------------------------------

Module mivarexlm

    Sub Main()
        Dim strKey As String = InputBox("ライセンスキーを入力してください。", "ライセンス登録")
        If strKey <> "" Then
            MessageBox.Show("ライセンスキーが正しくありません。", "ライセンス登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Module
