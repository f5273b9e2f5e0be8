Module Declarations
    ''' <summary>
    ''' Field order and types must match the Windows NETRESOURCE layout: four 32-bit integers
    ''' followed by four string pointers.
    ''' </summary>
    Structure NETRESOURCE
        Dim dwScope As Integer
        Dim dwType As Integer
        Dim dwDisplayType As Integer
        Dim dwUsage As Integer
        ''' <summary>
        ''' LPStr marshals ANSI strings to match the ANSI entry point WNetAddConnection2A. lpComment
        ''' and lpProvider are left as Nothing and are passed as null pointers.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> Public lpLocalName As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> Public lpRemoteName As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> Public lpComment As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> Public lpProvider As String
    End Structure

    ''' <summary>
    ''' The password comes before the user name. The return value is a Win32 error code, and 0 means
    ''' success.
    ''' </summary>
    Declare Function WNetAddConnection2A Lib "mpr.dll" (ByRef lpNetResource As NETRESOURCE, ByVal lpszPassword As String, ByVal lpszUsername As String, ByVal dwFlags As Integer) As Integer

    ''' <summary>
    ''' These are bit flags and can be combined with Or. For example, CONNECT_TEMPORARY Or
    ''' CONNECT_INTERACTIVE gives 12.
    ''' </summary>
    Public Const CONNECT_UPDATE_PROFILE As Integer = 1      'Update the user profile with connection information.  This causes all network drives to be restored when the user logs on.
    Public Const CONNECT_UPDATE_RECENT As Integer = 2       'Update the list of recently used items with connection information.
    Public Const CONNECT_TEMPORARY As Integer = 4           'The resource connection is temporary and should not be reestablished at the next user logon.
    Public Const CONNECT_INTERACTIVE As Integer = 8         'The caller is willing to accept an interactive logon UI to establish the connection.
    Public Const CONNECT_PROMPT As Integer = 16             'Forces the display of the Connect dialog box, even if a connection is successfully established.
    Public Const CONNECT_REDIRECT As Integer = 128          'Use the local device specified in lpLocalName (the NETRESOURCE structure pointed to by this parameter) as the redirected device.
    Public Const CONNECT_CURRENT_MEDIA As Integer = 512     'Filename of accessed network object is an indeterminate or unknown form (not a UNC name) and operating system must determine which kind of connection to make.
    Public Const CONNECT_COMMANDLINE As Integer = 2048      'Called from a command line (explicitly by the user or through a batch file).  Should have been set with CONNECT_PROMPT, but HPFS locking system needed to be removed because LAN Manager 2.0 and earlier redirectors cannot detect the CONNECT_PROMPT flag in WNetAddConnection2.
    Public Const CONNECT_CMD_SAVECRED As Integer = 4096     'Used with CONNECT_INTERACTIVE to specify that the network provider should store and retrieve network credentials with the user's profile.
    Public Const CONNECT_CRED_RESET As Integer = 8192       'Overwrite and delete any credentials stored in the credential manager.

    ''' <summary>
    ''' These values are assigned to the Integer fields of NETRESOURCE, so they must fit in 32 bits,
    ''' and every value here does.
    ''' </summary>
    Public Const RESOURCETYPE_DISK As Long = &H1
    Public Const RESOURCETYPE_PRINT As Long = &H2
    Public Const RESOURCETYPE_ANY As Long = &H0

    ''' <summary>
    ''' These are dwScope values. ConnectDrive sets RESOURCE_GLOBALNET.
    ''' </summary>
    Public Const RESOURCE_CONNECTED As Long = &H1
    Public Const RESOURCE_REMEMBERED As Long = &H3
    Public Const RESOURCE_GLOBALNET As Long = &H2

    Public Const RESOURCEDISPLAYTYPE_DOMAIN As Long = &H1
    Public Const RESOURCEDISPLAYTYPE_GENERIC As Long = &H0
    Public Const RESOURCEDISPLAYTYPE_SERVER As Long = &H2
    Public Const RESOURCEDISPLAYTYPE_SHARE As Long = &H3

    Public Const RESOURCEUSAGE_CONNECTABLE As Long = &H1
    Public Const RESOURCEUSAGE_CONTAINER As Long = &H2

    ''' <summary>
    ''' These are Win32 error codes returned by WNetAddConnection2A. ConnectDrive maps each one to a
    ''' German message, and any other code shows "Undefinierter Fehler".
    ''' </summary>
    Public Const NO_ERROR = 0                        'Sofern keine Fehler aufgetreten sind
    Public Const ERROR_ACCESS_DENIED = 5             'Zugriff wurde verweigert
    Public Const ERROR_ALREADY_ASSIGNED = 85         'Laufwerk ist bereits zugewiesen
    Public Const ERROR_BAD_DEV_TYPE = 66             'Der Laufwerkstyp stimmt nicht
    Public Const ERROR_BAD_DEVICE = 1200             'Kennung des Gerätes ist fehlerhaft
    Public Const ERROR_BAD_NET_NAME = 67             'Name des Netzwerks nicht zugeordnet
    Public Const ERROR_BAD_PROFILE = 1206            'Das Benutzerprofil ist fehlerhaft
    Public Const ERROR_BAD_PROVIDER = 1204           'Provider des Netzwerks nicht erkannt
    Public Const ERROR_BUSY = 170                    'Aktion nicht möglich, da Netzwerk belegt
    Public Const ERROR_CANCELLED = 1223              'Vorgang abgebrochen
    Public Const ERROR_CANNOT_OPEN_PROFILE = 1205    'Benutzerprofil kann nicht geöffnet werden
    Public Const ERROR_DEVICE_ALREADY_REMEMBERED = 1202      'Gerät ist bereits dem Benutzerprofil zugewiesen
    ''' <summary>
    ''' The provider's detailed error text is not read here, so only the generic message is shown.
    ''' </summary>
    Public Const ERROR_EXTENDED_ERROR = 1208         'Weitere Informationen sind im Netzwerk abrufbar
    Public Const ERROR_INVALID_PASSWORD = 86         'Falsches Passwort
    Public Const ERROR_INVALID_PASSUSER = 1326       'Falsches Passwort und/oder Benutzername
    Public Const ERROR_NO_NET_OR_BAD_PATH = 1203     'Pfadangabe falsch oder Netzwerk unzugänglich
End Module
