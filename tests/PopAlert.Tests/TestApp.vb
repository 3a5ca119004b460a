Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program's start ends any process whose first argument is not Boot (ShouldStart), as the
' test host's is: the tests take frmMain without its Load and do what Load does but init_app,
' with the program's files in the test's output folder (PopAlert.exe, PopAlert.ini, Wav).
Module TestApp
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)

    Public Function MainForm() As frmMain
        Dim f As frmMain = PopAlert.My.MyProject.Forms.frmMain
        Dim load As MethodInfo = GetType(frmMain).GetMethod("frmMain_Load", BindingFlags.NonPublic Or BindingFlags.Instance)
        RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, load), EventHandler)
        cThisApp.strTitle = "PopAlert V1.0.0.0"
        cThisApp.strAppDataPath = Folder
        cThisApp.strIniFilePath = Folder & "\PopAlert.ini"
        File.Delete(Folder & "/PopAlert.ini")
        blnInFormSettings = False
        loadini()
        setTimers()
        Return f
    End Function

    Public ReadOnly Property SettingsDialog As frmSettings
        Get
            Return PopAlert.My.MyProject.Forms.frmSettings
        End Get
    End Property

    ' A check as tmrCheck runs it, against the dovecot of pop3/start.sh.
    Public Function Check(ByVal host As String, ByVal user As String, ByVal password As String, Optional ByVal port As Integer = 1110) As frmMain
        Dim f As frmMain = MainForm()
        myServer.s_HostName = host
        myServer.s_Port = port
        myServer.s_User = user
        myServer.s_Password = password
        startCheck()
        Return f
    End Function

    ' A check of alice against a server of the test's own on this machine: serve gets the
    ' connection, closed when serve ends; what breaks there (as the check's end may) ends serve.
    Public Function CheckWith(ByVal serve As Action(Of TcpClient)) As frmMain
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As New Threading.Thread(Sub()
                                               Using connection As TcpClient = listener.AcceptTcpClient()
                                                   connection.ReceiveTimeout = 5000
                                                   Try
                                                       serve(connection)
                                                   Catch ex As Exception
                                                   End Try
                                               End Using
                                           End Sub)
        server.Start()
        Dim f As frmMain = Check("localhost", "alice", "secret", CType(listener.LocalEndpoint, IPEndPoint).Port)
        server.Join(10000)
        listener.Stop()
        Return f
    End Function

    Public Sub Reply(ByVal connection As Stream, ByVal line As String)
        Dim bytes() As Byte = Encoding.ASCII.GetBytes(line & vbCrLf)
        connection.Write(bytes, 0, bytes.Length)
    End Sub
End Module
