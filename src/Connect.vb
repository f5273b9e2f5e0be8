''' <summary>
''' Maps a network share to a drive letter and then launches several desktop programs, each only if
''' no process with the given name is already running. Main first calls ConnectDrive, which fills a
''' NETRESOURCE from Declarations and calls WNetAddConnection2A with the module's server, user and
''' password, turning the returned code into a German message. StartProgram checks the process list
''' by name before starting the executable. The three Outlook calls share one process name, so after
''' one of them starts Outlook the later ones skip.
''' </summary>
Module Connect
    ''' <summary>
    ''' The server name is used both for the mapped share and for the UNC path of the signature
    ''' program in Main.
    ''' </summary>
    Private m_strServer As String = "fileserver.example"
    Private m_strUser As String = "Admin"
    Private m_strPass As String = "PASSWORD_PLACEHOLDER"

    Sub Main()
        Dim strPathSignaturen As String
        strPathSignaturen = "\Firma\Ordner für Mitarbeiter und Betriebsklima\Mitarbeiter\Administrator\Signaturen"
        ConnectDrive("G:", "Programme", True)
        ' The path is built as "\\fileserver.example\Firma\...\Signaturen\OutlookSignature.exe";
        ' with blnShowError False a failed start stays silent.
        StartProgram("OutlookSignature", "\\" & m_strServer & strPathSignaturen & "\OutlookSignature.exe", False)
        StartProgram("MacExp", "C:\Programme\Macro Express3\MacExp.exe", False)
        ' Each Office folder is tried in turn; a folder that does not exist makes Process.Start
        ' throw, which StartProgram swallows.
        StartProgram("Outlook", "C:\Programme\Microsoft Office\Office10\Outlook.exe", False)
        StartProgram("Outlook", "C:\Programme\Microsoft Office\Office11\Outlook.exe", False)
        StartProgram("Outlook", "C:\Programme\Microsoft Office\Office12\Outlook.exe", False)
    End Sub

    Private Sub ConnectDrive(ByVal strDrive As String, ByVal strShare As String, ByVal blnShowError As Boolean)
        Dim Ressource As Declarations.NETRESOURCE
        Dim Response As Integer
        Dim strResponse As String
        Ressource.dwScope = Declarations.RESOURCE_GLOBALNET
        Ressource.dwType = Declarations.RESOURCETYPE_DISK
        Ressource.dwDisplayType = Declarations.RESOURCEDISPLAYTYPE_SHARE
        Ressource.dwUsage = Declarations.RESOURCEUSAGE_CONNECTABLE
        Ressource.lpLocalName = strDrive
        ' For share "Programme" this gives "\\fileserver.example\Programme".
        Ressource.lpRemoteName = "\\" & m_strServer & "\" & strShare
        ' CONNECT_TEMPORARY keeps the mapping from being restored at the next logon; the password
        ' comes before the user name, matching the declared parameter order.
        Response = Declarations.WNetAddConnection2A(Ressource, m_strPass, m_strUser, Declarations.CONNECT_TEMPORARY)
        ' An empty message marks success; any code not listed below falls through to
        ' "Undefinierter Fehler".
        If Response = Declarations.NO_ERROR Then
            strResponse = ""
        ElseIf Response = Declarations.ERROR_ACCESS_DENIED Then
            strResponse = "Zugriff verweigert"
        ElseIf Response = Declarations.ERROR_ALREADY_ASSIGNED Then
            strResponse = "Laufwerk bereits zugewiesen"
        ElseIf Response = Declarations.ERROR_BAD_DEV_TYPE Then
            strResponse = "Falscher Laufwerkstyp"
        ElseIf Response = Declarations.ERROR_BAD_DEVICE Then
            strResponse = "Defektes Gerät"
        ElseIf Response = Declarations.ERROR_BAD_NET_NAME Then
            strResponse = "Falscher Netzwerkname"
        ElseIf Response = Declarations.ERROR_BAD_PROFILE Then
            strResponse = "Falsches Profil"
        ElseIf Response = Declarations.ERROR_BAD_PROVIDER Then
            strResponse = "Falscher Provider"
        ElseIf Response = Declarations.ERROR_BUSY Then
            strResponse = "Beschäftigt"
        ElseIf Response = Declarations.ERROR_CANCELLED Then
            strResponse = "Abgebrochen"
        ElseIf Response = Declarations.ERROR_CANNOT_OPEN_PROFILE Then
            strResponse = "Profil kann nicht geöffnet werden"
        ElseIf Response = Declarations.ERROR_DEVICE_ALREADY_REMEMBERED Then
            strResponse = "Gerät bereits vergeben"
        ElseIf Response = Declarations.ERROR_EXTENDED_ERROR Then
            strResponse = "Erweiteter Fehler"
        ElseIf Response = Declarations.ERROR_INVALID_PASSWORD Then
            strResponse = "Falsches Passwort"
        ElseIf Response = Declarations.ERROR_INVALID_PASSUSER Then
            strResponse = "Benutzername und/oder Passwort falsch"
        ElseIf Response = Declarations.ERROR_NO_NET_OR_BAD_PATH Then
            strResponse = "Pfad nicht gefunden/Netzwerk nicht verfügbar"
        Else
            strResponse = "Undefinierter Fehler"
        End If
        ' The message box appears only for a failure and only when the caller asked for it.
        If strResponse <> "" And blnShowError Then
            MsgBox(strResponse, MsgBoxStyle.Exclamation, "Netzlaufwerk verbinden")
        End If
    End Sub

    Private Sub StartProgram(ByVal strProgram As String, ByVal strFileName As String, ByVal blnShowError As Boolean)
        Dim Process As New Process()
        ' The name is matched without ".exe"; any running match means nothing is started.
        Dim Processes As Process() = Process.GetProcessesByName(strProgram)
        If Processes.Count = 0 Then
            Process.StartInfo.FileName = strFileName
            Try
                Process.Start()
            Catch
                If blnShowError Then
                    MsgBox("Das Programm " & strProgram & " konnte nicht gestartet werden", MsgBoxStyle.Critical, "Programm starten")
                End If
            End Try
        End If
    End Sub
End Module
