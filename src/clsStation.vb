''' <summary>
''' Holds one observation station's state, ID, name, county code and county name, and converts it to
''' and from a pipe-delimited string of these five fields in that order. ToString writes fields in
''' the order ParseStation reads them, so its output rebuilds the station through the string
''' constructor, unless a field contains a pipe. A null or empty string gives a station whose fields
''' are all empty.
''' </summary>
Public Class clsStation

    Public Sub New(stn As String)
        Dim ErrMsg As String = ""
        If String.IsNullOrEmpty(stn) Then
            State = ""
            StationID = ""
            StationName = ""
            CountyCode = ""
            CountyName = ""
        Else
            If Not ParseStation(stn, ErrMsg) Then Throw New ApplicationException("Invalid observation station data string:  " & ErrMsg)
        End If
    End Sub

    Public Sub New(_state As String, _stnid As String, _stnname As String, _cntycode As String, _cntyname As String)
        State = _state
        StationID = _stnid
        StationName = _stnname
        CountyCode = _cntycode
        CountyName = _cntyname
    End Sub

    Public Property State As String
    Public Property CountyCode As String
    Public Property CountyName As String
    Public Property StationID As String
    Public Property StationName As String

    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' StationName is not checked, so a station missing only its name still counts as
            ' non-empty.
            Return String.IsNullOrEmpty(State) OrElse
                   String.IsNullOrEmpty(CountyCode) OrElse
                   String.IsNullOrEmpty(CountyName) OrElse
                   String.IsNullOrEmpty(StationID)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return State & "|" & StationID & "|" & StationName & "|" & CountyCode & "|" & CountyName
    End Function

    Public ReadOnly Property DisplayString() As String
        Get
            Return StationName & " [" & StationID & "]"
        End Get
    End Property

    ' Private Functions
    Private Function ParseStation(stn As String, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            Dim vars() As String = Split(stn, "|")
            ' Exactly five fields are required; "A|B|C|D" yields four and throws, and the message
            ' comes back through ErrMsg for the constructor to wrap.
            If vars.Length = 5 Then
                State = vars(0)
                StationID = vars(1)
                StationName = vars(2)
                CountyCode = vars(3)
                CountyName = vars(4)
            Else
                Throw New ApplicationException("Incorrect number of data values.")
            End If
            Return True
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try
    End Function

End Class
