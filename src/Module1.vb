Option Explicit On

Module Module1
    Public Structure ThisApp
        Public blnStartAtLogon As Boolean
        Public strTitle As String
        Public strAppDataPath As String
        Public strIniFilePath As String
        Public strCompany As String
        Public strApplication As String
    End Structure
    Public Structure WinlinkMode_Type
        Dim aaa As String
        Dim bbb As Long
    End Structure
    Dim testStruct As WinlinkMode_Type
    ''' <summary>
    ''' Single shared instance filled by init_app; loadini, saveini and sound build their file paths
    ''' from its strIniFilePath and strAppDataPath, so init_app must run before any of them.
    ''' </summary>
    Public cThisApp As ThisApp
    ''' <summary>
    ''' When True, startCheck returns at once, so no POP3 poll runs while the settings form is open.
    ''' </summary>
    Public blnInFormSettings As Boolean
    Public strMessageFirstStopAllPrograms As String
    Public Sub SetLanguage()
        With frmSettings
        End With
    End Sub
    ''' <summary>
    ''' GetCommandLineArgs puts the executable path at index 0, so index 1 is the first real
    ''' argument. Example: 'app.exe boot' gives count 2 and UCase('boot') = 'BOOT', so the result is
    ''' True; this matches the ' Boot' argument AddRunAtStartup writes into the Run entry.
    ''' </summary>
    Public Function StartedAtLogon() As Boolean
        Dim szArgs As String()
        StartedAtLogon = False
        szArgs = System.Environment.GetCommandLineArgs
        Debug.Print("count = " & szArgs.Count)
        If szArgs.Count > 1 Then
            If UCase(szArgs(1)) = "BOOT" Then
                Debug.Print("BOOT optie")
                StartedAtLogon = True
            End If
        End If
    End Function

    ''' <summary>
    ''' True with no arguments or with BOOT as the first one; any other first argument gives False,
    ''' which makes init_app end the process.
    ''' </summary>
    Public Function ShouldStart() As Boolean
        Dim szArgs As String()
        ShouldStart = False
        szArgs = System.Environment.GetCommandLineArgs
        Debug.Print("count = " & szArgs.Count)
        If szArgs.Count = 1 Then
            ShouldStart = True
        End If
        If szArgs.Count > 1 Then
            If UCase(szArgs(1)) = "BOOT" Then
                Debug.Print("BOOT optie")
                ShouldStart = True
            End If
        End If
    End Function

    ''' <summary>
    ''' A missing value reads as the empty default and gives False; only an entry equal, ignoring
    ''' case, to the executable path plus ' Boot' (the exact text AddRunAtStartup stores) counts as
    ''' registered.
    ''' </summary>
    Public Function GetRunAtStartup() As Boolean
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strBaseRegKeyPath As String
        Dim strUnqAppName As String
        Dim strStoredPath As String
        ' Provide the standard startup path for applications
        strBaseRegKeyPath = "Software\Microsoft\Windows\CurrentVersion\Run"
        ' Provide the unique name of the application to remember in the Run key here
        strUnqAppName = "VELSAVIO PopAlert"
        strStoredPath = ""
        '
        'See if our application's startup key is present
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strBaseRegKeyPath, True)
        With regKey
            strStoredPath = .GetValue(strUnqAppName, "")
        End With
        regKey.Close()
        If LCase(strStoredPath) <> LCase(Application.ExecutablePath & " Boot") Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub AddRunAtStartup()
        Dim strBaseRegKeyPath As String
        Dim strUnqAppName As String
        Dim strAppPath As String
        ' Provide the standard startup path for applications
        strBaseRegKeyPath = "Software\Microsoft\Windows\CurrentVersion\Run"
        ' Provide the unique name of the application to remember in the Run key here
        strUnqAppName = "VELSAVIO PopAlert"
        strAppPath = Application.ExecutablePath & " Boot"
        ' SetValue creates the value or overwrites an existing one with the same name, so calling
        ' this twice still leaves a single entry.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & strBaseRegKeyPath, strUnqAppName, strAppPath)
    End Sub
    Public Sub RemoveRunAtStartup()
        Dim strBaseRegKeyPath As String
        Dim strUnqAppName As String
        Dim regkey As Microsoft.Win32.RegistryKey
        ' Provide the standard startup path for applications
        strBaseRegKeyPath = "Software\Microsoft\Windows\CurrentVersion\Run"
        ' Provide the unique name of the application to remember in the Run key here
        strUnqAppName = "VELSAVIO PopAlert"
        regkey = My.Computer.Registry.CurrentUser.OpenSubKey(strBaseRegKeyPath, True)
        If regkey IsNot Nothing Then
            Try
                regkey.DeleteValue(strUnqAppName)
            Catch ex As Exception
                ' Ignore errors, e.g. if the value did not exist
            End Try
            regkey.Close()
        End If
    End Sub

    ''' <summary>
    ''' Spins until interval milliseconds pass while pumping window messages, so timers and clicks
    ''' can run during the wait; zero or a negative interval returns at once.
    ''' </summary>
    Public Sub wait(ByVal interval As Integer)
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < interval
            ' Allows UI to remain responsive
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub
    Public Sub StatusNextCheck()
        Dim strTmp As String
        Dim intStatus As Integer
        ' Minutes left before the next poll. Example: interval 5 with TimerCheckValue 3 gives 2
        ' and 'Next check in 2 minutes'; 4 gives the singular text, and 5 gives 'Checking now...'.
        intStatus = myServer.s_CheckInterval - TimerCheckValue
        Select Case intStatus
            Case 0
                strTmp = "Checking now..."
            Case 1
                strTmp = "Next check in " & intStatus & " minute"
            Case Else
                strTmp = "Next check in " & intStatus & " minutes"
        End Select
        frmMain.ToolStripStatusLabel1.Text = strTmp
    End Sub
    Public Sub init_app()
        ''set cThisApp variable

        cThisApp.strTitle = Application.ProductName & " V" & Application.ProductVersion
        cThisApp.strCompany = "VELSAVIO"
        cThisApp.strApplication = Application.ProductName
        cThisApp.blnStartAtLogon = False
        ' The data path is the executable's own folder, so the INI file and the Wav folder read by
        ' loadini and sound sit beside the program.
        cThisApp.strAppDataPath = Application.StartupPath
        Debug.Print("Path Common ApplicationData= " & cThisApp.strAppDataPath)
        cThisApp.strIniFilePath = cThisApp.strAppDataPath & "\" & Application.ProductName & ".ini"
        Debug.Print("Path INI file = " & cThisApp.strIniFilePath)

        If Not System.IO.Directory.Exists(cThisApp.strAppDataPath) Then
            Debug.Print("App data folder not found (" & cThisApp.strAppDataPath & ").")
            System.IO.Directory.CreateDirectory(cThisApp.strAppDataPath)
        End If
        If StartedAtLogon() Then
            cThisApp.blnStartAtLogon = True

        Else
            cThisApp.blnStartAtLogon = False

        End If
        ' End stops the process here, before any settings are read, when the arguments are not
        ' recognised.
        If Not ShouldStart() Then End
        loadini()
        ' Must follow loadini, which fills s_CheckInterval from the INI file.
        NextCheckMinutes = myServer.s_CheckInterval


    End Sub
    ''' <summary>
    ''' tmrCheck ticks once a minute, and TimerCheckValue counts those ticks against s_CheckInterval
    ''' in StatusNextCheck; tmrCheck is not enabled here, since notify and CloseConnection enable
    ''' it.
    ''' </summary>
    Public Sub setTimers()
        ''set timer to for every minute
        frmMain.tmrCheck.Interval = 60000
        TimerCheckValue = 0

        frmMain.tmrAcknowledged.Interval = 20000
        frmMain.tmrAcknowledged.Enabled = False

        frmMain.tmrAlert.Interval = 60000
        frmMain.tmrAlert.Enabled = False
    End Sub
    Public Sub sound()
        My.Computer.Audio.Play(cThisApp.strAppDataPath & "\Wav\" & myServer.s_AlarmSound)
    End Sub
End Module
