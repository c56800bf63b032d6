' Stand-in for MapPoint, which can't be had here: only the members that frmCalc calls.
' The open map is the CSV file named by the environment variable MAPPOINT_MAP, with the header
' DataSet,Name,Latitude,Longitude,Address and a pushpin a row; routes are computed from the
' coordinates of their waypoints.
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.FileIO

Namespace MapPoint

    Public Enum GeoDataMapType
        geoDataMapTypePushpin
        geoDataMapTypeMultipleSymbol
    End Enum

    Public Enum GeoMapStyle
        geoMapStyleRoad
    End Enum

    Public Enum GeoUnits
        geoDistMiles
    End Enum

    Public Class Application
        Public UserControl As Boolean
        Public Visible As Boolean = True
        Public ReadOnly Left As Integer = 0
        Public ReadOnly Top As Integer = 0
        Public ReadOnly Units As GeoUnits = GeoUnits.geoDistMiles
        Public ReadOnly ActiveMap As New Map(Environment.GetEnvironmentVariable("MAPPOINT_MAP"))

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property DefaultFilePath As String
            Get
                Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            End Get
        End Property

        ''' <summary>
        ''' Does nothing in this stub, whereas MapPoint's Activate brings its window to the front.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    Public Class Map
        Public MapStyle As GeoMapStyle
        Public Altitude As Double
        Public ReadOnly DataSets As New DataSets
        Public ReadOnly ActiveRoute As New Route

        ' Rows with the same DataSet form one data set, in the order of first appearance; a row
        ' without coordinates is unmatched, and an empty Address gives no StreetAddress.
        Friend Sub New(ByVal mapFile As String)
            If String.IsNullOrEmpty(mapFile) Then Return
            Using parser As New TextFieldParser(mapFile)
                parser.SetDelimiters(",")
                parser.ReadFields()
                While Not parser.EndOfData
                    Dim fields() As String = parser.ReadFields()
                    Dim pin As New Pushpin With {.Name = fields(1)}
                    If fields(2) <> String.Empty And fields(3) <> String.Empty Then
                        pin.Location = New Location With {.Latitude = Double.Parse(fields(2), Globalization.CultureInfo.InvariantCulture), .Longitude = Double.Parse(fields(3), Globalization.CultureInfo.InvariantCulture)}
                        If fields(4) <> String.Empty Then
                            pin.Location.StreetAddress = New StreetAddress With {.Value = fields(4)}
                        End If
                    End If
                    DataSets.Named(fields(0)).Pushpins.Add(pin)
                End While
            End Using
        End Sub
    End Class

    Public Class DataSets
        Implements IEnumerable

        Private ReadOnly Items As New List(Of DataSet)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' Looks up a data set by name only, unlike MapPoint, whose Item also takes a numeric
        ''' index.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As DataSet
            Get
                Return Items.Find(Function(d) d.Name = CStr(Index))
            End Get
        End Property

        Friend Function Named(ByVal name As String) As DataSet
            If Item(name) Is Nothing Then
                Items.Add(New DataSet With {.Name = name})
            End If
            Return Item(name)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class DataSet
        Public Name As String
        Public ReadOnly DataMapType As GeoDataMapType = GeoDataMapType.geoDataMapTypePushpin
        Friend ReadOnly Pushpins As New List(Of Pushpin)

        Public Function QueryAllRecords() As Recordset
            Return New Recordset(Pushpins)
        End Function
    End Class

    Public Class Recordset
        Private ReadOnly Records As List(Of Pushpin)
        Private Position As Integer

        Friend Sub New(ByVal pins As List(Of Pushpin))
            Records = pins
        End Sub

        Public Sub MoveFirst()
            Position = 0
        End Sub

        Public Sub MoveNext()
            Position += 1
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return Position >= Records.Count
            End Get
        End Property

        Public ReadOnly Property Pushpin As Pushpin
            Get
                Return Records(Position)
            End Get
        End Property

        Public ReadOnly Property IsMatched As Boolean
            Get
                Return Pushpin.Location IsNot Nothing
            End Get
        End Property
    End Class

    Public Class Pushpin
        Public Name As String
        Public Location As Location
    End Class

    Public Class Location
        Friend Latitude, Longitude As Double
        Public StreetAddress As StreetAddress
    End Class

    Public Class StreetAddress
        Public Value As String
    End Class

    Public Class Waypoints
        Inherits List(Of Location)

        ''' <summary>
        ''' The name is ignored in this stub, whereas MapPoint gives the added waypoint that name.
        ''' </summary>
        Public Overloads Sub Add(ByVal SpotOrLocation As Location, ByVal Name As String)
            MyBase.Add(SpotOrLocation)
        End Sub
    End Class

    Public Class Route
        Public Const EarthRadiusMiles As Double = 3958.8
        Public Const AverageSpeedMph As Double = 50
        Public Const TripAllowanceHours As Double = 0.5
        Public Const CostPerMile As Double = 0.5

        Public ReadOnly Waypoints As New Waypoints
        Public Distance, DrivingTime, TripTime, Cost As Double

        Public Sub Clear()
            Waypoints.Clear()
        End Sub

        ' Distance in miles along the great circles between the waypoints; times in days.
        Public Sub Calculate()
            If Waypoints.Count < 2 Then
                Throw New InvalidOperationException("A route needs at least two waypoints.")
            End If
            Distance = 0
            For i As Integer = 1 To Waypoints.Count - 1
                Distance += GreatCircle(Waypoints(i - 1), Waypoints(i))
            Next
            ' MapPoint routes along roads using its own speed and cost settings; here the time is
            ' straight-line miles at a fixed 50 mph, the trip adds a flat half hour, and the cost
            ' is 0.5 a mile.
            DrivingTime = Distance / AverageSpeedMph / 24
            TripTime = DrivingTime + TripAllowanceHours / 24
            Cost = Distance * CostPerMile
        End Sub

        Private Shared Function GreatCircle(ByVal a As Location, ByVal b As Location) As Double
            Dim rad As Double = Math.PI / 180
            Dim h As Double = Math.Sin((b.Latitude - a.Latitude) * rad / 2) ^ 2 _
                + Math.Cos(a.Latitude * rad) * Math.Cos(b.Latitude * rad) * Math.Sin((b.Longitude - a.Longitude) * rad / 2) ^ 2
            Return 2 * EarthRadiusMiles * Math.Asin(Math.Sqrt(h))
        End Function
    End Class

End Namespace
