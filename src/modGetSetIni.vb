Option Explicit On

Module modGetSetIni
    ''' <summary>
    ''' Reads the POP3 section, using defaults for missing keys; Val parses only a leading number,
    ''' so a blank or non-numeric Port or Interval becomes 0. The password is stored encoded and
    ''' must be decoded with the same key that saveini encodes with.
    ''' </summary>
    Public Sub loadini()
        Dim myIniFile As IniFile
        myIniFile = New IniFile(PopAlert.Module1.cThisApp.strIniFilePath)
        With myIniFile
            modPop.myServer.s_HostName = .GetString("POP3", "Hostname", "localhost")
            modPop.myServer.s_Port = Val(.GetString("POP3", "Port", "110"))
            modPop.myServer.s_CheckInterval = Val(.GetString("POP3", "Interval", "2"))
            modPop.myServer.s_User = .GetString("POP3", "Username", "")
            modPop.myServer.s_Password = DeCrypt(.GetString("POP3", "Password", "encrypted"), "blablabla")
            modPop.myServer.s_AlarmSound = .GetString("POP3", "AlarmSound", "")
            ' When the configured sound file is missing, each .wav in the top level of the Wav
            ' folder overwrites s_AlarmSound, so the last one listed wins, and saveini then stores
            ' that choice.
            If Not My.Computer.FileSystem.FileExists(PopAlert.Module1.cThisApp.strAppDataPath & "\Wav\" & modPop.myServer.s_AlarmSound) Then
                For Each foundfile As String In My.Computer.FileSystem.GetFiles(PopAlert.Module1.cThisApp.strAppDataPath & "\Wav", FileIO.SearchOption.SearchTopLevelOnly, "*.wav")

                    System.Diagnostics.Debug.Print("File found   :" & foundfile)
                    modPop.myServer.s_AlarmSound = System.IO.Path.GetFileName(foundfile)
                Next
                saveini()
            End If
        End With
    End Sub
    Public Sub saveini()
        Dim myIniFile As IniFile
        myIniFile = New IniFile(PopAlert.Module1.cThisApp.strIniFilePath)
        With myIniFile
            .WriteString("POP3", "Hostname", modPop.myServer.s_HostName)
            .WriteString("POP3", "Port", modPop.myServer.s_Port)
            .WriteString("POP3", "Interval", modPop.myServer.s_CheckInterval)
            .WriteString("POP3", "Username", modPop.myServer.s_User)
            ' Encoded with the same key that loadini decodes with; changing one key without the
            ' other makes stored passwords unreadable.
            .WriteString("POP3", "Password", Crypt(modPop.myServer.s_Password, "blablabla"))
            .WriteString("POP3", "AlarmSound", modPop.myServer.s_AlarmSound)
        End With

    End Sub

End Module
