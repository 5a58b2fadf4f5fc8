Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Shared state and helpers for the program: downloads from api.weather.gov, county lookups, unit
''' conversions, registry access and error logging. Most routines report failure through a Boolean
''' result and an ErrMsg argument instead of throwing.
''' </summary>
Module modWeatherWatcher
#Region "Constants"
    ' ********************************************************************************************
    ' *---------------------------------------------------------------------------------- CONSTANTS
    ' ********************************************************************************************
    Friend Const STATE_TOKEN As String = "{state}"
    ''' <summary>
    ''' Both tokens are swapped in with Replace, so they must appear verbatim in the URL templates
    ''' below.
    ''' </summary>
    Friend Const STATION_TOKEN As String = "{station}"
    ''' <summary>
    ''' The environment variable WEATHERWATCHER_API, when set, points the program at another server.
    ''' </summary>
    Friend ReadOnly API_URL As String = If(Environment.GetEnvironmentVariable("WEATHERWATCHER_API"), "https://api.weather.gov")
    Friend ReadOnly URL_CountyData As String = API_URL & "/zones/county/"
    Friend ReadOnly URL_IconList As String = API_URL & "/icons"
    Friend ReadOnly URL_Observation As String = API_URL & "/stations/{station}/observations/latest?require_qc=false"
    ''' <summary>
    ''' limit=500 caps how many stations a single request returns for a state.
    ''' </summary>
    Friend ReadOnly URL_Stations As String = API_URL & "/stations?state={state}&limit=500"

    Friend Const DEG_F As String = "F"
    Friend Const DEG_C As String = "C"
    Friend Const DEFAULT_AlwaysOnTop As Boolean = False
    Friend Const DEFAULT_AuxiliaryProgram As String = ""
    ''' <summary>
    ''' The DEFAULT_ unit values must stay equal to keys added in InitializeUnits, or SetupComplete
    ''' rejects the defaults.
    ''' </summary>
    Friend Const DEFAULT_TemperatureUnit As String = DEG_C
    Friend Const DEFAULT_SpeedUnit As String = "km/h"
    Friend Const DEFAULT_DistanceUnit As String = "km"
    Friend Const DEFAULT_PressureUnit As String = "Pa"
    Friend Const DEFAULT_UpdateInterval As Integer = 5
#End Region

    ' ********************************************************************************************
    ' *------------------------------------------------------------------ PUBLIC DATA DECLARATIONS
    ' ********************************************************************************************
    Public TemperatureUnits As Dictionary(Of String, String)    ' Temperature units; key=symbol, item=name
    Public SpeedUnits As Dictionary(Of String, String)      ' Speed units; key=symbol, item=name
    Public DistanceUnits As Dictionary(Of String, String)   ' Distance units; key=symbol, item=Name
    Public PressureUnits As Dictionary(Of String, String)   ' Pressure units; key=symbol item=name

    Friend IconList As SortedList(Of String, String) ' Icon files and their associated descriptions; key=Description, Files=File
    Friend CountyCodes As DataTable     ' US county codes and county names
    Friend Observation As clsObservation    ' Weather observations
    Friend LastUpdateTime As Date       ' When was the last update
    Friend IconsPath As String          ' Folder where icon files are kept
    Friend IconImage As Image           ' The actual icon image

    ' Finds the program associated with a file
    Public Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As System.Text.StringBuilder) As Integer

    Friend client As New WebClient      ' web client to download icon
    Friend USPS As New clsPostalAbbreviations   ' holds US postal abbreviations

    ' *----------------------------------------------------------------
    ' *  PROGRAM INFORMATION
    ' *----------------------------------------------------------------
    Friend MyVersion As String = ""        ' Store program version number
    Friend MyFullName As String = ""        ' Store the full path and filename of the program
    Friend MyName As String = ""        ' Store the name of the program (no path; no extension) 
    Friend MyPath As String = ""        ' Store the path where the program is located
    Friend MyDataPath As String = ""        ' Store the path for customized program data
    Friend MyCommonDataPath As String = ""  ' Store the common path for customized program data
    Friend MyRegistryKey As String = ""        ' Store the program settings key in the registry
    Friend MyReleaseDate As String = ""
    Friend MyCopyright As String = ""
    Friend MyDescription As String = ""        ' This is the descriptive version of the program title
    Friend MyProductName As String = ""
    Friend MyTitle As String = ""
    Friend MyTrademark As String = ""
    '*******
    Friend MyCompany As String = ""        ' Company name
    Friend MyAddress() As String = {""}    ' Company address
    Friend MyAuthor As String = ""        ' Author name
    Friend MyWeb As String = ""        ' Web site
    Friend MyPhone As String = ""
    '*******
    Friend MyProcess As Process = System.Diagnostics.Process.GetCurrentProcess    ' Store the process

    ' *----------------------------------------------------------------
    ' * CONTROL FLOW
    ' *----------------------------------------------------------------
    Friend AbortProgram As Boolean = False             ' A flag that tracks whether program is initialized
    Friend ExitInProgress As Boolean = False           ' A flag that tracks whether program is in the process of closing

    ' *----------------------------------------------------------------
    ' * ENUMERATIONS
    ' *----------------------------------------------------------------
    Friend Enum enumCanOpenFileReturnCodes As Byte
        NoError = 0
        NotFound = 1
        NoDefault = 2
        UnknownError = 3
    End Enum

    ' ********************************************************************************************
    ' *----------------------------------------------------------------------- SUBROUTINE: InitASCII
    ' *  Initializes the ASCII constants
    ' *
    ' *  PARAMS:
    ' *  RETURNS:
    ' *  NOTES:
    ' *  No routine of this program reads an ASCII constant, so there is nothing to set.
    ' ********************************************************************************************
    Friend Sub InitASCII()
    End Sub

    ' ********************************************************************************************
    ' *-------------------------------------------------------------------- FUNCTION: AddDataColumn
    ' *  Adds a string column to a datatable
    ' *
    ' *  PARAMS:
    ' *     dt  -- the datatable, by reference
    ' *     Name  -- the column name
    ' *     Caption  -- the column caption
    ' *     AllowNull  -- whether the column accepts null values
    ' *     IsUnique  -- whether each value in the column must be unique
    ' *     DefaultValue  -- the value of the column in a new row
    ' *     ErrMsg  -- error message if function returns false
    ' *  RETURNS:
    ' *     Whether the column was added
    ' ********************************************************************************************
    Friend Function AddDataColumn(ByRef dt As DataTable, ByVal Name As String, ByVal Caption As String,
                                  ByVal AllowNull As Boolean, ByVal IsUnique As Boolean,
                                  ByVal DefaultValue As String,
                                  Optional ByRef ErrMsg As String = "") As Boolean

        Dim dc As New DataColumn

        Try

            dc.DataType = Type.GetType("System.String")
            dc.AllowDBNull = AllowNull
            dc.Unique = IsUnique
            dc.Caption = Caption
            dc.ColumnName = Name
            dc.DefaultValue = DefaultValue
            dt.Columns.Add(dc)
            AddDataColumn = True

        Catch ex As Exception
            LogException(ex, False)
            ErrMsg = ex.Message
            AddDataColumn = False
        End Try

        dc = Nothing

    End Function

    ' ********************************************************************************************
    ' *-------------------------------------------------------------------------- Routine: IsTrue
    ' *  Returns True if the value passed is "T", "TRUE", "Y", "YES", "ON", or a non-zero number.
    ' *  Cannot distinguish between True, Yes, or On during the passage; simply returns True. 
    ' *
    ' *  PARAMS:
    ' *     Xstr as String  -- value to be tested
    ' *  RETURNS:
    ' *     Boolean  -- whether a TRUE value has been encountered
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  09-28-20  Created
    ' ********************************************************************************************
    Friend Function IsTrue(ByRef Xstr As String) As Boolean

        Dim _in As String

        ' The numeric test runs first, so "1" or "-2" is True. "0" falls through to the word list
        ' and returns False. An empty string is False as well.
        If IsNumeric(Xstr) AndAlso Val(Xstr) <> 0 Then Return True
        _in = UCase(Xstr)

        ' _in was upper-cased first, so "yes", "Yes" and "YES" all match.
        Select Case _in
            Case "T", "TRUE", "Y", "YES", "ON"
                Return True
        End Select

        Return False

    End Function

#Region "Subroutines & Functions"
    ' ********************************************************************************************
    ' *----------------------------------------------------- SUBROUTINE/FUNCTION : GetCountyName
    ' *  Given the FIPS code, return the county name. 
    ' 
    ' *  PARAMS:
    ' *     CountyID -- the county code
    ' *  RETURNS:
    ' *     County name, if found; empty string if not found or error
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  11-05-21  Created
    ' *  11-05-21  Tested and Debugged
    ' *   
    ' ********************************************************************************************
    Friend Function GetCountyName(CountyID As String) As String

        Try

            ' A single quote in the ID is doubled because DataTable.Select filters use quoted
            ' string literals. Without this, a value containing an apostrophe would break the
            ' filter expression.
            Dim rows() As DataRow = CountyCodes.Select("Code='" & Replace(CountyID, "'", "''") & "'")
            ' No match is turned into an exception so that it, a table that was never loaded and a
            ' bad filter all end in the same empty-string return.
            If rows.Length = 0 Then Throw New ApplicationException
            Return rows(0)("Name")

        Catch ex As Exception

            ' Not logged; too many possible conditions.
            Return ""

        End Try

    End Function

    ' ********************************************************************************************
    ' *----------------------------------------------------- SUBROUTINE/FUNCTION : GetCountyCode
    ' *  Given the county name, return the FIPS code.
    ' * 
    ' *  PARAMS:
    ' *     _name  -- the name of the county
    ' *  RETURNS: 
    ' *     The county FIPS code
    ' *  NOTES:
    ' *      
    ' *  CHANGELOG:
    ' *  11-05-21  Created         
    ' *  11-05-21  Tested and debugged
    ' *
    ' ********************************************************************************************
    Friend Function GetCountyCode(_name As String) As String

        ' The apostrophe is doubled for the same filter-literal reason as in GetCountyName.
        Dim SqlStr As String = "Name='" & Replace(_name, "'", "''") & "'"
        Dim rows() As DataRow

        rows = CountyCodes.Select(SqlStr)

        ' Unlike GetCountyName there is no Try here, so a CountyCodes table that was never loaded
        ' throws to the caller. When several rows share the name, the first row's code is
        ' returned.
        If rows.Length = 0 Then Return ""
        Return rows(0)("Code").ToString

    End Function

    ' ********************************************************************************************
    ' *------------------------------------------------------------- FUNCTION: GetIcon
    ' *  Get the current observation icon from the web
    ' * 
    ' *  PARAMS:
    ' *     strURL   -- the URL of the icon
    ' *     strFilePath -- the path where the icon is to be stored
    ' *     boolOverwrite -- if file exists, should it be overwritten?
    ' *     _iconfile -  returns the path to the icon file; string needs to be sent
    ' *     _icon   -- returns the icon image
    ' *     ErrMsg  -- an error message is returned; string needs to be passed
    ' *  RETURNS:
    ' *     Whether icon was successfully downloaded (false if unsuccessful)
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  09-27-20  Created
    ' *  09-27-20  Tested myself; works fine
    ' *  09-30-20  Added _icon as output parameter
    ' *            Added _iconfile as output parameter
    ' *            Added try-catch loop
    ' *  08-29-21  Added User Agent as required by the site
    ' *  11-03-21  Replaced reference to IconsPath as module level variable
    ' ********************************************************************************************
    Friend Function GetIcon(strURL As String, strFilePath As String, boolOverwrite As Boolean, ByRef _iconfile As String, ByRef _icon As Image, Optional ByRef ErrMsg As String = "") As Boolean

        ' ServicePointManager.SecurityProtocol is process-wide. Setting it here also applies to
        ' every later connection the program makes.
        Dim webStream As Stream = Nothing
        Dim fstrm As FileStream = Nothing
        Try

            ' Enable TLS 1.2
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim wc As New WebClient
            ' The service expects a User-Agent header that identifies the calling program.
            wc.Headers.Add("User-Agent: (WeatherWatcher.exe, admin@station-one.example)")

            ' _iconfile is set before the download starts, so the catch below knows which partly
            ' written file to remove.
            _iconfile = GetIconFileName(strURL)
            ' An icon already on disk is kept, and used, unless the caller asks to overwrite it.
            If Not boolOverwrite AndAlso File.Exists(_iconfile) Then
                _icon = Image.FromFile(_iconfile)
                Return True
            End If

            ' Get icon from URL
            webStream = wc.OpenRead(strURL)
            ' if output file already exists, delete the current file
            If File.Exists(_iconfile) Then File.Delete(_iconfile)
            ' create the output file
            fstrm = File.Create(_iconfile)
            ' copy web data to memory, then to the output file
            Dim ms As New MemoryStream
            ' The download is copied to memory first, so the same bytes can go both to the file
            ' and to the image.
            webStream.CopyTo(ms)
            ms.WriteTo(fstrm)
            ' WriteTo copies the whole buffer whatever the Position, but CopyTo left the Position
            ' at the end. It is rewound here, or Image.FromStream would find no data to read.
            ms.Position = 0
            ' ms is not closed or disposed here. An Image made by FromStream reads from its stream
            ' for as long as the image is used, so the stream has to stay open.
            _icon = Image.FromStream(ms)
            ' close the web stream
            webStream.Close()
            ' close the file stream
            fstrm.Close()
            ' success!
            Return True
        Catch ex As Exception

            ErrMsg = ex.Message
            ' The streams are closed first, or the partly written file would still be open.
            If webStream IsNot Nothing Then webStream.Close()
            If fstrm IsNot Nothing Then fstrm.Close()
            ' This removes a partly written file, so a failed download does not leave a broken
            ' icon under the name GetIconFileName produced.
            If File.Exists(_iconfile) Then File.Delete(_iconfile)

            Return False

        End Try

    End Function

    ' ********************************************************************************************
    ' *-------------------------------------------------- SUBROUTINE/FUNCTION: GetIconFileName
    ' *  Takes an icon URL and constructs the filename where the icon file is saved. 
    ' 
    ' *  PARAMS:
    ' *     _iconURL  -- the URL of the icon
    ' *  RETURNS:
    ' *     File name where icon image is to be stored.
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  09-30-20  Created
    ' *  09-30-20  Revised / Simplified; Debugged
    ' ********************************************************************************************
    Friend Function GetIconFileName(_iconURL As String) As String

        ' Format of icon URL
        '   https://api.weather.gov/icons/[time_of_day]/[condition]?size=[icon_size]

        ' Format of icon Filename
        '    path\[condition].png 

        ' First, remove potential weather type and size from the URL
        Dim x() As String = Split(_iconURL, "?", , CompareMethod.Binary)

        ' Second, strip off the leading icon list URL and its slash
        Dim f As String = Replace(x(0), URL_IconList & "/", "")

        ' Third, replace the slash with underscore
        f = Replace(f, "/", "_")

        ' Fourth, replace with complete path to icon file
        f = IconsPath & f & ".png"

        ' Example: .../icons/land/night/rain?size=small becomes IconsPath & "land_night_rain.png".
        ' IconsPath is prefixed as it is, so it must end with a backslash.
        Return f

    End Function

    ' ********************************************************************************************
    ' *---------------------------------------------------- SUBROUTINE/FUNCTION : GetIconList
    ' *  Gets a list of icon files and their associated description.
    ' *
    ' *  PARAMS:
    ' *     icons - passed object as a sorted list of icons; key == description, item == file
    ' *     ErrMsg -- will contain an error message if result is false, empty string otherwise
    ' *  RETURNS:
    ' *     true if successful, false otherwise
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  09-29-20  Created
    ' *  09-29-20  Debugged and Tested; works fine
    ' *  11-03-21  Added Try/Catch loop
    ' ********************************************************************************************
    Friend Function GetIconList(ByRef icons As SortedList(Of String, String), Optional ByRef ErrMsg As String = "") As Boolean

        Try

            Dim strBuff As String = ""

            ' Enable TLS 1.2 or the call fails to establish a secure connection.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim wc As New WebClient
            wc.Headers.Add("User-Agent: (WeatherWatcher.exe, admin@station-one.example)")

            ' Get icon list html from web
            Dim IconStream As Stream = wc.OpenRead(URL_IconList)

            Dim reader As New StreamReader(IconStream)
            Dim strHTML As String = reader.ReadToEnd()
            reader.Close()
            ' The returned HTML format is a nested dictionary. Yuck.

            ' Get rid of the whitespaces, quotes, and curly braces {}
            Dim strBody As String = PurgeWhitespace(strHTML)
            ' Quotes are removed only after PurgeWhitespace, which needs them to keep the spaces
            ' inside quoted descriptions. Example: "name": {"description": "Some text"} becomes
            ' name:description:Some text here, and name:Some text after the next step.
            strBody = Replace(strBody, Chr(34), "")
            strBody = Replace(strBody, "{", "")
            strBody = Replace(strBody, "}", "")

            ' Strip out the description token
            strBody = Replace(strBody, "description:", "")

            ' Strip out the head of the json response (everything before icons:)
            Dim x() As String = Split(strBody, "icons:")
            ' If the text has no "icons:" marker, x(1) throws and the call returns False before
            ' icons is replaced.
            strBody = x(1)

            ' Now, split the body into its respective key-sorted icons
            x = Split(strBody, ",")

            ' Initialize icon list
            icons = New SortedList(Of String, String)

            ' Step through array items, adding icon file and description to list
            Dim y() As String
            For Each item As String In x

                ' Each piece must have the form key:value. A description holding a comma or a
                ' colon splits into extra pieces, and only y(1) is kept. A piece with no colon
                ' makes y(1) throw, so the whole call returns False.
                y = Split(item, ":")
                ' Add throws on a repeated key, which also ends in False. icons then holds only
                ' the entries added before the repeat.
                icons.Add(y(0), y(1))

            Next

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message
            ' Do NOT log this as an exception as I don't want to pester my user if it's 
            ' an internet connection issue...
            Return False

        End Try

    End Function

    ' ********************************************************************************************
    ' *---------------------------------------------------- SUBROUTINE/FUNCTION : GetObservation
    ' *  Retrieves the latest observation conditions for the specified station
    ' *
    ' *  PARAMS:
    ' *     StationID  -- the station to retrieve
    ' *     obs -- pass reference to clsObservation
    ' *     ErrMsg  -- returns error message; not provided means ignore it
    ' *  RETURNS:
    ' *     whether data successfully initialized in clsObservation
    ' *  NOTES:
    ' *     This code has been tested and works ... but I dare not test for all stations, so
    ' *     definitely handle bad/missing data gracefully.
    ' *
    ' *  CHANGELOG:
    ' *  09-29-20  Created
    ' *  09-30-20  Debugged to get it to work -- array just wasn't sized enough
    ' *  09-30-20  Initialized STATION_TOKEN to full station name
    ' *  08-29-21  Added Useragent in case NWS places limits on bots
    ' *  10-31-21  Added try-catch loop
    ' ********************************************************************************************
    Friend Function GetObservation(StationID As String, ByRef obs As clsObservation, Optional ByRef ErrMsg As String = "") As Boolean

        Try

            ' Enable TLS 1.2 or the call fails to establish a secure connection.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim wc As New WebClient
            wc.Headers.Add("User-Agent: (WeatherWatcher.exe, admin@station-two.example)")

            ' Get station html using observation URL
            Dim strURL As String = Replace(URL_Observation, STATION_TOKEN, StationID)
            ' An unknown station makes OpenRead throw, which returns False with the message in
            ' ErrMsg.
            Dim ObsStream As Stream = wc.OpenRead(strURL)
            Dim reader As New StreamReader(ObsStream)
            Dim strHTML As String = reader.ReadToEnd()
            ' Close the observation stream before parsing, which may fail
            ObsStream.Close()

            ' Parsing errors thrown by clsObservation are caught below as well. obs is replaced
            ' only when construction succeeds.
            obs = New clsObservation(strHTML)

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    ' ********************************************************************************************
    ' *-------------------------------------------------------- SUBROUTINE/FUNCTION : LoadCountyCodes
    ' *  Loads the source data into Visual Basic
    ' *
    ' *  PARAMS:
    ' *     dt -- datatable by reference
    ' *     ErrMsg -- error message if function returns false
    ' *  RETURNS:
    ' *     Whether datatable structure was created without yack
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  11-05-21  Created from WeatherWatcherTest
    ' *  11-05-21  Tested and Debugged
    ' *            Moved document link here
    ' ********************************************************************************************
    Friend Function LoadCountyCodes(ByRef dt As DataTable, Optional ByRef ErrMsg As String = "") As Boolean

        Try

            Dim _err As String = ""

            ' Initialized datatable for county/state code <-> name xref
            ' https://www.nrcs.usda.gov/wps/portal/nrcs/detailfull/tn/home/?cid=nrcs143_013697 for list of county names & fips
            ' code; accessed 11/05/2021, fully documented under document "US.Gov County FIPS codes and Names"
            dt = New DataTable("CountyCodes")
            If Not AddDataColumn(dt, "State", "State", True, False, "", _err) Then Throw New ApplicationException(_err)
            If Not AddDataColumn(dt, "Type", "Type", True, False, "", _err) Then Throw New ApplicationException(_err)
            If Not AddDataColumn(dt, "Code", "Code", False, True, "", _err) Then Throw New ApplicationException(_err)
            If Not AddDataColumn(dt, "Name", "Name", True, False, "", _err) Then Throw New ApplicationException(_err)
            dt.AcceptChanges()

            ' Import County data from My.Resources
            Dim y() As String
            Dim dr As DataRow
            Dim str As TextReader = New StringReader(My.Resources.CountyCodes)
            ' Lines are split on CR+LF only. A resource with bare LF line ends would come out as
            ' one line, which the loop then skips as the header. A final line break leaves an
            ' empty last entry that the loop still reaches.
            Dim x() As String = Split(str.ReadToEnd, vbCrLf)
            ' The loop starts at 1, so the first line is treated as a header and never loaded.
            Dim lastLine As Integer = x.Length - 1

            ' Populate the data
            For i As Integer = 1 To lastLine

                y = Split(x(i), ",")
                dr = dt.NewRow
                ' ItemArray fills columns by position, so each line's fields must come in the
                ' order State, Type, Code, Name. A field containing a comma shifts the rest, and
                ' more than four fields make the assignment throw.
                dr.ItemArray = y
                dt.Rows.Add(dr)

            Next

            ' Save changes
            dt.AcceptChanges()

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message
            ' We'll get the error and handle it outside of here.
            Return False

        End Try

    End Function

    ' ********************************************************************************************
    ' *------------------------------------------------------- FUNCTIONS: PurgeWhitespace
    ' *  The function takes your original text and returns an altered string where all
    ' *  white space outside of quotes is removed. First, the function turns the "accept
    ' *  character" mode off. The function loops through the original string, character by 
    ' *  character checking for a white space character. If the character is not a white space 
    ' *  character (or the function is in "accept character" mode), then it adds the character 
    ' *  to the return value. Whenever the function encounters a character, it checks to see if
    ' *  it is a double quote character. If it is then the function toggles the "accept 
    ' *  character" logic value from True to False or vice versa. This effectively changes the 
    ' *  conditions in which characters should be recorded or skipped. This function does NOT 
    ' *  actually modify the original string in any way.
    ' *  ?Char.IsWhiteSpace('C')
    ' *    False
    ' *  ?Char.IsWhiteSpace(vbLf)
    ' *    True
    ' * ?PurgeWhitespace(" hello world")
    ' *    "helloworld"
    ' *  ?PurgeWhitespace(" ""hello world""")
    ' *    "\"hello world\""
    ' *  
    ' *  PARAMS:
    ' *     strInput  - the string to have the whitespace purged
    ' *  RETURNS:
    ' *     The string with all unquoted whitespace purged
    ' *  NOTES:
    ' *  
    ' *  CHANGELOG:
    ' *  09-29-20  Created
    ' ********************************************************************************************
    Friend Function PurgeWhitespace(strInput As String) As String

        Dim RetVal As String = ""            ' Safe default return value
        Dim AcceptCharacter As Boolean = False     ' Accepts all chars while True, ignores whitespace while False

        ' Step through the characters of the string, adding them to the
        ' RetVal where appropriate
        For Each C As Char In strInput.ToCharArray

            ' The toggle runs before the test, so both the opening and the closing quote are kept.
            ' The opening one turns accepting on, and the closing one is not whitespace. Every
            ' quote flips the mode, escaped ones included. Example: a "b c" d gives a"b c"d.
            If C = Chr(34) Then AcceptCharacter = Not AcceptCharacter
            If AcceptCharacter OrElse Not Char.IsWhiteSpace(C) Then RetVal &= C

        Next

        Return RetVal

    End Function

    ' ********************************************************************************************
    ' *---------------------------------------------------- SUBROUTINE/FUNCTION : SetupComplete()
    ' *  Checks that the settings stored for use in this program are complete and setup properly
    ' *
    ' *  PARAMS:
    ' *  
    ' *  RETURNS:
    ' *     False if not initialized; True if everything is set up properly
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  01-01-21  Created
    ' ********************************************************************************************
    Friend Function SetupComplete() As Boolean

        ' Station is checked for Nothing before IsEmpty is read on it.
        If IsNothing(Station) Then Return False
        If Station.IsEmpty Then Return False
        If String.IsNullOrEmpty(TemperatureUnit) Then Return False
        ' InitializeUnits must have run first. Before that the unit dictionaries are Nothing and
        ' ContainsKey throws.
        If Not TemperatureUnits.ContainsKey(TemperatureUnit) Then Return False
        If String.IsNullOrEmpty(SpeedUnit) Then Return False
        If Not SpeedUnits.ContainsKey(SpeedUnit) Then Return False
        If String.IsNullOrEmpty(DistanceUnit) Then Return False
        If Not DistanceUnits.ContainsKey(DistanceUnit) Then Return False
        If String.IsNullOrEmpty(PressureUnit) Then Return False
        If Not PressureUnits.ContainsKey(PressureUnit) Then Return False

        ' Success
        Return True

    End Function

    ' ********************************************************************************************
    ' *------------------------------------------------------- FUNCTIONS: WindDirectionToText
    ' *  Returns a wind direction in degrees as a human readable (abbreviated or unabbreviated) 
    ' *  textual compass direction
    ' *
    ' *  PARAMS:
    ' *     _dir  -- a direction in degrees
    ' *     Abbreviated - whether to return an abbreviated text (true) or full text (false) value for wind direction
    ' *  RETURNS:
    ' *     the text value for wind direction
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  03-22-21  Created
    ' *            Originally from my comp2pl1.f script
    ' *            Added parameter for abbreviation (true) vs full length (false)
    ' ********************************************************************************************
    Friend Function WindDirectionToText(_dir As Single, Abbreviated As Boolean) As String

        ' Mod keeps the sign of _dir, so a negative direction matches no case and the result stays
        ' an empty string. 360 and 720 both become 0 and give north.
        Dim retval As String = ""

        If Abbreviated Then

            ' abbreviated text
            Select Case _dir Mod 360

                ' Select Case takes the first case that matches, so a boundary value such as 11.25
                ' falls into the earlier sector (N here). Each sector is 22.5 degrees wide and
                ' centred on its compass point.
                Case 0 To 11.25 : retval = "N"
                Case 11.25 To 33.75 : retval = "NNE"
                Case 33.75 To 56.25 : retval = "NE"
                Case 56.25 To 78.75 : retval = "ENE"
                Case 78.75 To 101.25 : retval = "E"
                Case 101.25 To 123.75 : retval = "ESE"
                Case 123.75 To 146.25 : retval = "SE"
                Case 146.25 To 168.75 : retval = "SSE"
                Case 168.75 To 191.25 : retval = "S"
                Case 191.25 To 213.75 : retval = "SSW"
                Case 213.75 To 236.25 : retval = "SW"
                Case 236.25 To 258.75 : retval = "WSW"
                Case 258.75 To 281.25 : retval = "W"
                Case 281.25 To 303.75 : retval = "WNW"
                Case 303.755 To 326.25 : retval = "NW"
                Case 326.25 To 348.75 : retval = "NNW"
                ' This is the second half of the north sector that begins at 0.
                Case 348.75 To 360 : retval = "N"

            End Select

        Else

            ' Full length text
            Select Case _dir Mod 360

                Case 0 To 11.25 : retval = "north"
                Case 11.25 To 33.75 : retval = "north-northeast"
                Case 33.75 To 56.25 : retval = "northeast"
                Case 56.25 To 78.75 : retval = "east-northeast"
                Case 78.75 To 101.25 : retval = "east"
                Case 101.25 To 123.75 : retval = "east-southeast"
                Case 123.75 To 146.25 : retval = "southeast"
                Case 146.25 To 168.75 : retval = "south-southeast"
                Case 168.75 To 191.25 : retval = "south"
                Case 191.25 To 213.75 : retval = "south-southwest"
                Case 213.75 To 236.25 : retval = "southwest"
                Case 236.25 To 258.75 : retval = "west-southwest"
                Case 258.75 To 281.25 : retval = "west"
                Case 281.25 To 303.75 : retval = "west-northwest"
                Case 303.755 To 326.25 : retval = "northwest"
                Case 326.25 To 348.75 : retval = "north-northwest"
                Case 348.75 To 360 : retval = "north"

            End Select

        End If

        Return retval

    End Function

    ' ********************************************************************************************
    ' *-------------------------------------------------------------- SUBROUTINE: WindowOnScreen
    ' *  Moves a form back onto the primary screen if it lies partly outside of it
    ' *
    ' *  PARAMS:
    ' *     frm  -- the form to be checked
    ' ********************************************************************************************
    Friend Sub WindowOnScreen(ByRef frm As Form)

        ' Only the primary screen's full bounds are used. A form sitting on a secondary monitor is
        ' therefore pulled back onto the primary one.
        If frm.Top < 0 Then
            frm.Top = 0
        ElseIf frm.Bottom > Screen.PrimaryScreen.Bounds.Height Then
            ' Math.Max keeps the top edge at 0 when the form is taller than the screen, so the
            ' title bar stays reachable.
            frm.Top = Math.Max(Screen.PrimaryScreen.Bounds.Height - frm.Height, 0)
        End If

        If frm.Left < 0 Then
            frm.Left = 0
        ElseIf frm.Right > Screen.PrimaryScreen.Bounds.Width Then
            frm.Left = Math.Max(Screen.PrimaryScreen.Bounds.Width - frm.Width, 0)
        End If

    End Sub

#Region "Unit Conversion and Conversion helper routines Functions"

    ' ********************************************************************************************
    ' *------------------------------------------------------------------------- FUNCTION: C to F
    ' *-------------------------------------------------------------------------- FUNCTION: F to C
    ' *  Returns a value (C=celcius; F=fahrenheit) in its converted value (to F or C accordingly)
    ' *
    ' *  PARAMS:
    ' *     DegC or DegF  -- temperature to be converted
    ' *  RETURNS:
    ' *     Corresponding converted value
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  03-18-21  Created
    ' ********************************************************************************************
    Friend Function C_to_F(DegC As Single) As Single

        ' Math
        Return (9 * DegC / 5) + 32

    End Function
    ''' <summary>
    ''' Worked numbers: C_to_F(100) = 180 + 32 = 212, and F_to_C(212) = 5 * 180 / 9 = 100.
    ''' </summary>
    Friend Function F_to_C(DegF As Single) As Single

        ' Math
        Return 5 * (DegF - 32) / 9

    End Function

    ' ********************************************************************************************
    ' *-------------------------------------------------------------------------- FUNCTION: km to mi
    ' *-------------------------------------------------------------------------- FUNCTION: mi to km
    ' *-------------------------------------------------------------------------- FUNCTION: m to mi
    ' *  Returns a distance value converted.
    ' *
    ' *  PARAMS:
    ' *     km/mi  -- distance to be converted
    ' *     m - meters t be converted to miles
    ' *  RETURNS:
    ' *     Corresponding converted value
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  03-18-21  Created
    ' ********************************************************************************************
    Friend Function km_to_mi(km As Single) As Single
        ' Math
        Return km / 1.6
    End Function
    ''' <summary>
    ''' Uses 1.6 km per mile, matching km_to_mi, so 10 mi gives 16 km and converting back returns
    ''' 10.
    ''' </summary>
    Friend Function mi_to_km(mi As Single) As Single
        ' Math
        Return 1.6 * mi
    End Function
    ''' <summary>
    ''' Uses 1600 m per mile, consistent with the 1.6 km above, so 3200 m gives 2 mi.
    ''' </summary>
    Friend Function m_to_mi(m As Single) As Single
        ' Math
        Return m / 1600
    End Function

    ' ********************************************************************************************
    ' *------------------------------------------------------------------------- FUNCTION: pa to atm
    ' *------------------------------------------------------------------------- FUNCTION: pa to inHg
    ' *------------------------------------------------------------------------- FUNCTION: pa to mBar
    ' *------------------------------------------------------------------------- FUNCTION: pa to mmHg
    ' *------------------------------------------------------------------------- FUNCTION: pa to psi
    ' *  Returns a pressure value (Pa) converted to, respectively, atm, inHg, mBar, mmHg, or psi
    ' *  values.
    ' *
    ' *  PARAMS:
    ' *     pa  -- pressure to be converted
    ' *  RETURNS:
    ' *     Corresponding converted value
    ' *  NOTES:  
    ' *
    ' *  CHANGELOG:
    ' *  03-18-21  Created
    ' ********************************************************************************************
    Friend Function pa_to_atm(pa As Single) As Single

        ' Math
        Return 0.00000987 * pa

    End Function

    ''' <summary>
    ''' Worked numbers for 101325 Pa: about 1.0001 atm, 29.92 inHg, 1013.25 mBar, 759.94 mmHg and
    ''' 14.70 psi.
    ''' </summary>
    Friend Function pa_to_inHg(pa As Single) As Single

        ' Math
        Return 0.00029529983071445 * pa

    End Function

    Friend Function pa_to_mBar(pa As Single) As Single

        ' Math
        Return 0.01 * pa

    End Function
    Friend Function pa_to_mmHg(pa As Single) As Single

        ' Math
        Return 0.0075 * pa

    End Function
    Friend Function pa_to_psi(pa As Single) As Single

        ' Math
        Return 0.0001450377 * pa

    End Function

    ' ********************************************************************************************
    ' *------------------------------------------------------------------------- FUNCTION: atm to pa
    ' *------------------------------------------------------------------------- FUNCTION: inHg to pa
    ' *------------------------------------------------------------------------- FUNCTION: mBar to pa
    ' *------------------------------------------------------------------------- FUNCTION: mmHg to pa
    ' *------------------------------------------------------------------------- FUNCTION: psi to pa
    ' *  Returns the other pressure values (atm, inHg, mBar, mmHg, psi) converted to pa values
    ' *
    ' *  PARAMS:
    ' *     other  -- pressure to be converted
    ' *  RETURNS:
    ' *     Corresponding converted value in pa
    ' *  NOTES:
    ' *  Helper functions for pressure to pressure unit conversion   
    ' *
    ' *  CHANGELOG:
    ' *  03-18-21  Created
    ' ********************************************************************************************
    Friend Function atm_to_pa(atm As Single) As Single

        ' Math
        Return atm / 0.00000987

    End Function
    ''' <summary>
    ''' Each *_to_pa divides by the same factor that its pa_to_* partner multiplies by, so a round
    ''' trip returns the input apart from Single rounding.
    ''' </summary>
    Friend Function inHg_to_pa(inch As Single) As Single

        ' Math
        Return inch / 0.00029529983071445

    End Function
    Friend Function mBar_to_pa(mBar As Single) As Single

        ' Math
        Return mBar / 0.01

    End Function
    Friend Function mmHg_to_pa(mmHg As Single) As Single

        ' Math
        Return mmHg / 0.0075

    End Function
    Friend Function psi_to_pa(psi As Single) As Single

        ' Math
        Return psi / 0.0001450377

    End Function

    ' ********************************************************************************************
    ' *-------------------------------------------------------------- SUBROUTINE: InitializeUnits
    ' *  Fills the lists of available temperature, speed, distance and pressure units
    ' ********************************************************************************************
    Friend Sub InitializeUnits()

        ' Fresh dictionaries are built on every call, so calling this again resets the lists
        ' instead of failing on duplicate keys. The DEFAULT_ constants are used as keys, so the
        ' default units always pass SetupComplete.
        TemperatureUnits = New Dictionary(Of String, String)
        TemperatureUnits.Add(DEG_C, "Celcius")
        TemperatureUnits.Add(DEG_F, "Fahrenheit")

        SpeedUnits = New Dictionary(Of String, String)
        SpeedUnits.Add(DEFAULT_SpeedUnit, "Kilometers/Hour")
        SpeedUnits.Add("mph", "Miles/Hour")

        DistanceUnits = New Dictionary(Of String, String)
        DistanceUnits.Add(DEFAULT_DistanceUnit, "Kilometers")
        DistanceUnits.Add("mi", "Miles")

        PressureUnits = New Dictionary(Of String, String)
        PressureUnits.Add(DEFAULT_PressureUnit, "Pascals")
        PressureUnits.Add("inHg", "Inches of Mercury")
        PressureUnits.Add("mmHg", "Millimeters of Mercury")
        PressureUnits.Add("mBar", "Millibars")
        PressureUnits.Add("atm", "Atmospheres")
        PressureUnits.Add("psi", "Pounds per square-inch")

    End Sub

#End Region


#Region "Program Information related Subroutines & Functions"
    ' ********************************************************************************************
    ' *---------------------------------------------------------- SUBROUTINE: InitializeCompanyInfo
    ' *  Loads company information
    ' *
    ' *  PARAMS:
    ' *  RETURNS:
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  09-23-20  Created from FenveVikLib
    ' ********************************************************************************************
    Private Sub InitializeCompanyInformation()

        Dim addr1 As String, addr2 As String, addr3 As String

        ' Read information from My.Application.Info and My.Settings; store in related module variables
        Try

            MyCompany = My.Application.Info.CompanyName

        Catch ex As Exception
            MyCompany = String.Empty
        End Try

        Try
            MyAuthor = My.Settings("Author")
        Catch ex As Exception
            ' Settings.Author is not set
            MyAuthor = String.Empty
        End Try

        Try
            MyPhone = My.Settings("Phone")
        Catch ex As Exception
            ' Settings.Phone is not set
            MyPhone = String.Empty
        End Try

        Try
            MyWeb = My.Settings("WebSite")
        Catch ex As Exception
            ' Settings.WebSite is not set
            MyWeb = String.Empty
        End Try

        Try
            addr1 = My.Settings("Address1")
        Catch ex As Exception
            ' Settings.Address is not set
            addr1 = String.Empty
        End Try

        Try
            addr2 = My.Settings("Address2")
        Catch ex As Exception
            ' Settings.Address is not set
            addr2 = String.Empty
        End Try

        Try
            addr3 = My.Settings("Address3")
        Catch ex As Exception
            ' Settings.Address is not set
            addr3 = String.Empty
        End Try

        ' MyAddress always has at least one entry, which may be empty. Address3 is included only
        ' when Address2 is not empty.
        ReDim MyAddress(0)
        MyAddress(0) = addr1
        If addr2 <> "" Then
            ReDim Preserve MyAddress(1)
            MyAddress(1) = My.Settings("Address2")
            If addr3 <> "" Then
                ReDim Preserve MyAddress(2)
                MyAddress(2) = My.Settings("Address3")
            End If
        End If

    End Sub

    ' ********************************************************************************************
    ' *--------------------------------------------------------- SUBROUTINE: InitializeCopyrightInfo
    ' *  Loads the copyright and last release date information
    ' *
    ' *  PARAMS: none
    ' *  RETURNS:
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  09-23-20  Created from FenveVikLib
    ' ********************************************************************************************
    Private Sub InitializeProgramCopyright()

        Dim strCr As String = String.Empty
        Dim compiledDate As Date

        compiledDate = FileSystem.FileDateTime(System.Windows.Forms.Application.ExecutablePath)
        strCr = My.Application.Info.Copyright

        ' If no copyright information is provided, set the copyright (first release) date to last release date
        If strCr = String.Empty Then
            ' compiledDate is the executable file's last-write time, so copying or rebuilding the
            ' file changes the year used here.
            MyCopyright = "Copyright " & Format(compiledDate, "yyyy")
        ElseIf strCr Like "Copyright*####*" Then
            ' Copyright text already uses "Copyright ####" as the format
            MyCopyright = strCr
        ElseIf strCr Like "####*" Then
            ' Copyright text starts with the year; keep the year only
            MyCopyright = Left(strCr, 4)
        Else
            ' Create the copyright based on the compile date using "Copyright ####" as the format
            MyCopyright = "Copyright " & Format(compiledDate, "yyyy")
        End If

        ' If release date is included in the copyright then extract it (assumes release date is enclosed in parentheses)
        If strCr Like "*(*)" Then
            Dim startPos As Integer = InStr(strCr, "(")
            MyCopyright = Trim(Left(strCr, startPos - 1))
            Dim theDate As String = Mid(strCr, startPos + 1)
            ' Mid took everything after the "(", so dropping the last character removes the ")"
            ' that the Like pattern required at the end.
            theDate = Left(theDate, Len(theDate) - 1)        ' Strip off the trailing parenthesis
            If IsDate(theDate) Then
                MyReleaseDate = Format(CDate(theDate), "MMMM dd, yyyy")
            Else
                MyReleaseDate = Format(compiledDate, "MMMM dd, yyyy")
            End If
        End If

    End Sub

    ' ********************************************************************************************
    ' *---------------------------------------------------------- SUBROUTINE: InitializeProgramName
    ' *  Loads the program Names
    ' *
    ' *  PARAMS: none
    ' *  RETURNS:
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  09-23-20  Created from FenveVikLib
    ' ********************************************************************************************
    Private Sub InitializeProgramName()

        ' Elements of the program's FullName: c:\path\name.ext
        ' Store program title and path information (may be overwritten later)
        MyName = My.Application.Info.AssemblyName

        ' Store Trademark for forming AppDataPath
        MyTrademark = My.Application.Info.Trademark

        MyFullName = System.Windows.Forms.Application.ExecutablePath ' Holds the full path & filename of the program
        MyPath = My.Application.Info.DirectoryPath & "\"

        ' Both data paths end with a backslash, so callers append file names directly. The
        ' registry key has no trailing backslash. A non-empty Trademark adds one folder level to
        ' all three.
        If String.IsNullOrEmpty(MyTrademark) Then
            MyDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & MyName & "\"
            MyCommonDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & MyName & "\"
            MyRegistryKey = "Software\" & MyName
        Else
            MyDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & MyTrademark & "\" & MyName & "\"
            MyCommonDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & MyTrademark & "\" & MyName & "\"
            MyRegistryKey = "Software\" & MyTrademark & "\" & MyName
        End If


        ' Some programs are installed in a shared folder, NEVER use AppPath for data storage. Always use TrademarkPath or CompanyPath

        ' Description and Product Name
        MyDescription = My.Application.Info.Description
        MyProductName = My.Application.Info.ProductName
        MyTitle = My.Application.Info.Title

    End Sub

    ' ********************************************************************************************
    ' *------------------------------------------------------------ SUBROUTINE: InitializeProgramInfo
    ' *  Loads the program copyright, name, version and company information
    ' *
    ' *  PARAMS:
    ' *     NrDots  -- number of version parts passed on to GetProgramVersion
    ' ********************************************************************************************
    Friend Sub InitializeProgramInfo(Optional NrDots As Integer = 2)

        ' These calls do not depend on each other. LogException needs all of them to have run
        ' before it can write a useful entry.
        InitializeProgramCopyright()
        InitializeProgramName()
        MyVersion = GetProgramVersion(NrDots)
        InitializeCompanyInformation()

    End Sub

    ' ********************************************************************************************
    ' *------------------------------------------------------------------------------- FUNCTION: CanOpenFile
    ' *  This function determines if the file specified in the ByVal strFile argument "can be opened"
    ' *  (that is, whether there exists a default program to open the file) or not.  The file
    ' *  names may have embedded spaces.
    ' *
    ' *  ARGS:
    ' *     strFile (string)   - The file name to be tested (must include the path even if it is the same
    ' *                       as the current program directory, e.g. d:\sample.dbf)
    ' *   
    ' *  RETURNS:          
    ' *     The CanOpenFileReturnCodes enumeration:
    ' *       NoError - 0
    ' *       NotFound - 1
    ' *       NoDefault = 2
    ' *       UnknownError = 3
    ' *  
    ' *  NOTES:
    ' *  Must be called with a specific file name, e.g. CanOpenFile("D:\Sample.dbf")
    ' *
    ' *  CHANGELOG:
    ' *  09-18-20  Converted to Visual Basic 2019
    ' *  08-29-21  Set to Friend as used in DisplayDocument Sub
    ' ********************************************************************************************
    Friend Function CanOpenFile(ByVal strFile As String) As enumCanOpenFileReturnCodes
        Dim lpFile As String    ' File to open
        Dim lpDirectory As String ' Directory of current program
        Dim x As Long           ' Associated program response code
        Dim lpResult As New System.Text.StringBuilder(255) ' full name of associated program (if any)

        Try
            ' FindExecutable looks at an existing file, so a missing file is reported as NotFound
            ' before the call is made.
            If Not System.IO.File.Exists(strFile) Then
                Return enumCanOpenFileReturnCodes.NotFound
            End If

            lpFile = strFile
            lpDirectory = vbNullString

            ' Seek associated program
            x = FindExecutable(lpFile, lpDirectory, lpResult)

            ' FindExecutable returns a value above 32 on success and a shell error code otherwise.
            ' Every code below 32 is reported as NoDefault, with no distinction between them.
            If x < 32 Then
                Return enumCanOpenFileReturnCodes.NoDefault
            End If
            Return enumCanOpenFileReturnCodes.NoError
        Catch ex As Exception
            Return enumCanOpenFileReturnCodes.UnknownError
        End Try

    End Function
#End Region

#Region "Executable Related Subroutines & Functions"

    ' ********************************************************************************************
    ' *-------------------------------------------------------------- FUNCTION: GetProgramVersion
    ' *  Returns the main program version 
    ' *
    ' *
    ' *  PARAMS:
    ' *     NrDots  -- returns the major version down to this <__> in x.x.x.x
    ' *  RETURNS:
    ' *     string containing the trimmed version number 
    ' *  NOTES:
    ' *  Returns the full product version if it has fewer parts than requested
    ' *
    ' *  CHANGELOG:
    ' *  09-18-20  Converted to Visual Basic 2019
    ' ********************************************************************************************
    Friend Function GetProgramVersion(Optional NrDots As Integer = 2) As String

        ' Program version number comes from the product version of the application.
        ' Letting NrDots = 2 (default) reflects x.x.x of the x.x.x.x version number.

        Dim strF As String = System.Windows.Forms.Application.ProductVersion
        Dim x, y, z, q As Integer

        x = InStr(strF, ".", CompareMethod.Binary)
        y = InStr(x + 1, strF, ".", CompareMethod.Binary)
        z = InStr(y + 1, strF, ".", CompareMethod.Binary)
        q = InStr(z + 1, strF, ".", CompareMethod.Binary)

        Select Case NrDots
            Case 0
                ' Major Version only (x)
                If x = 0 Then Return strF
                Return Left(strF, x - 1)
            Case 1
                ' Up to minor version (x.x)
                If y = 0 Then Return strF
                Return Left(strF, y - 1)
            Case 2
                ' Up to Dash of Build Version (x.x.x)
                If z = 0 Then Return strF
                Return Left(strF, z - 1)
            Case 3
                ' Up to Dash of Release Version (x.x.x.x)
                If q = 0 Then Return strF
                Return Left(strF, q - 1)
            Case Else
                Return strF
        End Select

    End Function

    ' ********************************************************************************************
    ' *-------------------------------------------------------------------- SUBROUTINE: ExitProgram
    ' *  Closes all open forms and ends the program
    ' *
    ' *  PARAMS:
    ' *     SaveSettings  -- whether settings are to be saved
    ' ********************************************************************************************
    Friend Sub ExitProgram(Optional SaveSettings As Boolean = False)

        ' This flag is set before any form is closed, so code running during the closes below sees
        ' that the program is exiting.
        ExitInProgress = True

        ' Closing a form removes it from OpenForms, so index 0 always refers to the next form
        ' still open.
        Do While System.Windows.Forms.Application.OpenForms.Count > 0
            System.Windows.Forms.Application.OpenForms(0).Close()
        Loop

        If SaveSettings Then
        End If

        End

    End Sub

#End Region

#Region "Registry Interface Subroutines & Functions"
    ' ==================================================================================================================================
    ' This program uses the VB.Net Microsoft.Win32.Registry commands such as:
    '     Registry.GetValue(KeyName, ValueName, DefaultValue)
    '     Registry.SetValue(KeyName, ValueName, KeyValue)
    ' as they deprecate the use of the VB6 DLL calls to the Windows base libraries.
    ' ==================================================================================================================================

    ' ********************************************************************************************
    ' *----------------------------------------------------------- SUBROUTINE: GetRegistryKeyValue
    ' *  Gets the registry key value using the .net Microsoft.Win32 Registry framework.
    ' *  Retrieves the registry key value for the key (ValueName) in the key KeyName in the registry.
    ' *  The default value is returned if the key doesn't exist.
    ' *
    ' *  PARAMS:
    ' *     KeyName  -- path to the key value to be retrieved from the registry
    ' *     ValueName  -- the name of the key value to be retrieved from the registry
    ' *     KeyValue  -- the value stored in the registry at KeyName\ValueName; a string
    ' *     DefaultValue  -- a string which represents the default value to be returned
    ' *                      in case the key value doesn't already exist, 
    ' *                      "<not found>"
    ' *     ErrMsg  -- error message from try-catch loop; empty string if no error encountered.
    ' *  RETURNS:                                                          
    ' *     True if successful; catches error and returns false without crashing if not successful
    ' *  NOTES:
    ' *  
    ' *  CHANGELOG:
    ' *  10/29/2020  Created
    ' *  03-18-21  Converted and re-done for use in CIRAS
    ' *  08-29/21  Set to Friend since used in both Startup and frmMain
    ' *  10-18-22  Modified to use in FenveVikLib 
    ' *  10-18-22  Tested OK; release to production
    ' *  
    ' ********************************************************************************************
    Friend Function GetRegistryKeyValue(KeyName As String, ValueName As String, ByRef KeyValue As String, Optional ByRef DefaultValue As String = "<not found>", Optional ByRef ErrMsg As String = "") As Boolean

        ' KeyName must start with a registry root such as HKEY_CURRENT_USER. Otherwise GetValue
        ' throws, and the catch returns False with an empty KeyValue.
        Try

            ' Read the value; use default if key doesn't exist
            KeyValue = Registry.GetValue(KeyName, ValueName, DefaultValue)
            ' Registry.GetValue returns Nothing when the key itself does not exist. It returns
            ' DefaultValue only when the key exists but the value name does not. Both cases end up
            ' as DefaultValue here.
            If IsNothing(KeyValue) Then KeyValue = DefaultValue

            ' If returned value is DefaultValue means that key didn't exist
            If KeyValue = "<not found>" Then
                ErrMsg = "Key " & Chr(34) & KeyName & "\" & ValueName & Chr(34) & " not found."
                Return False
            Else
                ErrMsg = String.Empty
                Return True
            End If

        Catch ex As Exception

            ' Something else went wrong
            KeyValue = String.Empty
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    ' ********************************************************************************************
    ' *---------------------------------------------------------- SUBROUTINE: SetRegistryKeyValue
    ' *  Sets the registry key value using the .net Microsoft.Win32 Registry framework.  
    ' *
    ' *  PARAMS:
    ' *     KeyName  -- path to the key value to be set
    ' *     ValueName  -- the name of the key value to be set in the registry
    ' *     KeyValue  -- the value to be stored in the registry at KeyName\ValueName; a string
    ' *     ErrMsg  -- Error message from catch loop; empty string if no error encountered
    ' *  RETURNS: 
    ' *     True if successful; catches error and returns false without crashing if not successful
    ' *  NOTES:
    ' *
    ' *  CHANGELOG:
    ' *  10/29/2020  Created
    ' *  03-22-21  Copied from CIRAS
    ' *  10-18-22  Modified to use in FenveVikLib and tested
    ' ********************************************************************************************
    Friend Function SetRegistryKeyValue(KeyName As String, ValueName As String, KeyValue As String, Optional ByRef ErrMsg As String = "") As Boolean

        ' SetValue creates KeyName if it does not exist and stores the text as a string value.
        ' ErrMsg is left as passed when the call succeeds.
        Try

            ' Update value in registry
            Registry.SetValue(KeyName, ValueName, KeyValue)
            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            Return False

        End Try

    End Function

#End Region

#Region "Help Display Subroutines & Functions"

    ' ********************************************************************************************
    ' *----------------------------------------------------------- SUBROUTINE: DisplayDocument
    ' *  Opens a document with its associated program, or tells the user why it can't be opened
    ' *
    ' *  PARAMS:
    ' *     strFileName  -- full path of the document
    ' *     strDescription  -- description of the document used in messages
    ' ********************************************************************************************
    Friend Sub DisplayDocument(strFileName As String, strDescription As String)

        Dim rc As enumCanOpenFileReturnCodes = CanOpenFile(strFileName)

        If rc = enumCanOpenFileReturnCodes.NoError Then
            ' Process.Start with a file path opens the file in the program associated with its
            ' type. CanOpenFile has just confirmed that such a program exists.
            Process.Start(strFileName)
        Else
            Dim msg As String = String.Empty
            Select Case rc
                Case enumCanOpenFileReturnCodes.NoDefault
                    msg = "You must have Adobe Acrobat Reader or similar program installed in order to view the " & strDescription & "!"
                Case enumCanOpenFileReturnCodes.NotFound
                    msg = "Cannot find the " & strDescription & "!"
                Case enumCanOpenFileReturnCodes.UnknownError
                    msg = "An unknown error occurred while tryin to view the " & strDescription & "!"
            End Select
            MsgBox(msg, MsgBoxStyle.Exclamation, "Error Viewing the " & strDescription)
        End If

    End Sub

#End Region

#Region "Exception Handling Subroutines & Functions"

    ' ********************************************************************************************
    ' *------------------------------------------------------------------ SUBROUTINE: LogException
    ' *  Writes the exception details to the program's error log and optionally displays them
    ' *
    ' *  PARAMS:
    ' *     ex  -- the exception to be logged
    ' *     DisplayError  -- whether the details are shown to the user
    ' ********************************************************************************************
    Friend Sub LogException(ex As Exception, Optional DisplayError As Boolean = True)

        Dim msg As String = MyName & " v" & MyVersion & " (" & MyReleaseDate & ") -- " & Format(Now, "yyyy-MM-dd HH:mm:ss (zzz)")
        Dim hdrLen As Integer = msg.Length

        ' hdrLen makes the dash and equals-sign rules match the header's width. The trailing rule
        ' and blank lines separate one entry from the next in the log.
        msg = msg & vbCrLf & StrDup(hdrLen, "-") & vbCrLf & "Source:  " & ex.Source & vbCrLf & "Method:  " & ex.TargetSite.ToString & vbCrLf & "Type:  " & ex.GetType.ToString & vbCrLf & vbCrLf & "Message:  " & ex.Message & vbCrLf & vbCrLf & "StackTrace" & vbCrLf & "----------" & vbCrLf & ex.StackTrace & vbCrLf & vbCrLf & StrDup(hdrLen, "=") & vbCrLf & vbCrLf & vbCrLf

        If Not Directory.Exists(MyDataPath) Then Directory.CreateDirectory(MyDataPath)
        ' WriteAllText with append True adds to the existing log but does not create folders,
        ' which is why the directory is checked first.
        My.Computer.FileSystem.WriteAllText(MyDataPath & MyName & " Error Log.txt", msg, True)

        If DisplayError Then MsgBox(msg, MsgBoxStyle.Information, "ERROR")

    End Sub

#End Region

#End Region

End Module
