Imports System.IO
Imports System.Xml.Linq
Imports GTA
Imports GTA.Math
Imports NativeUI
Imports Xunit
Imports RouteCreator = BS_RouteCreator.BS_RouteCreator

''' <summary>One test a job of the script, played through the host example.</summary>
Public Class JobTests
    Inherits ScriptTest

    ''' <summary>
    ''' Typed after goto as X Y Z. PillboxHill1, TheEmissary2 and LegionSquare1 are also the station
    ''' ids expected in the saved route, and PillboxHill1 sits exactly on a Places row, so it reads
    ''' as Vespucci Blvd in Pillbox Hill.
    ''' </summary>
    Private Const PillboxHill1 As String = "54 -969 28"
    Private Const PillboxHill2 As String = "27 -976 28"
    Private Const TheEmissary2 As String = "119 -934 30"
    Private Const LegionSquare1 As String = "159 -1012 29"

    <Fact>
    Public Sub StartBuildsTheMenusAndFirstTickRecordsTheGameFolder()
        ' No tick has run yet, so the item counts checked next come from the constructor alone.
        Dim created As New RouteCreator()
        ' Item counts in order: main, edit, stop type, finishing and canceling menus.
        Assert.Equal({4, 5, 3, 7, 2}, {created.MainMenu, created.EditMenu, created.StationTypeMenu, created.FinishingMenu, created.CancelingMenu}.Select(Function(m) m.MenuItems.Count))
        Assert.Equal("Metro Local", created.MainMenu.MenuItems(0).Text)
        ScriptHost.Start(created)
        ' Start makes a new game and raises one tick; the expected folder is the running
        ' executable's, since the host runs in the game folder.
        Assert.Equal(Path.GetDirectoryName(Process.GetCurrentProcess().MainModule.FileName), created.GameDirectory)
    End Sub

    <Fact>
    Public Sub RouteCarReplacesTheLeftOneAndGettingInOpensTheMainMenu()
        Dim spawn As New Vector3(431, -582, 28)
        Dim leftBehind As Vehicle = World.CreateVehicle("dilettante2", spawn, 0)
        Play("goto 431 -582 28")
        ' Reaching the spawn point deletes the car already there and creates the script's own; the
        ' stub's GetNearbyVehicles skips deleted vehicles, so exactly one car within 3 units
        ' remains.
        Assert.False(Entity.Exists(leftBehind))
        Dim car As Vehicle = Assert.Single(World.GetNearbyVehicles(spawn, 3, "dilettante2"))
        ' The new car faces 261 although the old one faced 0.
        Assert.Equal(261, car.Heading)
        ' enter seats the player in the nearest existing vehicle, the new car, and that tick
        ' prints the main menu.
        Assert.Contains("menu: Route Creator. Choose bus line type:", Play("enter"))
    End Sub

    <Theory>
    <InlineData("Metro Local", "LosSantosBusService2/Routes/Metro Local", "305", "306", 1, 10)>
    <InlineData("Metro Rapid", "LosSantosBusService2/Routes/Metro Rapid", Nothing, "801", 2, 7)>
    <InlineData("Metro Express", "LosSantosBusService2/Routes/Metro Express", "650", "651", 3, 7)>
    <InlineData("Dashound", "Coach2/Routes", "12", "13", 4, 16)>
    Public Sub ServiceTakesTheNextLineNumberAndStartsEditing(service As String, routes As String, taken As String, line As String, lineType As Integer, textureIds As Integer)
        ' With an empty file named after the taken number, the script is expected to give the next
        ' one: 305 gives 306, 650 gives 651 and 12 gives 13, while Metro Rapid writes nothing and
        ' expects 801.
        If taken IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "scripts", routes, taken & ".xml"), "")
        StartRoute(service)
        Assert.Equal(line, Script.line)
        Assert.Equal(lineType, Script.LineType)
        Assert.True(Script.InEditMode)
        Assert.True(Script.EditMenu.Visible)
        ' The list at item 5 of the finishing menu has as many entries as the service sets: 10, 7,
        ' 7 or 16.
        Assert.Equal(textureIds, CType(Script.FinishingMenu.MenuItems(5), UIMenuListItem).Items.Count)
    End Sub

    <Fact>
    Public Sub NearbyStopsGetBlipsAndFarOnesLoseThem()
        StartRoute("Metro Local")
        Dim shown As String = Play("goto " & PillboxHill1, "tick")
        ' Three known stops lie near PillboxHill1, and each gets a blip of colour 39.
        Assert.Equal(3, Script.NearbyStations.Count)
        Assert.All(Script.NearbyStationsBlips, Sub(b)
                                                   Assert.True(Blip.Exists(b))
                                                   Assert.Equal(39, CInt(b.Color))
                                               End Sub)
        ' In the stub, street and neighbourhood come from the Places row at (54, -969, 28).
        Assert.Contains("text: Street name:       Vespucci Blvd", shown)
        Assert.Contains("text: Neighborhood name:       Pillbox Hill", shown)
        ' The marker stands one unit below the stop: z 28 becomes 27.
        Assert.Contains("marker: VerticalCylinder at (54, -969, 27)", shown)
        Play("goto 431 -582 28")
        ' Textile City is about 540 units away, so the list empties and every blip still held no
        ' longer exists.
        Assert.Empty(Script.NearbyStations)
        Assert.DoesNotContain(Script.NearbyStationsBlips, Function(b) Blip.Exists(b))
    End Sub

    <Fact>
    Public Sub InfoPanelNamesTheStopThePlayerStandsAt()
        StartRoute("Metro Local")
        Dim shown As String = Play("goto -279 -1529 28", "tick")
        ' Standing on the stop prints the heading and the stop's name as two consecutive text
        ' lines.
        Assert.Contains("text: Current bus stop:" & vbLf & "text: BJ Smith" & vbLf, shown)
        ' Moving 9 units along Y, from -1529 to -1520, makes both lines disappear, so the panel's
        ' range is under 9 units.
        shown = Play("goto -279 -1520 28", "tick")
        Assert.DoesNotContain("Current bus stop:", shown)
        Assert.DoesNotContain("BJ Smith", shown)
    End Sub

    <Fact>
    Public Sub CurrentStopIsAddedAsEachStopType()
        StartRoute("Metro Local")
        AddStop(PillboxHill1, "Boarding stop")
        AddStop(PillboxHill2, "Terminal and boarding stop")
        AddStop(TheEmissary2, "Boarding stop")
        AddStop(LegionSquare1, "Terminal stop")
        ' A terminal and boarding stop is added twice, so four stops give five positions, with
        ' PillboxHill2 at indexes 1 and 2.
        Assert.Equal({New Vector3(54, -969, 28), New Vector3(27, -976, 28), New Vector3(27, -976, 28), New Vector3(119, -934, 30), New Vector3(159, -1012, 29)}, Script.AddedStations)
        ' There is one blip per distinct stop, coloured in the order added.
        Assert.Equal({69, 38, 46, 49}, Script.AddedStationsBlips.Select(Function(b) CInt(b.Color)))
        ' TerminalStationIndex1 is the first copy of PillboxHill2 and TerminalStationIndex2 is
        ' LegionSquare1; the second terminal opens the finishing menu.
        Assert.Equal({1, 4, 2}, {Script.TerminalStationIndex1, Script.TerminalStationIndex2, Script.TerminalsAdded})
        Assert.True(Script.FinishingMenu.Visible)
    End Sub

    <Fact>
    Public Sub NewStopTakesTheTypedNamePositionAndHeading()
        StartRoute("Metro Local")
        ' The fourth number, 90, is the heading the new stop takes.
        Play("goto 100 -950 29 90")
        Choose("Add new bus stop")
        Choose("Boarding stop", "Corner Stop")
        ' The first new stop fills slot 1, CustomStation1, and the next free slot moves to 2.
        Assert.Equal(New Vector3(100, -950, 29), Script.CustomStation1)
        Assert.Equal(New Vector3(100, -950, 29), Script.AddedStations.Single())
        Assert.Equal("Corner Stop", Script.AddedCustomStationsNames.Single())
        Assert.Equal(90, Script.AddedCustomStationsHeadings.Single())
        Assert.Equal(2, Script.NextCustomStationIndex)
    End Sub

    <Fact>
    Public Sub UndoRemovesTheLastStopAndItsTerminal()
        StartRoute("Metro Local")
        AddStop(PillboxHill1, "Boarding stop")
        AddStop(TheEmissary2, "Terminal stop")
        Dim before As List(Of Blip) = Script.AddedStationsBlips.ToList()
        Choose("Undo last bus stop")
        Assert.Equal({New Vector3(54, -969, 28)}, Script.AddedStations)
        ' Undoing the terminal stop sets TerminalsAdded and TerminalStationIndex1 back to 0, with
        ' one stop left.
        Assert.Equal({0, 0, 1}, {Script.TerminalsAdded, Script.TerminalStationIndex1, Script.NextStationIndex})
        Assert.DoesNotContain(before, Function(b) Blip.Exists(b))
        ' None of the earlier blips exists, yet one of colour 69 remains, so undo removes every
        ' stop blip and makes the remaining one anew.
        Assert.Equal(69, CInt(Assert.Single(Script.AddedStationsBlips).Color))

        AddStop(TheEmissary2, "Boarding stop")
        AddStop(PillboxHill1, "Boarding stop")
        Choose("Undo last bus stop")
        ' Only the last stop goes, even though it repeats an earlier position.
        Assert.Equal({New Vector3(54, -969, 28), New Vector3(119, -934, 30)}, Script.AddedStations)

        ' A new stop frees its slot, name and heading once its last copy is undone.
        Play("goto 100 -950 29 90")
        Choose("Add new bus stop")
        Choose("Terminal and boarding stop", "Corner Stop")
        ' Terminal and boarding took the list from 2 to 4 stops; this undo leaves 3, so slot 2
        ' stays taken and the name is kept.
        Choose("Undo last bus stop")
        Assert.Equal({2, 1}, {Script.NextCustomStationIndex, Script.AddedCustomStationsNames.Count})
        ' The second undo removes the last copy, bringing the list back to 2 and freeing slot 1.
        Choose("Undo last bus stop")
        Assert.Equal(2, Script.AddedStations.Count)
        Assert.Equal(1, Script.NextCustomStationIndex)
        Assert.Empty(Script.AddedCustomStationsNames)
        Assert.Empty(Script.AddedCustomStationsHeadings)
    End Sub

    <Fact>
    Public Sub FinishingOptionsSetTheRouteSettings()
        StartRoute("Metro Rapid")
        AddStop(PillboxHill1, "Boarding stop")
        AddStop(TheEmissary2, "Terminal stop")
        AddStop(LegionSquare1, "Terminal stop")
        Choose("[ ] Use custom bus model")
        Assert.True(Script.IsCustomBusModel)
        ' Checking custom bus model grows the list from Metro Rapid's 7 entries to 10.
        Assert.Equal(10, CType(Script.FinishingMenu.MenuItems(5), UIMenuListItem).Items.Count)
        Choose("Type bus model name", "coach")
        ' With automatic numbering unchecked, LineString keeps the line the script chose, 801.
        Choose("[x] Automatically set line number")
        Assert.Equal("801", Script.LineString)
        Choose("Type line number", "R801express")
        Choose("[ ] Custom LCD sign")
        Play("down", "right")
        ' R801express is kept only as its first six characters, R801ex, and stepping the list item
        ' once gives CustomLCDID 2.
        Assert.Equal({"coach", "R801ex", "2"}, {Script.BusModel, Script.LineString, Script.CustomLCDID})
        Assert.True(Script.IsCustomLineString)
        Assert.True(Script.IsCustomLCD)
    End Sub

    <Fact>
    Public Sub ConfirmWritesTheRouteFile()
        StartRoute("Metro Local")
        AddStop(PillboxHill1, "Boarding stop")
        Play("goto 100 -950 29 90")
        Choose("Add new bus stop")
        Choose("Boarding stop", "Corner Stop")
        AddStop(TheEmissary2, "Terminal stop")
        AddStop(LegionSquare1, "Terminal stop")
        ' Confirm asks for the route description, and the save is reported by a notification.
        Assert.Contains("notify: ~g~Route saved.", Choose("Confirm", "Downtown loop"))

        Dim route As XElement = XDocument.Load(Path.Combine(Folder, "scripts/LosSantosBusService2/Routes/Metro Local/301.xml")).Root
        ' Terminal indexes count from 0 over the saved stops: TheEmissary2 is third (2) and
        ' LegionSquare1 fourth (3).
        Assert.Equal({"301", "False", "bus", "Downtown loop", "2", "3"}, {"Line", "IsCustomBusModel", "BusModel", "Description", "TerminalStationIndex1", "TerminalStationIndex2"}.Select(Function(n) route.Element(n).Value))
        Dim custom As XElement = route.Element("CustomStations").Element("CustomStation1")
        Assert.Equal("Corner Stop", custom.Element("StationName").Value)
        Assert.Equal({"100", "-950", "29"}, custom.Element("StationPosition").Elements().Select(Function(e) e.Value))
        Assert.Equal("90", custom.Element("StationHeading").Value)
        ' Known stops are saved by id and the new stop as CustomStation1, in the order added.
        Assert.Equal({"PillboxHill1", "CustomStation1", "TheEmissary2", "LegionSquare1"}, route.Element("StationSerie").Elements().Select(Function(e) e.Element("Station").Value))
        ' Saving ends edit mode and empties the stop list.
        Assert.False(Script.InEditMode)
        Assert.Empty(Script.AddedStations)
    End Sub

    <Fact>
    Public Sub CancelAsksAndYesWipesTheRoute()
        StartRoute("Metro Local")
        AddStop(PillboxHill1, "Boarding stop")
        Choose("Cancel editing")
        Choose("No")
        ' No returns to the edit menu and keeps the stop.
        Assert.True(Script.EditMenu.Visible)
        Assert.Single(Script.AddedStations)
        Choose("Cancel editing")
        Assert.Contains("notify: Route creation canceled.", Choose("Yes"))
        Assert.False(Script.InEditMode)
        Assert.Empty(Script.AddedStations)
        ' Yes also resets line to an empty string.
        Assert.Equal("", Script.line)
    End Sub

    <Fact>
    Public Sub KeyLReopensTheClosedEditMenu()
        Play("goto 431 -582 28", "enter", "key L")
        ' Key L shows no edit menu before a route is started.
        Assert.False(Script.EditMenu.Visible)
        Choose("Metro Local")
        ' back hides the edit menu, and the same tick shows the help text on reopening it.
        Assert.Contains("help: Press L to open editing menu.", Play("back"))
        Assert.False(Script.EditMenu.Visible)
        ' The vbLf ends the match at the subtitle, so it is the edit menu, not the main menu's
        ' longer subtitle.
        Assert.Contains("menu: Route Creator" & vbLf, Play("key L"))
        Assert.True(Script.EditMenu.Visible)
    End Sub

    <Fact>
    Public Sub AbortRemovesEveryBlip()
        StartRoute("Metro Local")
        AddStop(PillboxHill1, "Boarding stop")
        Dim blips As List(Of Blip) = Script.AllBlips.ToList()
        ' More than one blip after a single stop means the check covers blips besides that stop's.
        Assert.True(blips.Count > 1)
        Script.Abort()
        Assert.DoesNotContain(blips, Function(b) Blip.Exists(b))
    End Sub

    <Fact>
    Public Sub LocationStringNamesStreetNeighborhoodDistrictAndRegion()
        Play("goto " & PillboxHill1)
        ' The stub gives only street, neighbourhood and label, so the district line comes from the
        ' script; lines are joined with vbCrLf.
        Assert.Equal("Vespucci Blvd" & vbCrLf & "Neighborhood: Pillbox Hill" & vbCrLf & "District: Downtown Los Santos" & vbCrLf & "Region: PBOX", RouteCreator.GetPlayerLocationString())
        Play("goto -691 -7 38")
        Assert.Equal("Portola Dr" & vbCrLf & "Neighborhood: Rockford Hills" & vbCrLf & "District: West Los Santos" & vbCrLf & "Region: ROCKF", RouteCreator.GetPlayerLocationString())
        Play("goto 1850 3700 33")
        ' Sandy Shores gets no district and reads Unknown District.
        Assert.Contains("District: Unknown District", RouteCreator.GetPlayerLocationString())
    End Sub

    <Fact>
    Public Sub DefaultPropertyReadsAndWritesTheNumberedStop()
        Dim position As New Vector3(1, 2, 3)
        ' The default property reads and writes the numbered CustomStation fields, here 7 and 150.
        Script(7) = position
        Assert.Equal(position, Script.CustomStation7)
        Assert.Equal(position, Script(7))
        Script(150) = position
        Assert.Equal(position, Script.CustomStation150)
        ' An unset slot reads as (0, 0, 0), the default of the Vector3 structure.
        Assert.Equal(New Vector3(0, 0, 0), Script.CustomStation6)
    End Sub
End Class
