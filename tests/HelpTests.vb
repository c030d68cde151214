''' <summary>Jobs 19 and 20: feedback and the version dialog.</summary>
Public Class HelpTests

    <Fact>
    Public Sub FeedbackIsKeptLocally()
        ' Feedback is appended to a local file; the GUID makes this run's line tell apart from
        ' earlier ones.
        Dim log As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "mivarex", "feedback.txt")
        Dim message As String = "test " & Guid.NewGuid().ToString("N")
        Using d As New Driver
            d.Answers.Enqueue(message)
            d.Form.tsmiHelpFeedback.PerformClick()
            ' The line ends with tab-separated fields passed in from frmMain: "mivarex", 41, then
            ' the message.
            Assert.EndsWith(vbTab & "mivarex" & vbTab & "41" & vbTab & message, IO.File.ReadAllLines(log).Last())
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionYearAndAddress()
        Using d As New Driver
            d.Form.tsmiHelpVersion.PerformClick()
            ' The version dialog has no msgbox_text field, so the recorded text is its label text.
            Dim about As String = d.Boxes.Last()
            For Each part As String In {"ColorMapEditor", CStr(d.Field("cmnVersion")), "2012", "http://support.example/"}
                Assert.Contains(part, about)
            Next
        End Using
    End Sub

End Class
