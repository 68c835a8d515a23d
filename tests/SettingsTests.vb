''' <summary>The licence dialog, run parameters and groups, which the program keeps in EA-System.txt and runFormat.</summary>
<Collection("Program")>
Public Class SettingsTests
    ''' <summary>
    ''' The licence dialog, opened from the main window's menu, saves a new name under the existing
    ''' evaluation key when the key box is blank.
    ''' </summary>
    <Fact>
    Sub LicenceSaveWithABlankKeyRecordsTheNewNameForTheNextStart()
        Screen.Run(Sub()
                       ' KeepSettings puts the file and globals back, so the rewrite and Restart
                       ' below do not carry into later tests.
                       KeepSettings(Sub()
                                        Dim before = SettingsText()
                                        Dim shown = ""
                                        OnShown("enterLicenseForm", Sub(f)
                                                                        Dim l = CType(f, enterLicenseForm)
                                                                        ' This records what the dialog shows before it is
                                                                        ' edited, to check it is filled from the current
                                                                        ' licence and user name.
                                                                        shown = l.currentLicense.Text & "/" & l.nameText.Text
                                                                        l.nameText.Text = "Test Teacher"
                                                                        ' A blank key leaves the licence as it was: the
                                                                        ' expected text below still carries EA-9999-9999.
                                                                        l.licenseText.Text = ""
                                                                        Click(l.saveButton)
                                                                    End Sub)
                                        ' The dialog is modal, so Menu returns only once it has
                                        ' closed, and the asserts see the saved result.
                                        Menu(Forms.topForm.ChangeLicenseInfoToolStripMenuItem)
                                        Assert.Equal("EA-9999-9999/Evaluation User", shown)
                                        Assert.Equal({"Info. recorded"}, Messages)
                                        ' The decrypted text is a licence section and a profile
                                        ' section joined by Chr(30). Only the first section may
                                        ' change, so the profile part is taken from the text read
                                        ' before.
                                        Assert.Equal("License: EA-9999-9999" & vbLf & "UserName: Test Teacher" & Chr(30) & before.Split(Chr(30))(1), SettingsText())
                                        ' Restart reruns topForm_Load, so the name asserted next
                                        ' has been read back from the file. evaluationCopy stays
                                        ' True under the evaluation key.
                                        Restart()
                                        Assert.Equal("Test Teacher", username)
                                        Assert.Equal("EA-9999-9999", license)
                                        Assert.True(evaluationCopy)
                                    End Sub)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Each refused save shows one message box, answered OK by the Screen timer, and the dialog
    ''' stays open for the next attempt.
    ''' </summary>
    <Fact>
    Sub LicenceRefusesABlankNameAndAMalformedKey()
        Screen.Run(Sub()
                       KeepSettings(Sub()
                                        ' The raw encrypted text is compared, so any rewrite of
                                        ' the file at all fails the test.
                                        Dim before = File.ReadAllText(Settings)
                                        OnShown("enterLicenseForm", Sub(f)
                                                                        Dim l = CType(f, enterLicenseForm)
                                                                        ' A name of a single space counts as blank.
                                                                        l.nameText.Text = " "
                                                                        Click(l.saveButton)
                                                                        l.nameText.Text = "Someone"
                                                                        ' This key has the evaluation key's shape yet is
                                                                        ' still refused.
                                                                        l.licenseText.Text = "EA-1234-5678"
                                                                        Click(l.saveButton)
                                                                        ' Exit leaves without saving after both refusals.
                                                                        Click(l.exitButton)
                                                                    End Sub)
                                        Menu(Forms.topForm.ChangeLicenseInfoToolStripMenuItem)
                                        Assert.Equal({"User Name is blank", "Invalid License, Not recorded."}, Messages)
                                        Assert.Equal(before, File.ReadAllText(Settings))
                                        Assert.Equal("EA-9999-9999", license)
                                    End Sub)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The parameters dialog applies its values to runFormat on Confirm. A refused Confirm keeps
    ''' everything from the earlier one.
    ''' </summary>
    <Fact>
    Sub RunParametersConfirmAppliesTheValuesAndRefusesOutOfRange()
        Screen.Run(Sub()
                       KeepRunFormat(Sub()
                                         OnShown("changeParameterForm", Sub(f)
                                                                            Dim p = CType(f, changeParameterForm)
                                                                            ' Tier index 1 gives tierPercent 33.33 instead of
                                                                            ' the default 27. includeBisCombo index 1 gives
                                                                            ' includeBiser 1.
                                                                            p.tierCombo.SelectedIndex = 1
                                                                            p.includeBisCombo.SelectedIndex = 1
                                                                            p.dif0Text.Text = "20"
                                                                            p.dif1Text.Text = "80"
                                                                            p.magnifierText.Text = "20"
                                                                            Click(p.confirmButton)
                                                                        End Sub)
                                         Click(AnalysisScreen().changeRunButton)
                                         Assert.Equal(33.33!, runFormat.tierPercent)
                                         Assert.Equal(1S, runFormat.includeBiser)
                                         Assert.Equal(New Single() {20, 80}, runFormat.difLevelLimits)
                                         ' actualMagnifier is the magnifier divided by minWt; with
                                         ' a minWt of 2, the magnifier 20 would give 10.
                                         Assert.Equal(20 / runFormat.minWt, runFormat.actualMagnifier)
                                         OnShown("changeParameterForm", Sub(f)
                                                                            Dim p = CType(f, changeParameterForm)
                                                                            ' A difficulty of 120 is out of range, so Confirm
                                                                            ' applies nothing. The tier reset to index 0 is
                                                                            ' dropped too, as tierPercent stays 33.33.
                                                                            p.dif0Text.Text = "120"
                                                                            p.tierCombo.SelectedIndex = 0
                                                                            Click(p.confirmButton)
                                                                            ' Closed as its title bar does: the Exit button also disposes the dialog,
                                                                            ' after which Mono's modal loop runs on until the program quits.
                                                                            f.Close()
                                                                        End Sub)
                                         Click(AnalysisScreen().changeRunButton)
                                         Assert.Equal({"Dif Level out ouf range"}, Messages)
                                         Assert.Equal(33.33!, runFormat.tierPercent)
                                         Assert.Equal(New Single() {20, 80}, runFormat.difLevelLimits)
                                     End Sub)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Confirm and Save writes the profile section of EA-System.txt. Restart then shows that it is
    ''' read back.
    ''' </summary>
    <Fact>
    Sub RunParametersSaveProfileRewritesOnlyTheProfileForTheNextStart()
        Screen.Run(Sub()
                       KeepSettings(Sub()
                                        ' Only the licence section is kept, to check that saving
                                        ' leaves it exactly as it was.
                                        Dim licence = SettingsText().Split(Chr(30))(0)
                                        OnShown("changeParameterForm", Sub(f)
                                                                           Dim p = CType(f, changeParameterForm)
                                                                           ' Quintile index 1 gives 4 quintiles after the
                                                                           ' restart, against the default 5.
                                                                           p.quintileCombo.SelectedIndex = 1
                                                                           p.cor0Text.Text = "0.2"
                                                                           ' The text "5,0" ends up as 5, both in the saved
                                                                           ' profile and in disIndexLimits(0).
                                                                           p.dis0Text.Text = "5,0"
                                                                           Click(p.confirmSaveButton)
                                                                       End Sub)
                                        Click(AnalysisScreen().changeRunButton)
                                        Assert.Equal({"Profile saved."}, Messages)
                                        ' The eleven profile values follow the dialog's fields in
                                        ' the order the restore test reads them. The first value
                                        ' is the tier as its percent, 27, not the combo index.
                                        Assert.Equal(licence & Chr(30) & "Profile:27,1,0,0,0,100,5,0.2,0.01,0.1,10", SettingsText())
                                        Restart()
                                        Assert.Equal(4, runFormat.quintiles)
                                        Assert.Equal(0.2!, runFormat.correlationLimits(0))
                                        Assert.Equal(5.0!, runFormat.disIndexLimits(0))
                                        ' After a restart, the group limits read as fractions 0.25
                                        ' to 1, while the groups dialog stores them as percentages
                                        ' 25 to 100.
                                        Assert.Equal(New Single() {0.25, 0.5, 0.75, 1}, runFormat.unequalPortions)
                                    End Sub)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Restore refills the dialog with its defaults, overwriting edits made in the same session.
    ''' </summary>
    <Fact>
    Sub RunParametersRestoreFillsTheDefaults()
        Screen.Run(Sub()
                       Dim shown = ""
                       OnShown("changeParameterForm", Sub(f)
                                                          Dim p = CType(f, changeParameterForm)
                                                          p.tierCombo.SelectedIndex = 1
                                                          p.quintileCombo.SelectedIndex = 1
                                                          p.includeExplainCombo.SelectedIndex = 1
                                                          p.dif1Text.Text = "90"
                                                          p.rel0Text.Text = "0.5"
                                                          ' The fields are read right after Restore and before
                                                          ' closing, so the dialog's own values are checked,
                                                          ' not runFormat.
                                                          Click(p.restoreButton)
                                                          shown = String.Join(",", p.tierCombo.SelectedIndex, p.quintileCombo.SelectedIndex, p.includeBisCombo.SelectedIndex, p.includeExplainCombo.SelectedIndex,
                                                                              p.dif0Text.Text, p.dif1Text.Text, p.dis0Text.Text, p.cor0Text.Text, p.rel0Text.Text, p.relContText.Text, p.magnifierText.Text)
                                                          ' Closing by the title-bar route, as in the
                                                          ' parameters test, confirms nothing.
                                                          f.Close()
                                                      End Sub)
                       Click(AnalysisScreen().changeRunButton)
                       ' These are the same defaults the start test finds in runFormat: tier 27 as
                       ' index 0, difficulty 0 to 100, reliability 0.01 and 0.1, and magnifier 10.
                       Assert.Equal("0,0,0,0,0,100,0,0,0.01,0.1,10", shown)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The groups dialog stores group limits only when each is above the one before.
    ''' </summary>
    <Fact>
    Sub GroupsConfirmStoresAscendingLimitsAndRefusesOthers()
        Screen.Run(Sub()
                       KeepRunFormat(Sub()
                                         OnShown("unequalForm", Sub(f)
                                                                    Dim u = CType(f, unequalForm)
                                                                    ' Combo index 1 gives four groups at 25, 50, 75 and
                                                                    ' 100. Mode index 1 shows as "Percentage" on the
                                                                    ' analysis screen's label.
                                                                    u.unequalCombo.SelectedIndex = 1
                                                                    u.unequalModeCombo.SelectedIndex = 1
                                                                    Click(u.confirmButton)
                                                                End Sub)
                                         Click(AnalysisScreen().specifyButton)
                                         Assert.True(runFormat.unequal)
                                         Assert.Equal(4, runFormat.numUnequalGroup)
                                         Assert.Equal(1, runFormat.unequalMode)
                                         Assert.Equal(New Single() {25, 50, 75, 100}, runFormat.unequalPortions)
                                         Assert.Equal("4 Gps based on: Percentage", AnalysisScreen().unequalLabel.Text)
                                         OnShown("unequalForm", Sub(f)
                                                                    Dim u = CType(f, unequalForm)
                                                                    u.unequalCombo.SelectedIndex = 2
                                                                    ' The third box of the panel is set to 10, below the
                                                                    ' limit before it, which breaks the ascending order.
                                                                    u.Panel1.Controls.OfType(Of TextBox)()(2).Text = "10"
                                                                    Click(u.confirmButton)
                                                                    f.Close()
                                                                End Sub)
                                         Click(AnalysisScreen().specifyButton)
                                         Assert.Equal({"Error in upper limit detected. Ascending values expected. Change not accepted."}, Messages)
                                         ' The refused change leaves the four limits from the
                                         ' first Confirm.
                                         Assert.Equal(New Single() {25, 50, 75, 100}, runFormat.unequalPortions)
                                     End Sub)
                   End Sub)
    End Sub
End Class
