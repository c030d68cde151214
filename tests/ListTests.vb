''' <summary>Jobs 2–6: add, select, delete, delete all, edit a colour.</summary>
Public Class ListTests

    <Fact>
    Public Sub AddKeepsRowsAscendingByNumber()
        Using d As New Driver
            d.Add("100", 255, 0, 0, 255)
            d.Add("9", 255, 0, 255, 0)
            d.Add("35", 128, 255, 0, 0)
            ' Rows sort by number, not text: 9 < 35 < 100, where text order would put "100" first.
            Assert.Equal({"9 255 0 255 0", "35 128 255 0 0", "100 255 0 0 255"}, d.Rows())
            Assert.NotNull(d.Form.pbxSample.Image)
            ' The row's background is the entered ARGB colour. On this red row the text is white,
            ' while ViewTests gets black on light grey.
            Assert.Equal(Color.FromArgb(128, 255, 0, 0), d.Form.lstvColorBorder.Items(1).BackColor)
            Assert.Equal(Color.White, d.Form.lstvColorBorder.Items(1).ForeColor)
            Assert.True(d.Form.mnuItemSave.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SameValueAsksToOverwrite()
        Using d As New Driver
            d.Add("10", 255, 1, 2, 3)
            d.Boxes.Clear()
            ' Re-adding an identical row raises no box and changes nothing.
            d.Add("10", 255, 1, 2, 3)
            Assert.Empty(d.Boxes)
            Assert.Equal({"10 255 1 2 3"}, d.Rows())

            d.Answers.Enqueue(DialogResult.No)
            d.Add("10", 255, 9, 9, 9)
            Assert.Equal("境界値が重複します。" & vbNewLine & "上書きしますか。", d.Boxes.Single())
            Assert.Equal({"10 255 1 2 3"}, d.Rows())
            ' No keeps the old colours; Save stays on from the earlier add.
            Assert.True(d.Form.mnuItemSave.Enabled)

            d.Answers.Enqueue(DialogResult.Yes)
            d.Add("10", 255, 9, 9, 9)
            Assert.Equal({"10 255 9 9 9"}, d.Rows())
        End Using
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("abc")>
    Public Sub BadValueShowsErrorAndLeavesWindowUsable(ByVal value As String)
        Using d As New Driver
            d.Boxes.Clear()
            ' An empty or non-numeric value raises one error box and adds nothing. Afterwards
            ' every top-level control must still be enabled.
            d.Add(value, 255, 0, 0, 0)
            Assert.Single(d.Boxes)
            Assert.Empty(d.Rows())
            Assert.True(d.Form.Controls.Cast(Of Control).All(Function(c) c.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub SelectFillsFieldsAndDeleteRemovesSelected()
        Using d As New Driver
            d.Add("1", 255, 10, 20, 30)
            d.Add("2", 200, 40, 50, 60)
            d.Add("3", 255, 70, 80, 90)
            d.Form.lstvColorBorder.Items(1).Selected = True
            Application.DoEvents()
            Assert.Equal("2", d.Form.txtValue.Text)
            Assert.Equal({200D, 40D, 50D, 60D}, {d.Form.nudAlfa.Value, d.Form.nudR.Value, d.Form.nudG.Value, d.Form.nudB.Value})
            ' The item number counts from 0 and is padded to three characters: the second of three
            ' rows shows "1 / 3".
            Assert.Equal("Item No. =   1 / 3", d.Form.slblItem.Text)

            d.Form.lstvColorBorder.Items(2).Selected = True
            ' Row 1 is still selected when row 2 is selected, and Delete removes both. One row is
            ' left, so there is no bar image.
            d.Form.btnListItemDelete.PerformClick()
            Assert.Equal({"1 255 10 20 30"}, d.Rows())
            Assert.Null(d.Form.pbxSample.Image)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteAllAsksFirst()
        Using d As New Driver
            d.Add("1", 255, 0, 0, 0)
            d.Add("2", 255, 255, 255, 255)
            d.Answers.Enqueue(DialogResult.Cancel)
            d.Form.btnDeleteAll.PerformClick()
            Assert.Equal(2, d.Rows().Length)

            d.Answers.Enqueue(DialogResult.OK)
            d.Form.btnDeleteAll.PerformClick()
            Assert.Empty(d.Rows())
            Assert.Null(d.Form.pbxSample.Image)
        End Using
    End Sub

    <Fact>
    Public Sub ColourBoxFollowsFieldsAndDialog()
        Using d As New Driver
            d.Form.nudAlfa.Value = 100
            d.Form.nudR.Value = 10
            ' The legend follows the fields at once; G and B still hold their starting value of
            ' 128 here.
            Assert.Equal(Color.FromArgb(100, 10, 128, 128), d.Form.pbxLegend.BackColor)

            ' the pick made in the dialog, then OK
            d.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                      d.Form.ColorDialog.Color = Color.FromArgb(255, 1, 2, 3)
                                                      f.DialogResult = DialogResult.OK
                                                  End Sub))
            ' The private double-click handler is called through reflection. The α field takes the
            ' picked colour's α of 255, not its earlier 100.
            d.Invoke("pbxLegend_DoubleClick", d.Form.pbxLegend, EventArgs.Empty)
            Assert.Equal({255D, 1D, 2D, 3D}, {d.Form.nudAlfa.Value, d.Form.nudR.Value, d.Form.nudG.Value, d.Form.nudB.Value})
            Assert.Equal(Color.FromArgb(255, 1, 2, 3), d.Form.pbxLegend.BackColor)
        End Using
    End Sub

End Class
