Public Class CheckTests
    <Fact>
    Public Sub NewMail_GivesRedStateAndRepeatingAlarm()
        Dim f As frmMain = Check("localhost", "alice", "secret")
        Assert.Matches("You have 2\s+new message\(s\)\s+for account alice", f.lblStatus.Text)
        Assert.Equal(Color.Red, f.lblStatus.BackColor)
        Assert.True(f.Visible)
        Assert.True(f.tmrAlert.Enabled)
    End Sub

    <Fact>
    Public Sub NoMail_GivesGreenState()
        Dim f As frmMain = Check("localhost", "bob", "secret")
        Assert.Equal(Color.Green, f.lblStatus.BackColor)
        Assert.False(f.tmrAlert.Enabled)
    End Sub

    <Fact>
    Public Sub WrongPassword_GivesYellowState()
        Dim f As frmMain = Check("localhost", "alice", "wrong")
        Assert.Equal(Color.Yellow, f.lblStatus.BackColor)
        Assert.Equal("Invalid username, password", f.lblError.Text)
        Assert.True(SettingsDialog.Visible)
        SettingsDialog.Close()
    End Sub

    <Fact>
    Public Sub EmptyServerName_GivesYellowState()
        Dim f As frmMain = Check("", "alice", "secret")
        Assert.Equal(Color.Yellow, f.lblStatus.BackColor)
        Assert.Equal("No POP3 account", f.lblError.Text)
        SettingsDialog.Close()
    End Sub

    <Fact>
    Public Sub CheckTimer_ChecksAtTheInterval_ServerDownGivesYellowState()
        Dim f As frmMain = MainForm()
        myServer.s_Port = 1111
        f.tmrCheck.Interval = 50
        f.tmrCheck.Start()
        wait(1000)
        Assert.Equal("Checking now...", f.ToolStripStatusLabel1.Text)
        Assert.Equal(Color.Yellow, f.lblStatus.BackColor)
        Assert.Contains("refused", f.lblError.Text)
        Assert.True(SettingsDialog.Visible)
        SettingsDialog.Close()
    End Sub
End Class
