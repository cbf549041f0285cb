Imports GTA
Imports GTA.Math

Partial Public Class BS_RouteCreator
    Inherits Script

    ''' <summary>
    ''' Keyed by the neighborhood string from World.GetZoneName, not the region label; names with no
    ''' entry show as Unknown District.
    ''' </summary>
    Private Shared ReadOnly NeighborhoodToDistrict As New Dictionary(Of String, String) From {
        {"Downtown", "Downtown Los Santos"},
        {"Pillbox Hill", "Downtown Los Santos"},
        {"Mission Row", "Downtown Los Santos"},
        {"Legion Square", "Downtown Los Santos"},
        {"Textile City", "Downtown Los Santos"},
        {"Strawberry", "South Los Santos"},
        {"Davis", "South Los Santos"},
        {"Chamberlain Hills", "South Los Santos"},
        {"Rancho", "South Los Santos"},
        {"Maze Bank Arena", "South Los Santos"},
        {"La Mesa", "East Los Santos"},
        {"Murrieta Heights", "East Los Santos"},
        {"El Burro Heights", "East Los Santos"},
        {"Cypress Flats", "East Los Santos"},
        {"Alta", "Vinewood"},
        {"Hawick", "Vinewood"},
        {"Downtown Vinewood", "Vinewood"},
        {"West Vinewood", "Vinewood"},
        {"East Vinewood", "Vinewood"},
        {"Vinewood", "Vinewood"},
        {"Mirror Park", "Vinewood"},
        {"Vinewood Hills", "Vinewood"},
        {"Burton", "West Los Santos"},
        {"Rockford Hills", "West Los Santos"},
        {"Richman", "West Los Santos"},
        {"Richman Glen", "West Los Santos"},
        {"Morningwood", "West Los Santos"},
        {"GWC and Golfing Society", "West Los Santos"},
        {"Del Perro", "West Los Santos"},
        {"Pacific Bluffs", "West Los Santos"},
        {"Vespucci", "Vespucci"},
        {"Vespucci Canals", "Vespucci"},
        {"Vespucci Beach", "Vespucci"},
        {"Del Perro Beach", "Vespucci"},
        {"Little Seoul", "Vespucci"},
        {"La Puerta", "Vespucci"},
        {"Puerto Del Sol", "Vespucci"},
        {"Los Santos International Airport", "Port of Los Santos"},
        {"Terminal", "Port of Los Santos"},
        {"Elysian Island", "Port of Los Santos"},
        {"Banning", "Port of Los Santos"},
        {"Banham Canyon", "Los Santos County"},
        {"Chumash", "Los Santos County"},
        {"Fort Zancudo", "Blaine County"}
    }

    Public Shared Function GetPlayerLocationString() As String
        Dim pos As Vector3 = Game.Player.Character.Position
        Dim street As String = World.GetStreetName(pos)
        Dim neighborhood As String = World.GetZoneName(pos)
        Dim regionLabel As String = World.GetZoneNameLabel(pos)

        ' Get district from map, fallback to unknown
        Dim district As String = If(NeighborhoodToDistrict.ContainsKey(neighborhood), NeighborhoodToDistrict(neighborhood), "Unknown District")

        ' The street line has no prefix, and all four lines are joined with vbCrLf.
        Dim result As String = street
        result = result & vbCrLf & "Neighborhood: " & neighborhood
        result = result & vbCrLf & "District: " & district
        result = result & vbCrLf & "Region: " & regionLabel
        Return result
    End Function

    ''' <summary>
    ''' The name of the field that holds this position, as the route file refers to stops: an installed
    ''' stop such as BJSmith1, or the CustomStationN slot of a new stop. The first Vector3 field in
    ''' declaration order whose value equals the position is taken.
    ''' </summary>
    Public Function StationVariableName(ByVal station As Vector3) As String
        For Each field As Reflection.FieldInfo In GetType(BS_RouteCreator).GetFields().OrderBy(Function(f) f.MetadataToken)
            If field.FieldType Is GetType(Vector3) AndAlso CType(field.GetValue(Me), Vector3) = station Then
                Return field.Name
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The readable name of a stop, from the name of its field: words split where a capital starts a
    ''' new word and the trailing number dropped, so BJSmith1 reads "BJ Smith".
    ''' </summary>
    Public Function StationName(ByVal station As Vector3) As String
        Dim name As String = StationVariableName(station).TrimEnd("0123456789".ToCharArray())
        Return System.Text.RegularExpressions.Regex.Replace(name, "(?<=[a-z])(?=[A-Z])|(?<=[A-Z])(?=[A-Z][a-z])", " ")
    End Function
End Class
