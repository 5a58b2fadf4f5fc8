' Saves and loads the program's user preferences under the current user's registry key, at a path
' built from MyTrademark and MyName. Each typed property maps to one named value and goes through
' one of two accessors: RegistryString for text and RegistryDWord for integers. Reads fall back to
' a default when the key or the value is missing, so settings can be read before anything has been
' saved. Points are stored as "X,Y" text, and a station is stored as its ToString text.
Option Explicit On
Option Strict On

Imports Microsoft.Win32

Module modSettings

#Region "Properties"

    Friend ReadOnly Property KeyName(ByVal strTrademark As String, ByVal strName As String) As String
        Get
            ' Builds a path relative to HKEY_CURRENT_USER; trademark "T" and name "N" give
            ' "Software\T\N".
            Return "Software\" & strTrademark & "\" & strName
        End Get
    End Property

    Friend ReadOnly Property KeyName As String
        Get
            Return "Software\" & MyTrademark & "\" & MyName
        End Get
    End Property

    Friend Property AlwaysOnTop As Boolean
        Get
            ' CStr of a Boolean gives "True" or "False", which Boolean.Parse accepts; any other
            ' stored text makes Parse throw a FormatException.
            Return Boolean.Parse(RegistryString("AlwaysOnTop", CStr(DEFAULT_AlwaysOnTop)))
        End Get
        Set(ByVal value As Boolean)
            RegistryString("AlwaysOnTop") = CStr(value)
        End Set
    End Property

    Friend Property DistanceUnit As String
        Get
            Return RegistryString("DistanceUnit", DEFAULT_DistanceUnit)
        End Get
        Set(ByVal value As String)
            RegistryString("DistanceUnit") = value
        End Set
    End Property

    Friend Property PressureUnit As String
        Get
            Return RegistryString("PressureUnit", DEFAULT_PressureUnit)
        End Get
        Set(ByVal value As String)
            RegistryString("PressureUnit") = value
        End Set
    End Property

    Friend Property SpeedUnit As String
        Get
            Return RegistryString("SpeedUnit", DEFAULT_SpeedUnit)
        End Get
        Set(ByVal value As String)
            RegistryString("SpeedUnit") = value
        End Set
    End Property

    Friend Property Station As clsStation
        Get
            Dim strStation As String = RegistryString("Station")
            ' A missing or empty value returns Nothing instead of a station, so callers must check
            ' for Nothing.
            If (String.IsNullOrEmpty(strStation)) Then Return Nothing
            Return New clsStation(strStation)
        End Get
        Set(ByVal value As clsStation)
            ' The getter passes this text back to the clsStation constructor.
            RegistryString("Station") = value.ToString
        End Set
    End Property

    Friend Property TemperatureUnit As String
        Get
            Return RegistryString("TemperatureUnit", DEFAULT_TemperatureUnit)
        End Get
        Set(ByVal value As String)
            RegistryString("TemperatureUnit") = value
        End Set
    End Property

    Friend Property AuxiliaryProgram As String
        Get
            Return RegistryString("AuxiliaryProgram")
        End Get
        Set(ByVal value As String)
            RegistryString("AuxiliaryProgram") = value
        End Set
    End Property

    Friend Property DisplayPosition As Point
        Get
            ' The default "0,0" gives Point(0, 0); a stored "120,45" splits into X 120 and Y 45.
            Dim strParts As String() = Split(RegistryString("DisplayPosition", "0,0"), ",")
            Return New Point(CInt(strParts(0)), CInt(strParts(1)))
        End Get
        Set(ByVal value As Point)
            ' Written as "X,Y", the same format the getter splits on the comma.
            RegistryString("DisplayPosition") = Join(New String() _
                                                         {value.X.ToString, value.Y.ToString}, ",")
        End Set
    End Property

    Friend Property SettingsPosition As Point
        Get
            Dim strParts As String() = Split(RegistryString("SettingsPosition", "0,0"), ",")
            Return New Point(CInt(strParts(0)), CInt(strParts(1)))
        End Get
        Set(ByVal value As Point)
            RegistryString("SettingsPosition") = Join(New String() _
                                                         {value.X.ToString, value.Y.ToString}, ",")
        End Set
    End Property

    Friend Property DetailsPosition As Point
        Get
            Dim strParts As String() = Split(RegistryString("DetailsPosition", "0,0"), ",")
            Return New Point(CInt(strParts(0)), CInt(strParts(1)))
        End Get
        Set(ByVal value As Point)
            RegistryString("DetailsPosition") = Join(New String() _
                                                         {value.X.ToString, value.Y.ToString}, ",")
        End Set
    End Property

    Friend Property UpdateInterval As Integer
        Get
            ' Unlike the other settings, this one is stored as a DWORD, not as text.
            Return RegistryDWord("UpdateInterval", DEFAULT_UpdateInterval)
        End Get
        Set(ByVal value As Integer)
            RegistryDWord("UpdateInterval") = value
        End Set
    End Property

#End Region
#Region "Methods"


    Friend Property RegistryDWord(ByVal ValueName As String, Optional ByVal DefaultValue As Integer = 0) As Integer

        Get
            ' The key is opened read-only; OpenSubKey returns Nothing when the key does not exist
            ' yet, so the default is returned.
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyName(MyTrademark, MyName), False)
                If (IsNothing(regKey)) Then Return DefaultValue
                ' GetValue returns DefaultValue when the value name is absent; CInt converts the
                ' stored object.
                Return CInt(regKey.GetValue(ValueName, DefaultValue))
            End Using
        End Get
        Set(ByVal Value As Integer)
            ' CreateSubKey opens the key for writing, creating the whole path if needed, so the
            ' first save also creates the key.
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyName(MyTrademark, MyName))
                regKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
            End Using
        End Set
    End Property


    Friend Property RegistryString(ByVal ValueName As String, Optional ByVal DefaultValue As String = "") As String

        Get
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyName(MyTrademark, MyName), False)
                If (IsNothing(regKey)) Then Return DefaultValue
                ' Any stored value, including a non-string kind, is returned through ToString.
                Return regKey.GetValue(ValueName, DefaultValue).ToString
            End Using
        End Get
        Set(ByVal Value As String)
            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyName(MyTrademark, MyName))
                ' The value is always written as REG_SZ, replacing any earlier value of the same
                ' name.
                regKey.SetValue(ValueName, Value, RegistryValueKind.String)
            End Using
        End Set
    End Property

#End Region

End Module
