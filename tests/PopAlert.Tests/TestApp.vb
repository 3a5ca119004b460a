Imports System.Reflection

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
    Public Function Check(ByVal host As String, ByVal user As String, ByVal password As String) As frmMain
        Dim f As frmMain = MainForm()
        myServer.s_HostName = host
        myServer.s_Port = 1110
        myServer.s_User = user
        myServer.s_Password = password
        startCheck()
        Return f
    End Function
End Module
