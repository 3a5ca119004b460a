Imports System.Reflection

Public Class AlertTests
    <Fact>
    Public Sub Acknowledge_StopsAlarmAndHidesWindowAfterwards()
        Dim f As frmMain = Check("localhost", "alice", "secret")
        ' Label offers no public way to raise Click, so the protected Control.OnClick is invoked
        ' by reflection, which runs lblStatus_Click.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.lblStatus, {EventArgs.Empty})
        Assert.False(f.tmrAlert.Enabled)
        Assert.False(f.TopMost)
        Assert.True(f.tmrAcknowledged.Enabled)
        ' The interval is shortened so the single hiding tick comes well inside the wait below.
        f.tmrAcknowledged.Interval = 50
        wait(1000)
        Assert.False(f.Visible)
        Assert.False(f.tmrAcknowledged.Enabled)
        Assert.False(blnAcknowledged)
    End Sub

    <Fact>
    Public Sub NoMail_ShowsForLongUserName()
        Dim f As frmMain = MainForm()
        ' A long account name with zero messages must still appear whole on a green label.
        myServer.s_User = "alice.smith@example.org"
        intNumMsgs = 0
        notify(False)
        Assert.Equal(Color.Green, f.lblStatus.BackColor)
        Assert.Contains("alice.smith@example.org", f.lblStatus.Text)
    End Sub
End Class
