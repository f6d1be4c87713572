Imports Xunit

Public Class PromptAndPasswordTests

    ''' <summary>
    ''' The prompt is shown before each check so its controls reflect the settings loaded with the
    ''' form.
    ''' </summary>
    Private Shared Function ShownPrompt() As frmAgeVerificationPrompt
        Dim prompt As New frmAgeVerificationPrompt
        prompt.SetParams("Please swipe/scan the I.D. now.", 21)
        prompt.Show()
        Return prompt
    End Function

    <Fact>
    Public Sub PasswordThenRequiredFieldsGateManualEntryAndOverrideOnlyWhenAllowed()
        ' Manual entry needs the password and an ID number, and AllowOverride is not set, so the
        ' override button is hidden.
        ResetSettings("ManualAgeRequiresIDNo", "True", "PasswordProtectManual", "True", "PasswordProtectManualValue", "1234")
        Using prompt As frmAgeVerificationPrompt = ShownPrompt()
            Assert.False(prompt.btnOverride.Visible)
            prompt.ShowManualEntry()
            ' A wrong password keeps the manual panel hidden and the entry refused.
            prompt.txtPassword.Text = "999"
            Assert.False(prompt.UnlockManual())
            Assert.False(prompt.pnlManual.Visible)
            Assert.False(prompt.AcceptManualEntry())

            prompt.txtPassword.Text = "1234"
            Assert.True(prompt.UnlockManual())
            prompt.txtBirthDate.Text = "01/15/1990"
            Assert.False(prompt.AcceptManualEntry())
            Assert.Equal("Enter the ID number.", prompt.lblError.Text)
            ' An impossible date fails even with an ID number, and g_cardstring stays empty.
            prompt.txtBirthDate.Text = "02/30/1990"
            prompt.txtIDNumber.Text = "D9"
            Assert.False(prompt.AcceptManualEntry())
            Assert.Equal(String.Empty, g_cardstring)

            prompt.txtBirthDate.Text = "01/15/1990"
            Assert.True(prompt.AcceptManualEntry())
            ' The accepted string has the same MANUAL layout that ParseCard reads: short date, an
            ' empty field, the ID number and an empty note.
            Assert.Equal("MANUAL::" & New Date(1990, 1, 15).ToShortDateString & "||D9|", g_cardstring)
        End Using

        ' Once override is allowed, the button shows, and clicking it gives OVERRIDE:: with
        ' nothing after it.
        cfgSet(configFileFullPath, "AllowOverride", "True")
        Using prompt As frmAgeVerificationPrompt = ShownPrompt()
            Assert.True(prompt.btnOverride.Visible)
            prompt.btnOverride.PerformClick()
            Assert.Equal("OVERRIDE::", g_cardstring)
        End Using
    End Sub

    <Fact>
    Public Sub PasswordIsCreatedChangedAndRemovedOnlyWithTheCurrentOne()
        ResetSettings()
        ' The mode string picks create, change or remove; a create is refused while the two new
        ' entries differ.
        Dim create As New frmEditPassword("create")
        create.txtNew.Text = "abc"
        create.txtConfirm.Text = "abd"
        Assert.False(create.SavePassword())
        create.txtConfirm.Text = "abc"
        Assert.True(create.SavePassword())
        Assert.True(create.Valid)
        Assert.Equal("abc", cfgGet(configFileFullPath, "PasswordProtectManualValue"))

        Dim change As New frmEditPassword("change")
        change.txtCurrent.Text = "wrong"
        change.txtNew.Text = "xyz"
        change.txtConfirm.Text = "xyz"
        ' A wrong current password fails, Valid stays False, and the stored value is unchanged.
        Assert.False(change.SavePassword())
        Assert.False(change.Valid)
        Assert.Equal("abc", cfgGet(configFileFullPath, "PasswordProtectManualValue"))
        change.txtCurrent.Text = "abc"
        Assert.True(change.SavePassword())
        Assert.Equal("xyz", cfgGet(configFileFullPath, "PasswordProtectManualValue"))

        Dim remove As New frmEditPassword("remove")
        remove.txtCurrent.Text = "xyz"
        ' Removing needs only the current password and leaves the setting empty.
        Assert.True(remove.SavePassword())
        Assert.Equal(String.Empty, cfgGet(configFileFullPath, "PasswordProtectManualValue"))
    End Sub

End Class
