''' <summary>
''' Drives the shared settings dialog through its OK button after MainForm has reset the INI to
''' defaults. One test saves valid values, reloads them with loadini and turns start-at-logon on
''' then off, as seen through GetRunAtStartup. The other checks that a non-numeric port keeps the
''' dialog open and leaves myServer unchanged.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub SettingsOK_SavesIni_StartAtLogonSetsAndClearsRunValue()
        MainForm()
        SettingsDialog.Show()
        Assert.Equal("localhost", SettingsDialog.txtServerName.Text)
        Assert.Contains("alarm.wav", SettingsDialog.cmbWavFiles.Items.Cast(Of String))
        SettingsDialog.txtServerName.Text = "pop.example.org"
        SettingsDialog.txtServerPort.Text = "1110"
        SettingsDialog.txtUserName.Text = "alice"
        SettingsDialog.txtPassword.Text = "zebra"
        SettingsDialog.nudInterval.Value = 5
        SettingsDialog.chkStartAtLogon.Checked = True
        SettingsDialog.btnOK.PerformClick()
        Assert.True(GetRunAtStartup())
        ' The INI must not hold the password as typed, yet loadini must read it back as the same
        ' text.
        Assert.DoesNotContain("zebra", File.ReadAllText(Folder & "/PopAlert.ini"))
        ' Clearing myServer makes the values below come from loadini re-reading the file, not from
        ' the object the dialog filled.
        myServer = Nothing
        loadini()
        Assert.Equal("pop.example.org", myServer.s_HostName)
        Assert.Equal(1110, myServer.s_Port)
        Assert.Equal("alice", myServer.s_User)
        Assert.Equal("zebra", myServer.s_Password)
        Assert.Equal(5, myServer.s_CheckInterval)

        SettingsDialog.Show()
        ' Reopening must show the logon setting that was just saved.
        Assert.True(SettingsDialog.chkStartAtLogon.Checked)
        SettingsDialog.chkStartAtLogon.Checked = False
        SettingsDialog.btnOK.PerformClick()
        Assert.False(GetRunAtStartup())
    End Sub

    <Fact>
    Public Sub SettingsOK_WithNonNumericPort_KeepsDialogAndChangesNothing()
        MainForm()
        SettingsDialog.Show()
        SettingsDialog.txtServerName.Text = "pop.example.org"
        SettingsDialog.txtServerPort.Text = "abc"
        SettingsDialog.btnOK.PerformClick()
        Assert.True(SettingsDialog.Visible)
        ' Even the valid host change is not applied when the port fails.
        Assert.Equal("localhost", myServer.s_HostName)
        SettingsDialog.Close()
    End Sub
End Class
