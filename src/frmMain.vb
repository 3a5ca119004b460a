''' <summary>
''' Runs the form's check cycle and alert acknowledgement. Load calls init_app and setTimers, then
''' starts tmrCheck. Each tick counts TimerCheckValue up and, on reaching myServer.s_CheckInterval,
''' stops tmrCheck, resets the count and calls startCheck. tmrAlert repeats sound until the status
''' label is clicked, which sets blnAcknowledged, drops TopMost and starts tmrAcknowledged. The
''' first tick of tmrAcknowledged clears the flag and hides the form until the tray icon is
''' double-clicked.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        init_app()
        setTimers()
        Me.Text = cThisApp.strTitle
        tmrCheck.Start()
        StatusNextCheck()
    End Sub

    Private Sub tmrCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheck.Tick
        TimerCheckValue = TimerCheckValue + 1
        StatusNextCheck()
        If TimerCheckValue >= myServer.s_CheckInterval Then
            tmrCheck.Stop()
            TimerCheckValue = 0
            startCheck()
        End If
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        frmSettings.Show()
    End Sub

    Private Sub tmrAlert_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAlert.Tick
        sound()
    End Sub

    Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click
        blnAcknowledged = True
        tmrAlert.Stop()
        Me.TopMost = False
        tmrAcknowledged.Start()
    End Sub

    Private Sub tmrAcknowledged_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAcknowledged.Tick
        tmrAcknowledged.Stop()
        blnAcknowledged = False
        Me.Hide()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        Me.Show()
    End Sub
End Class
