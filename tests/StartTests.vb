''' <summary>Job 1 (start in the trial, saved settings), 14 (auto-save stays off), 18 (activation keeps the trial).</summary>
Public Class StartTests

    <Fact>
    Public Sub StartsAsTrialWithAutoSaveOff()
        ' The stored auto-save is on, but the trial turns the menu item off and disables it, and
        ' the timer stays stopped.
        Using d As New Driver(Sub(s) s.blnSaveAuto = True)
            ' The trial notice is the only box raised during start-up.
            Assert.StartsWith("本製品は、試用版です。", d.Boxes.Single())
            Assert.EndsWith(" - 【 試用版 】", d.Form.Text)
            Assert.False(d.Form.mnuItemSaveAuto.Checked)
            Assert.False(d.Form.mnuItemSaveAuto.Enabled)
            Assert.False(d.Form.Timer.Enabled)

            ' the activation check answers "unregistered, trial": no registration prompt
            d.Form.tsmiHelpActivate.PerformClick()
            Assert.Single(d.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AppliesSavedSettingsOnlyWhenKept()
        ' blnSaveSettings is left at its stored value here, and the kept scale and list-colour
        ' choices are applied on Load.
        Using d As New Driver(Sub(s)
                                  s.intScaleType = mivarex.mivarexlib._ScaleType.even
                                  s.blnLstvBackColor = False
                              End Sub)
            Assert.True(d.Form.mnuItemScaleEven.Checked)
            Assert.False(d.Form.mnuItemScaleLinear.Checked)
            Assert.False(d.Form.mnuItemLstvBackColor.Checked)
        End Using
        ' With blnSaveSettings off, the stored exp scale is ignored and the linear scale is
        ' checked.
        Using d As New Driver(Sub(s)
                                  s.blnSaveSettings = False
                                  s.intScaleType = mivarex.mivarexlib._ScaleType.exp
                              End Sub)
            Assert.False(d.Form.mnuItemSaveSettings.Checked)
            Assert.True(d.Form.mnuItemScaleLinear.Checked)
        End Using
    End Sub

End Class
