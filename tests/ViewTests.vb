''' <summary>Jobs 11 and 12: the scales of the preview bar and the list colouring.</summary>
Public Class ViewTests

    <Fact>
    Public Sub DrawsTheBarOnEachScale()
        Using d As New Driver
            ' Every value is negative, so the log scale has no zero to cross and draws without the
            ' fallback box.
            d.Add("-1000", 255, 0, 0, 255)
            d.Add("-10", 255, 0, 255, 0)
            d.Add("-1", 255, 255, 0, 0)
            For Each item As ToolStripMenuItem In {d.Form.mnuItemScaleEven, d.Form.mnuItemScaleExp, d.Form.mnuItemScaleLinear}
                ' Clearing the image first proves that each scale click redraws the bar at the
                ' size of the picture box.
                d.Form.pbxSample.Image = Nothing
                item.PerformClick()
                Assert.True(item.Checked)
                Assert.Equal(d.Form.pbxSample.Size, d.Form.pbxSample.Image.Size)
            Next
            ' Only the start-up trial notice was raised, so no scale fell back.
            Assert.Single(d.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub LogScaleFallsBackToLinearAcrossZero()
        Using d As New Driver
            d.Add("-5", 255, 0, 0, 255)
            d.Add("5", 255, 255, 0, 0)
            ' The range −5 to 5 spans zero, so choosing the log scale shows the fallback box and
            ' switches to linear.
            d.Form.mnuItemScaleExp.PerformClick()
            Assert.Equal("対数表示ができません。" & vbCrLf & "線形目盛で表示します。", d.Boxes.Last())
            Assert.True(d.Form.mnuItemScaleLinear.Checked)
            Assert.False(d.Form.mnuItemScaleExp.Checked)
            Assert.NotNull(d.Form.pbxSample.Image)
        End Using
    End Sub

    <Fact>
    Public Sub ListColouringToggles()
        Using d As New Driver
            d.Add("1", 255, 200, 200, 200)
            Dim row As ListViewItem = d.Form.lstvColorBorder.Items(0)
            ' A light grey row gets black text; in ListTests the dark red row gets white.
            Assert.Equal(Color.FromArgb(255, 200, 200, 200), row.BackColor)
            Assert.Equal(Color.Black, row.ForeColor)
            ' Turning list colouring off gives white backgrounds with black text.
            d.Form.mnuItemLstvBackColor.PerformClick()
            Assert.Equal(Color.White, row.BackColor)
            Assert.Equal(Color.Black, row.ForeColor)
        End Using
    End Sub

End Class
