''' <summary>Jobs 7–10, 13 and 15: new, open, save in the trial, the colour image, closing.</summary>
Public Class FileTests

    <Fact>
    Public Sub OpensCmpOnItsScaleAndSkipsDuplicates()
        ' The header gives the count and the range 10–60. Rows are on a 0–255 scale with fractions
        ' 0–1: 127.5 gives 10 + 127.5/255×50 = 35, and 0.5 gives 128. The second 127.5 row is a
        ' duplicate and is skipped, so the first one wins.
        Dim path As String = Driver.TempFile("map.CMP", "4 10 60", "0 1.0 0.0 0.0 0.0", "127.5 1.0 0.5 0.5 0.5", "127.5 1.0 0.2 0.2 0.2", "255 0.5 1.0 1.0 1.0")
        Using d As New Driver
            d.Open(path)
            Assert.Equal({"10 255 0 0 0", "35 255 128 128 128", "60 128 255 255 255"}, d.Rows())
            Assert.Equal("色境界値が重複します。重複するデータをスキップして読み込みます。", d.Boxes.Last())
            ' After an open, the status bar shows the path and Save is off until the list is
            ' edited.
            Assert.Equal(path, d.Form.slblFile.Text)
            Assert.False(d.Form.mnuItemSave.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpensCmpValuesRoundedToTheRangesPrecision()
        ' 1 of 255 over 0–500000 is 1960.7843…: seven significant places of the range leave 1960.78
        Dim path As String = Driver.TempFile("wide.cmp", "3 0 500000", "0 1 0 0 0", "1 1 0 0 0", "255 1 0 0 0")
        Using d As New Driver
            d.Open(path)
            ' Only the value column is compared; scale ends 0 and 255 land exactly on the range
            ' ends.
            Assert.Equal({"0", "1960.78", "500000"}, d.Rows().Select(Function(r) r.Split(" "c)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub OpensClrAsPercentagesAndCmfAsWritten()
        ' CLR values stay as written (0, 50, 100) and α is always 255. The out-of-range 300 is cut
        ' to 255, as the second expected row shows.
        Dim clr As String = Driver.TempFile("map.clr", "ColorMap 1 1", "   0.000000   0   0 255", "  50.000000 128 300 128", " 100.000000 255   0   0")
        ' CMF rows hold value, α, R, G, B. Runs of spaces, a comma and a tab all work as
        ' separators.
        Dim cmf As String = Driver.TempFile("map.cmf", "3 -5 5", "-5  255   0   0 255", "0,128,10,20,30", "5" & vbTab & "255 255 255   0")
        Using d As New Driver
            d.Open(clr)
            Assert.Equal({"0 255 0 0 255", "50 255 128 255 128", "100 255 255 0 0"}, d.Rows())
            d.Open(cmf)
            Assert.Equal({"-5 255 0 0 255", "0 128 10 20 30", "5 255 255 255 0"}, d.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub BrokenOrMissingFileEndsInNewDocument()
        Dim broken As String = Driver.TempFile("broken.cmp", "3 10 60", "0 1.0 0.0 0.0 0.0", "abc")
        Using d As New Driver
            d.Add("1", 255, 0, 0, 0)
            d.Add("2", 255, 0, 0, 0)
            ' The first answer is for the read-failure box. Then the open falls back to New, whose
            ' save check asks because two rows were added.
            d.Answers.Enqueue(DialogResult.OK)
            d.Answers.Enqueue(DialogResult.No)  'the save check of New
            d.Open(broken)
            Assert.Equal("ファイルの読み込みに失敗しました。", d.Boxes(d.Boxes.Count - 2))
            Assert.Empty(d.Rows())
            Assert.Null(d.Form.pbxSample.Image)

            d.Boxes.Clear()
            ' The list is already new and unedited, so the only box is the missing-file message,
            ' with no save check.
            d.Open(broken & ".missing")
            Assert.StartsWith("ファイルがありません。", d.Boxes.Single())
        End Using
    End Sub

    <Fact>
    Public Sub NewAsksWhenEditedAndCancelKeepsTheList()
        Using d As New Driver
            d.Add("1", 255, 0, 0, 0)
            d.Boxes.Clear()
            d.Answers.Enqueue(DialogResult.Cancel)
            d.Form.mnuItemNew.PerformClick()
            ' Cancel at the save check leaves both the list and the document as they were.
            Assert.Single(d.Boxes)
            Assert.Single(d.Rows())

            ' Yes, then the trial's refusal: nothing was saved, so the list stays
            d.Answers.Enqueue(DialogResult.Yes)
            d.Form.mnuItemNew.PerformClick()
            Assert.Single(d.Rows())

            d.Answers.Enqueue(DialogResult.No)
            ' The toolbar New takes the same path as the menu item.
            d.Form.tbtnNew.PerformClick()
            Assert.Empty(d.Rows())
            Assert.False(d.Form.mnuItemSave.Enabled)

            d.Boxes.Clear()
            ' With nothing edited the save check raises no box and the document is renewed
            ' silently.
            d.Form.mnuItemNew.PerformClick()
            Assert.Empty(d.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub TrialRefusesToSave()
        Using d As New Driver
            d.Add("1", 255, 0, 0, 0)
            d.Boxes.Clear()
            d.Form.mnuItemSave.PerformClick()
            d.Form.mnuItemSaveAs.PerformClick()
            Assert.Equal({"試用版ではファイルを保存することができません。", "試用版ではファイルを保存することができません。"}, d.Boxes)
            ' The refused saves set no file name and keep the edited flag, so later New or Exit
            ' still asks.
            Assert.Equal("", d.Field("cmnOpenFilename"))
            Assert.True(CBool(d.Field("blnEdited")))
        End Using
    End Sub

    <Fact>
    Public Sub SavesTheColourImageAtTrialSize()
        ' No lines are passed, so this is only a path for the dialog to save to.
        Dim bmp As String = Driver.TempFile("bar.bmp")
        Using d As New Driver
            d.Add("1", 255, 0, 0, 0)
            d.Boxes.Clear()
            ' A single row gives no colour bar to save. ListTests likewise finds no image once one
            ' row is left.
            d.Form.mnuItemSaveImage.PerformClick()
            Assert.Equal("保存するカラーイメージがありません。", d.Boxes.Last())

            d.Add("2", 255, 255, 0, 0)
            ' OK answers the trial-size notice, then the path is typed into the save dialog and
            ' accepted.
            d.Answers.Enqueue(DialogResult.OK)
            d.Answers.Enqueue(bmp)
            d.Form.mnuItemSaveImage.PerformClick()
            Assert.StartsWith("試用版で保存できるイメージのサイズは180pixel×360pixelです。", d.Boxes(d.Boxes.Count - 2))
            Using img As Image = Image.FromFile(bmp)
                ' The trial writes a fixed 180×360 BMP whatever the size of the preview box.
                Assert.Equal(New Size(180, 360), img.Size)
                Assert.Equal(Imaging.ImageFormat.Bmp, img.RawFormat)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ClosingKeepsSettingsAndWritesAutoSave()
        Dim autosave As String
        Using d As New Driver
            d.Add("10", 255, 0, 0, 0)
            d.Add("35", 128, 128, 128, 128)
            d.Add("60", 255, 255, 255, 255)
            d.Form.mnuItemScaleEven.PerformClick()
            ' The auto-save file is deleted first, so its existence afterwards shows whether
            ' closing wrote it.
            autosave = CStr(d.Field("cmnAutoSaveFilename"))
            IO.File.Delete(autosave)

            ' Cancel at the save check stops the close: the form stays up and no auto-save is
            ' written.
            d.Answers.Enqueue(DialogResult.Cancel)
            d.Form.mnuItemExit.PerformClick()
            Assert.True(d.Form.Visible)
            Assert.False(IO.File.Exists(autosave))

            ' Yes only meets the trial's refusal, so the close is still abandoned.
            d.Answers.Enqueue(DialogResult.Yes)
            d.Form.mnuItemExit.PerformClick()
            Assert.Equal("試用版ではファイルを保存することができません。", d.Boxes.Last())
            Assert.True(d.Form.Visible)

            d.Answers.Enqueue(DialogResult.No)
            d.Form.mnuItemExit.PerformClick()
            Assert.False(d.Form.Visible)
            Assert.Equal(mivarex.mivarexlib._ScaleType.even, ColorMapEditor.My.MySettings.Default.intScaleType)
            ' Expected file: the header holds the count and the range. Values go back to the 0–255
            ' scale, so 35 gives (35−10)/50×255 = 127.5. 128 gives 128/255 = 0.50196 to five
            ' places. The first column is left-aligned to its widest entry, five characters here.
            Assert.Equal({"3 10 60", "0     1.00000 0.00000 0.00000 0.00000", "127.5 0.50196 0.50196 0.50196 0.50196", "255   1.00000 1.00000 1.00000 1.00000"},
                         IO.File.ReadAllLines(autosave))
        End Using
        Using d As New Driver
            d.Open(autosave)
            ' Reading back, 0.50196×255 rounds to 128, so the rows come back unchanged.
            Assert.Equal({"10 255 0 0 0", "35 128 128 128 128", "60 255 255 255 255"}, d.Rows())
        End Using
    End Sub

End Class
