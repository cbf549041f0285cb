' Stand-in for the game's map names: a small table of real places of the map, each with a position, its
' street, its neighbourhood (as World.GetZoneName gives it) and its region label. A position takes the names
' of the nearest place.
Imports GTA.Math

Namespace GTA

    Friend Module Places
        Private ReadOnly Table As (Position As Vector3, Street As String, Neighborhood As String, Label As String)() = {
            (New Vector3(431, -582, 28), "Sinner St", "Textile City", "TEXTI"),
            (New Vector3(54, -969, 28), "Vespucci Blvd", "Pillbox Hill", "PBOX"),
            (New Vector3(92, -644, 44), "San Andreas Ave", "Pillbox Hill", "PBOX"),
            (New Vector3(159, -1012, 29), "Peaceful St", "Legion Square", "LEGSQU"),
            (New Vector3(265, -1061, 29), "Vespucci Blvd", "Mission Row", "SKID"),
            (New Vector3(262, -1188, 29), "Strawberry Ave", "Strawberry", "STRAW"),
            (New Vector3(-279, -1529, 28), "Strawberry Ave", "Chamberlain Hills", "CHAMH"),
            (New Vector3(-340, -1814, 23), "Davis Ave", "Maze Bank Arena", "STAD"),
            (New Vector3(-13, -1692, 28), "Davis Ave", "Davis", "DAVIS"),
            (New Vector3(436, -1991, 23), "Carson Ave", "Rancho", "RANCHO"),
            (New Vector3(165, -424, 41), "Alta St", "Alta", "ALTA"),
            (New Vector3(253, -174, 58), "Hawick Ave", "Hawick", "HAWICK"),
            (New Vector3(223, -58, 69), "Power St", "Downtown Vinewood", "DTVINE"),
            (New Vector3(102, 243, 107), "Vinewood Blvd", "Downtown Vinewood", "DTVINE"),
            (New Vector3(-118, 263, 96), "Eclipse Blvd", "West Vinewood", "WVINE"),
            (New Vector3(1023, -189, 70), "Vinewood Blvd", "East Vinewood", "EAST_V"),
            (New Vector3(1203, -444, 66), "Mirror Park Blvd", "Mirror Park", "MIRR"),
            (New Vector3(-350, -279, 32), "Boulevard Del Perro", "Burton", "BURTON"),
            (New Vector3(-691, -7, 38), "Portola Dr", "Rockford Hills", "ROCKF"),
            (New Vector3(-1426, 99, 51), "Boulevard Del Perro", "Richman", "RICHM"),
            (New Vector3(-1173, 237, 66), "Eclipse Blvd", "GWC and Golfing Society", "GOLF"),
            (New Vector3(-1494, -138, 51), "Morningwood Blvd", "Morningwood", "MORN"),
            (New Vector3(-1483, -710, 26), "Bay City Ave", "Del Perro", "DELPE"),
            (New Vector3(-2119, -242, 16), "Great Ocean Hwy", "Pacific Bluffs", "PBLUFF"),
            (New Vector3(-1212, -882, 13), "San Andreas Ave", "Vespucci", "VESP"),
            (New Vector3(-1204, -1192, 8), "Palomino Ave", "Vespucci Canals", "VCANA"),
            (New Vector3(-898, -828, 18), "Ginger St", "Little Seoul", "KOREAT"),
            (New Vector3(824, -859, 44), "Popular St", "La Mesa", "LMESA"),
            (New Vector3(914, -1005, 36), "El Rancho Blvd", "Murrieta Heights", "MURRI"),
            (New Vector3(1297, -2021, 45), "El Rancho Blvd", "El Burro Heights", "EBURO"),
            (New Vector3(-1041, -2718, 14), "New Empire Way", "Los Santos International Airport", "AIRP"),
            (New Vector3(745, -2967, 5), "Buccaneer Way", "Terminal", "TERMINA"),
            (New Vector3(-1664, 963, 152), "North Rockford Dr", "Richman Glen", "RGLEN"),
            (New Vector3(-318, 1206, 321), "Galileo Rd", "Vinewood Hills", "CHIL"),
            (New Vector3(-2980, 409, 16), "Great Ocean Hwy", "Banham Canyon", "BANHAMC"),
            (New Vector3(-2355, 3432, 29), "Great Ocean Hwy", "Fort Zancudo", "ARMYB"),
            (New Vector3(1850, 3700, 33), "Marina Dr", "Sandy Shores", "SANDY")
        }

        ''' <summary>
        ''' A position takes the nearest row by straight distance, height included, however far away
        ''' it is, and on a tie the earlier row wins because OrderBy keeps order. The game instead
        ''' reads the street from the road at that spot and the zone from the area containing it.
        ''' </summary>
        Function Nearest(position As Vector3) As (Position As Vector3, Street As String, Neighborhood As String, Label As String)
            Return Table.OrderBy(Function(place) place.Position.DistanceTo(position)).First()
        End Function
    End Module

End Namespace
