''-----------------------------------------------------------
'' Stand-in for the maker's licence manager (module mivarexlib_lm).
'' The licence server is not rebuilt: every copy counts as unregistered,
'' so the check always refuses and the program runs as the trial.
'' The access log and the feedback go to local files in place of the server.
''-----------------------------------------------------------

Public Module mivarexlib_lm

    Public Enum _lmResult
        failure
        execute_os
        execute_nt
        process_end_standard
        process_end_netance_needless
        process_end_netance_deprecated
        process_end_trial
        process_end_expired
    End Enum

    '未登録時の扱い
    Public Enum _lmResult_noRegist
        Trial
    End Enum

    'ライセンス認証（スタンドイン: 常に未登録。noRegist が Trial なら試用版で起動）
    Public Function fenmActivation_lm(ByVal lmPath As String, ByVal devId As String, ByVal swId As Integer, ByVal swName As String, _
                                      ByVal md5 As String, ByVal interval As Integer, ByVal trialDays As Integer, ByVal term As Integer, _
                                      ByVal noRegist As _lmResult_noRegist, _
                                      ByVal blnOption1 As Boolean, ByVal blnOption2 As Boolean, ByVal blnOption3 As Boolean, _
                                      ByVal blnOption4 As Boolean, ByVal blnOption5 As Boolean) As _lmResult
        If noRegist = _lmResult_noRegist.Trial Then
            Return _lmResult.execute_os
        End If
        Return _lmResult.failure
    End Function

    'アクセスログ（スタンドイン: ローカルの access.log に追記）
    Public Sub pAccessLog_lm(ByVal lmPath As String, ByVal devId As String, ByVal swId As Integer)
        pAppendLocal("access.log", Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & devId & vbTab & swId)
    End Sub

    'フィードバックの回答（スタンドイン: 回答はないので何も表示しない）
    Public Sub pShowFeedbackAnswer_lm(ByVal lmPath As String, ByVal devId As String, ByVal swId As Integer)
    End Sub

    'フィードバック送信（スタンドイン: ローカルの feedback.txt に追記）
    Public Sub pShowFeedbackDialog_lm(ByVal lmPath As String, ByVal devId As String, ByVal swId As Integer)
        Dim strMessage As String = InputBox("ご意見・ご要望をお寄せください。", "フィードバック")
        If strMessage <> "" Then
            pAppendLocal("feedback.txt", Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & devId & vbTab & swId & vbTab & strMessage)
        End If
    End Sub

    Private Sub pAppendLocal(ByVal strFilename As String, ByVal strLine As String)
        Dim strFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "mivarex")
        IO.Directory.CreateDirectory(strFolder)
        IO.File.AppendAllText(IO.Path.Combine(strFolder, strFilename), strLine & vbNewLine)
    End Sub

End Module
