' Loads the shared settings in modPop.myServer into the form's controls, lists the .wav files in
' the app-data Wav folder, and writes the edited values back when OK is pressed. blnInFormSettings
' is set True on load and cleared on the OK, Quit and Disposed paths. OK then updates the
' run-at-startup setting, restarts frmMain's check timer and refreshes the next-check status.
Imports System.IO

Public Class frmSettings

    Private Sub frmSettings_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        blnInFormSettings = False
        Close()
    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnInFormSettings = True
        Dim intWavIndex As Integer
        Me.Text = cThisApp.strTitle & ", Settings"
        txtServerName.Text = modPop.myServer.s_HostName
        txtServerPort.Text = modPop.myServer.s_Port
        txtUserName.Text = modPop.myServer.s_User
        txtPassword.Text = modPop.myServer.s_Password
        ' The stored interval must lie within the NumericUpDown's Minimum and Maximum, or this
        ' assignment throws.
        nudInterval.Value = modPop.myServer.s_CheckInterval
        If GetRunAtStartup() Then
            chkStartAtLogon.Checked = True
        Else
            chkStartAtLogon.Checked = False
        End If
        Dim fInfo As FileInfo
        Dim dirInfo As DirectoryInfo = New DirectoryInfo(cThisApp.strAppDataPath & "\Wav")
        Dim dirInf() As FileInfo = dirInfo.GetFiles("*.wav")
        For Each fInfo In dirInf
            cmbWavFiles.Items.Add(fInfo.Name)
        Next

        ' FindString matches a case-insensitive prefix, so the first listed file that starts with
        ' the stored name is chosen; -1 means none does.
        intWavIndex = cmbWavFiles.FindString(modPop.myServer.s_AlarmSound)
        If intWavIndex = -1 Then
            cmbWavFiles.SelectedIndex = 0
        Else
            cmbWavFiles.SelectedIndex = intWavIndex
        End If


    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' The list holds only file names, so the full path is rebuilt from the same folder that
        ' Load scanned.
        My.Computer.Audio.Play(cThisApp.strAppDataPath & "\Wav\" & cmbWavFiles.SelectedItem.ToString)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' An empty or non-numeric port keeps the dialog open, with nothing changed.
        If Not IsNumeric(txtServerPort.Text) Then
            txtServerPort.Focus()
            txtServerPort.SelectAll()
            Exit Sub
        End If
        modPop.myServer.s_CheckInterval = Convert.ToInt32(nudInterval.Value)
        modPop.myServer.s_HostName = txtServerName.Text
        modPop.myServer.s_Password = txtPassword.Text
        ' IsNumeric accepts decimals, which CInt rounds to even: "110.5" becomes 110, "110.6"
        ' becomes 111.
        modPop.myServer.s_Port = CInt(txtServerPort.Text)
        modPop.myServer.s_User = txtUserName.Text
        modPop.myServer.s_AlarmSound = cmbWavFiles.SelectedItem.ToString()
        saveini()
        cThisApp.blnStartAtLogon = chkStartAtLogon.Checked
        If cThisApp.blnStartAtLogon Then
            AddRunAtStartup()
        Else
            RemoveRunAtStartup()
        End If

        blnInFormSettings = False
        Me.Close()
        ' Lets pending window messages, including the close, run before the timer starts again.
        Application.DoEvents()
        Application.DoEvents()
        frmMain.tmrCheck.Start()
        StatusNextCheck()

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        blnInFormSettings = False
        Me.Close()
    End Sub


    Private Sub chkStartAtLogon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartAtLogon.CheckedChanged

    End Sub
End Class
