Imports System.Text
Imports System.Net.Sockets
Imports System.IO
Imports System.Net.Security

Module modPop
    Public sckState As POP_STATE
#Region "Types"
    ''' <summary>
    ''' Connection state shared by connect and CloseConnection; after the STLS step NetStrm and
    ''' RdStrm are replaced by TLS-wrapped versions, so every later write and read goes through TLS.
    ''' </summary>
    Private Server As TcpClient
    Private NetStrm As Stream
    Private RdStrm As StreamReader
    Public Structure SERVER_PROPERTIES
        Public s_HostName As String
        Public s_Port As Integer
        Public s_User As String
        Public s_Password As String
        Public s_CheckInterval As Integer
        Public s_AlarmSound As String
    End Structure
    Public Enum POP_STATE
        pop_Connect = 0 'always first
        pop_User = 1 'login as this user
        pop_Pass = 2 'password for this user
        pop_Stat = 3 'how many mail?
        pop_Top = 4 'hey, read me
        pop_TopData = 5 'got data, has 0 or 1
        pop_Quit = 6 'time to leave
        pop_Wait = 7 'used before quit, wait for acknowledgement
    End Enum
#End Region
    ''' <summary>
    ''' Settings filled by loadini and written back by saveini; connect, notify and StatusNextCheck
    ''' read them.
    ''' </summary>
    Public myServer As SERVER_PROPERTIES
    ''' <summary>
    ''' Counted against s_CheckInterval by StatusNextCheck; setTimers resets it to 0.
    ''' </summary>
    Public TimerCheckValue As Integer
    Public NextCheckMinutes As Integer
    Public strAppname As String
    ''' <summary>
    ''' Result of the last connect: a message count, or -1 on any failure.
    ''' </summary>
    Public intNumMsgs As Integer
    Public intMsg As Integer
    Public blnAcknowledged As Boolean
    Public varNums(10) As Integer
    Public blnAlert As Boolean
    ''' <summary>
    ''' strConnectError holds the short reason shown in lblError; strDialogText collects a
    ''' transcript of each command and reply, with the password masked.
    ''' </summary>
    Public strConnectError As String
    Public strDialogText As String

    ''' <summary>
    ''' Returns the mailbox message count from STAT, or -1. The session runs the greeting, STLS, the
    ''' TLS handshake, USER, PASS, STAT and QUIT in that order. Every reply must start with +OK; any
    ''' other reply or an exception sets strConnectError, closes the connection and returns -1. The
    ''' count is set before QUIT, so a QUIT failure overwrites it with -1.
    ''' </summary>
    Public Function connect() As Integer
        Dim bytSend() As Byte
        Dim strMessage As String
        Dim strReply As String
        Dim strHostname As String
        Dim intNumMessages As Integer
        strConnectError = "No error"
        strDialogText = "Start, Connect"
        ''
        ''open connection
        ''
        ''check settings
        strHostname = modPop.myServer.s_HostName
        ' An empty or blank host name fails before any network traffic.
        If strHostname.Trim = "" Then
            connect = -1
            strDialogText = strDialogText & " : failed, no username "
            strConnectError = "No POP3 account"
            Exit Function
        End If
        ''
        Try
            Server = New TcpClient(strHostname.Trim, myServer.s_Port)
            NetStrm = Server.GetStream()
            ' Reads the greeting and the STLS reply as plain text; both must arrive before the
            ' stream is wrapped in TLS.
            RdStrm = New StreamReader(Server.GetStream())
            strReply = RdStrm.ReadLine
            strDialogText = strDialogText & " : response CONNECT: " & strReply
            If IsOK(strReply) Then
                ''ok
            Else
                ''did not login!!
                ''assume no messages
                strConnectError = "Connect failed, error = " & strReply
                Server.Close()
                connect = -1
                Exit Function
            End If
            ''
            ''switch to TLS, so that user name and password are not sent in clear text
            ''
            strMessage = "STLS" & vbCrLf
            strDialogText = strDialogText & " Send " & strMessage
            bytSend = System.Text.Encoding.ASCII.GetBytes(strMessage.ToCharArray)
            NetStrm.Write(bytSend, 0, bytSend.Length)
            strReply = RdStrm.ReadLine
            strDialogText = strDialogText & " : response STLS: " & strReply
            If IsOK(strReply) Then
                ''ok
            Else
                strConnectError = "No TLS (STLS) on pop3 server, error = " & strReply
                Server.Close()
                connect = -1
                Exit Function
            End If
            ' The SslStream wraps the same socket stream; AuthenticateAsClient checks the server
            ' certificate against the host name and throws on failure, which lands in the Catch
            ' below and returns -1.
            Dim TlsStrm As New SslStream(Server.GetStream())
            TlsStrm.AuthenticateAsClient(strHostname.Trim)
            NetStrm = TlsStrm
            RdStrm = New StreamReader(TlsStrm)
        Catch ex As Exception
            ''no connection, or no TLS
            strConnectError = ex.Message
            strDialogText = strDialogText & " : failed, " & ex.Message
            ' Uses Server.Close directly rather than CloseConnection, so tmrCheck is not
            ' re-enabled on this path.
            If Server IsNot Nothing Then Server.Close()
            connect = -1
            Exit Function
        End Try
        Try
            ''
            ''setup user
            ''
            strMessage = "USER " & modPop.myServer.s_User.Trim & vbCrLf
            strDialogText = strDialogText & " Send " & strMessage
            bytSend = System.Text.Encoding.ASCII.GetBytes(strMessage.ToCharArray)
            NetStrm.Write(bytSend, 0, bytSend.Length)
            Debug.Print("Available data : " & Server.Available)
            strReply = RdStrm.ReadLine
            strDialogText = strDialogText & " : response USER: " & strReply
            If IsOK(strReply) Then
                ''ok
            Else
                ''did not login!!
                ''assume no messages
                strConnectError = "Invalid user Name"
                CloseConnection()
                connect = -1
                Exit Function
            End If
            ''
            ''setup pass
            ''
            strMessage = "PASS " & modPop.myServer.s_Password & vbCrLf
            ' The transcript records a masked password, while the real one goes only into bytSend.
            strDialogText = strDialogText & " Send PASS ********" & vbCrLf
            bytSend = System.Text.Encoding.ASCII.GetBytes(strMessage.ToCharArray)
            NetStrm.Write(bytSend, 0, bytSend.Length)
            strReply = RdStrm.ReadLine
            strDialogText = strDialogText & " : response PASS: " & strReply
            If IsOK(strReply) Then
                ''ok
            Else
                ''did not login!!
                ''assume no messages
                If IsLoginFailure(strReply) Then
                    strConnectError = "Invalid username, password"
                End If
                CloseConnection()
                connect = -1
                Exit Function
            End If
            ''
            ''get count
            ''
            strMessage = "STAT" & vbCrLf
            strDialogText = strDialogText & " Send " & strMessage
            bytSend = System.Text.Encoding.ASCII.GetBytes(strMessage.ToCharArray)
            NetStrm.Write(bytSend, 0, bytSend.Length)
            strReply = RdStrm.ReadLine
            strDialogText = strDialogText & " : response: " & strReply
            If IsOK(strReply) Then
                Dim aryStrings() As String
                ' Example: '+OK 3 1200' splits into '+OK', '3' and '1200', so the count is 3; an
                ' empty second field gives 0.
                aryStrings = strReply.Split(" ")
                If aryStrings(1) = "" Then
                    intNumMessages = 0
                Else
                    intNumMessages = CInt(aryStrings(1))
                End If
                connect = intNumMessages
            Else
                strConnectError = "could not perform STAT (2) on pop3 server."
                CloseConnection()
                connect = -1
                Exit Function
            End If
            ''
            ''close connection
            ''
            strMessage = "quit" & vbCrLf
            strDialogText = strDialogText & " Send " & strMessage
            bytSend = System.Text.Encoding.ASCII.GetBytes(strMessage.ToCharArray)
            NetStrm.Write(bytSend, 0, bytSend.Length)
            strReply = RdStrm.ReadLine
            strDialogText = strDialogText & " : response: " & strReply
            If IsOK(strReply) Then
                ''
            Else
                strConnectError = "could not perform QUIT on pop3 server."
                CloseConnection()
                connect = -1
                Exit Function
            End If
            CloseConnection()
        Catch ex As Exception
            ''connection lost
            strConnectError = ex.Message
            strDialogText = strDialogText & " : failed, " & ex.Message
            CloseConnection()
            connect = -1
        End Try

    End Function
    ''' <summary>
    ''' Each close after login also re-enables tmrCheck so that polling resumes.
    ''' </summary>
    Private Sub CloseConnection()
        Server.Close()
        frmMain.tmrCheck.Enabled = True
    End Sub
    ''' <summary>
    ''' Case-sensitive prefix test; a Nothing reply from ReadLine at end of stream gives Left an
    ''' empty string, and so False.
    ''' </summary>
    Private Function IsOK(ByVal inData As String) As Boolean
        If Left(inData, 3) = "+OK" Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Function IsLoginFailure(ByVal inData As String) As Boolean
        IsLoginFailure = False
        If Left(inData, 4) = "-ERR" Then
            IsLoginFailure = True
        End If
        If Left(inData, 3) = "501" Then
            IsLoginFailure = True
        End If
    End Function
    Public Sub startCheck()
        ' Processes pending window messages before the connect call, which blocks the UI while it
        ' runs.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        If blnInFormSettings Then
            Exit Sub
        End If
        ' The alert timer stays off during the poll; notify turns it back on only when messages
        ' remain.
        frmMain.tmrAlert.Enabled = False
        intNumMsgs = connect()
        Debug.Print("num message = " & intNumMsgs & ", error : " & strConnectError)
        Debug.Print("dialog " & strDialogText)
        ' -1 shows the yellow failure state, 0 the green idle state, and any positive count the
        ' red alert.
        Select Case intNumMsgs
            Case -1
                notify_loginfailure()
            Case 0
                ''set icon to green, back to normal
                notify(False)
            Case Else
                ''set icon to red, set timer to for every 60 seconds
                notify(True)
        End Select
    End Sub
    ''' <summary>
    ''' Switches the tray icon, balloon, status label and timers between alert and normal state. In
    ''' alert state the main form is shown on top, the alarm sound plays and tmrAlert runs; in
    ''' normal state tmrAlert stops. Both paths end with lblError cleared and tmrCheck enabled.
    ''' </summary>
    Public Sub notify(ByVal blnAlertOn As Boolean)
        Dim ni As System.Windows.Forms.NotifyIcon
        Dim yourAssembly As System.Reflection.Assembly
        If blnAlertOn Then
            ''alert, something happened
            blnAlert = True
            ni = frmMain.NotifyIcon1
            ni.Text = cThisApp.strTitle & " : " & intNumMsgs & " message(s)"
            ni.Visible = True
            yourAssembly = Reflection.Assembly.GetExecutingAssembly()
            ' Disposes the previous icon before replacing it, so each poll does not leave an icon
            ' handle behind.
            If ni.Icon IsNot Nothing Then ni.Icon.Dispose()
            ' The resource is looked up relative to frmMain's namespace, so the .ico files must be
            ' embedded under that scope.
            ni.Icon = New Icon(yourAssembly.GetManifestResourceStream(frmMain.GetType, "pa_red.ico"))
            ni.BalloonTipIcon = ToolTipIcon.Warning
            ni.BalloonTipText = "There are " & intNumMsgs & " message(s)" & vbCrLf & " for account " & myServer.s_User
            ni.BalloonTipTitle = cThisApp.strTitle
            ni.ShowBalloonTip(5000)
            ni = Nothing
            frmMain.lblStatus.BackColor = System.Drawing.Color.Red
            frmMain.Visible = True
            frmMain.lblStatus.Text = "You have " & intNumMsgs & vbCrLf & "new message(s)" & vbCrLf & " for account " & myServer.s_User
            Module1.sound()
            frmMain.tmrAlert.Enabled = True
            frmMain.TopMost = True
        Else
            ''reset, all is well
            blnAlert = False
            ni = frmMain.NotifyIcon1
            ' Left(..., 63) keeps the tooltip within NotifyIcon's text length limit; the account
            ' name is cut off first.
            ni.Text = Left(cThisApp.strTitle & " : No messages" & vbCrLf & " for account " & myServer.s_User, 63)
            ni.Visible = True
            yourAssembly = Reflection.Assembly.GetExecutingAssembly()
            If ni.Icon IsNot Nothing Then ni.Icon.Dispose()
            ni.Icon = New Icon(yourAssembly.GetManifestResourceStream(frmMain.GetType, "pa_green.ico"))
            ni.BalloonTipIcon = ToolTipIcon.Info
            ni.BalloonTipText = "You have no messages" & vbCrLf & " for account " & myServer.s_User
            ni.BalloonTipTitle = cThisApp.strTitle
            ni.ShowBalloonTip(5000)
            ni = Nothing
            frmMain.lblStatus.BackColor = System.Drawing.Color.Green
            frmMain.lblStatus.Text = "You have no" & vbCrLf & "new messages" & vbCrLf & " for account " & myServer.s_User
            frmMain.lblError.Text = ""
            frmMain.tmrAlert.Enabled = False
        End If
        frmMain.lblError.Text = ""
        frmMain.tmrCheck.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the yellow icon and the error from strConnectError, and opens the settings form so
    ''' that the account can be corrected; it leaves tmrCheck and tmrAlert unchanged.
    ''' </summary>
    Public Sub notify_loginfailure()
        Dim ni As System.Windows.Forms.NotifyIcon
        Dim yourAssembly As System.Reflection.Assembly
        ''alert, something happened
        ni = frmMain.NotifyIcon1
        ni.Text = cThisApp.strTitle & " : Login failure, check settings"
        ni.Visible = True
        yourAssembly = Reflection.Assembly.GetExecutingAssembly()
        If ni.Icon IsNot Nothing Then ni.Icon.Dispose()
        ni.Icon = New Icon(yourAssembly.GetManifestResourceStream(frmMain.GetType, "pa_yellow.ico"))
        ni.BalloonTipIcon = ToolTipIcon.Error
        ni.BalloonTipText = "Login failure, check settings" & vbCrLf & strConnectError
        ni.BalloonTipTitle = cThisApp.strTitle
        ni.ShowBalloonTip(5000)
        ni = Nothing
        frmMain.lblStatus.BackColor = System.Drawing.Color.Yellow
        frmSettings.Visible = True
        frmMain.lblStatus.Text = "Login failure, check settings"
        frmMain.lblError.Text = strConnectError
    End Sub
End Module
