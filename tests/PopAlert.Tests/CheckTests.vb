Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Public Class CheckTests
    <Fact>
    Public Sub NewMail_GivesRedStateAndRepeatingAlarm()
        Dim f As frmMain = Check("localhost", "alice", "secret")
        ' \s+ lets any whitespace, line breaks included, separate the words; the test server is
        ' expected to hold two new messages for this account.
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
        ' SettingsDialog is one shared form instance, so the test closes it to keep later
        ' assertions on its visibility meaningful.
        Assert.True(SettingsDialog.Visible)
        SettingsDialog.Close()
    End Sub

    <Fact>
    Public Sub ServerWithoutTls_NeverGetsThePassword()
        Dim received As String = ""
        ' The fake server answers every line, STLS included, with "+OK 0 0". The client's TLS
        ' handshake therefore gets plain text back, and the check must end yellow without ever
        ' sending the password. The loop ends when the client closes or the 5-second receive
        ' timeout throws.
        Dim f As frmMain = CheckWith(Sub(connection)
                                         Dim s As Stream = connection.GetStream()
                                         Dim buffer(4095) As Byte, n As Integer
                                         Reply(s, "+OK ready")
                                         Do
                                             n = s.Read(buffer, 0, buffer.Length)
                                             received &= Encoding.ASCII.GetString(buffer, 0, n)
                                             Reply(s, "+OK 0 0")
                                         Loop Until n = 0
                                     End Sub)
        Assert.DoesNotContain("secret", received)
        Assert.Equal(Color.Yellow, f.lblStatus.BackColor)
        SettingsDialog.Close()
    End Sub

    <Fact>
    Public Sub ConnectionLostAfterUser_GivesYellowState()
        Dim f As frmMain = CheckWith(Sub(connection)
                                         Dim s As Stream = connection.GetStream()
                                         Reply(s, "+OK ready")
                                         ' The first command is taken as STLS without checking; it
                                         ' is accepted and the stream is upgraded with the fixture
                                         ' certificate.
                                         Dim stls As String = New StreamReader(s).ReadLine()
                                         Reply(s, "+OK")
                                         Dim tls As New SslStream(s)
                                         tls.AuthenticateAsServer(New X509Certificate2("/tmp/popalert-pop3-tls/cert.pfx", ""))
                                         Dim user As String = New StreamReader(tls).ReadLine()
                                         ' Linger on with a zero timeout makes Close send a TCP
                                         ' reset after the USER line, so the client's next read
                                         ' fails with the "reset" error the test looks for.
                                         connection.Client.LingerState = New LingerOption(True, 0)
                                         connection.Client.Close()
                                     End Sub)
        Assert.Equal(Color.Yellow, f.lblStatus.BackColor)
        Assert.Contains("reset", f.lblError.Text)
        SettingsDialog.Close()
    End Sub

    <Fact>
    Public Sub EmptyServerName_GivesYellowState()
        ' An empty host must give "No POP3 account", with no connection attempted.
        Dim f As frmMain = Check("", "alice", "secret")
        Assert.Equal(Color.Yellow, f.lblStatus.BackColor)
        Assert.Equal("No POP3 account", f.lblError.Text)
        SettingsDialog.Close()
    End Sub

    <Fact>
    Public Sub CheckTimer_ChecksAtTheInterval_ServerDownGivesYellowState()
        Dim f As frmMain = MainForm()
        ' A port the test expects nothing to listen on, so the connection is refused.
        myServer.s_Port = 1111
        ' With 50 ms ticks the default interval is reached quickly. tmrCheck stops on the tick
        ' that starts the check, so the status text from that tick stays for the assertion.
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
