Imports System.Globalization
Imports System.Web.Script.Serialization

''' <summary>
''' The latest observation of one station, parsed from the weather service's GeoJSON Feature.
''' Measurements keep the units the service sends (°C, %, degrees, km/h, Pa, m); a value that is
''' not reported is Single.MinValue.
''' </summary>
Public Class clsObservation

    ''' <summary>
    ''' Parses the text received. Text that is not an observation throws.
    ''' </summary>
    Public Sub New(text As String)

        Dim feature As Dictionary(Of String, Object) = New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(text)
        If feature Is Nothing OrElse Not feature.ContainsKey("properties") Then Throw New ApplicationException("The data received is not a weather observation.")
        Dim props As Dictionary(Of String, Object) = feature("properties")

        RawData = text
        TimeStamp = DateTimeOffset.Parse(props("timestamp"), CultureInfo.InvariantCulture).LocalDateTime
        Description = props("textDescription")
        Icon = If(props("icon"), "")
        Temperature = Measurement(props, "temperature")
        DewPoint = Measurement(props, "dewpoint")
        WindChill = Measurement(props, "windChill")
        HeatIndex = Measurement(props, "heatIndex")
        Humidity = Measurement(props, "relativeHumidity")
        WindDirection = Measurement(props, "windDirection")
        WindSpeed = Measurement(props, "windSpeed")
        WindGust = Measurement(props, "windGust")
        Pressure = Measurement(props, "barometricPressure")
        Visibility = Measurement(props, "visibility")

    End Sub

    Public ReadOnly Property TimeStamp As Date
    Public ReadOnly Property Description As String
    Public ReadOnly Property Icon As String
    Public ReadOnly Property RawData As String
    Public ReadOnly Property Temperature As Single
    Public ReadOnly Property DewPoint As Single
    Public ReadOnly Property WindChill As Single
    Public ReadOnly Property HeatIndex As Single
    Public ReadOnly Property Humidity As Single
    Public ReadOnly Property WindDirection As Single
    Public ReadOnly Property WindSpeed As Single
    Public ReadOnly Property WindGust As Single
    Public ReadOnly Property Pressure As Single
    Public ReadOnly Property Visibility As Single

    ' A measurement is an object {"unitCode": ..., "value": ...}; a missing one or a null value
    ' gives Single.MinValue.
    Private Function Measurement(props As Dictionary(Of String, Object), name As String) As Single
        Dim m As Object = Nothing
        If props.TryGetValue(name, m) AndAlso m IsNot Nothing AndAlso m("value") IsNot Nothing Then Return CSng(m("value"))
        Return Single.MinValue
    End Function

End Class
