' Runs the route editor once per game tick. The Tick handler loads settings on the first tick
' only. On every later tick it processes the NativeUI menus, keeps the editor's vehicle in the
' world and updates which installed stops are near the player. It then mirrors those stops as map
' blips, draws the info panel and draws ground markers. These steps share class state such as
' InEditMode, MenuID, NextStationIndex, TerminalsAdded, LineType and the station and blip lists,
' and each step reads what earlier steps wrote in the same tick. A key handler opens the edit
' menu, and an abort handler removes the blips gathered in AllBlips.
Imports GTA
Imports GTA.Math
Imports GTA.Native
Imports System.IO
Imports NativeUI

Partial Public Class BS_RouteCreator
    Inherits Script
    ''' <summary>
    ''' Menu pool whose ProcessMenus call in Update draws the menus and handles their input each
    ''' tick.
    ''' </summary>
    Public _menuPool As NativeUI.MenuPool
    ''' <summary>
    ''' Vehicle the player enters to reach the main menu; MenusProcessor creates it again whenever
    ''' it no longer exists.
    ''' </summary>
    Public LSTCar As Vehicle
    ''' <summary>
    ''' Reused by UIDisplay for each background box; a new rectangle is built and drawn every frame.
    ''' </summary>
    Public Rect As UIRectangle

    ''' <summary>
    ''' Handles menu visibility and the enabled look of the menu items. Each item's text switches
    ''' between a plain label and the same label with the ~c~ prefix, which marks the action as
    ''' unavailable. Every check compares before it assigns, so the text is written only when it
    ''' must change. The limits used here are a maximum of 50 stops and exactly 2 terminals.
    ''' </summary>
    Public Sub MenusProcessor()
        If Entity.Exists(LSTCar) Then
            ' Opens the main menu only on the first tick the player is in the car after being on
            ' foot, and only outside edit mode. PlayerWasOnFoot is what makes this happen on entry
            ' rather than on every tick spent seated.
            If Game.Player.Character.IsInVehicle(LSTCar) And InEditMode = False And PlayerWasOnFoot = True And MainMenu.Visible = False Then
                MainMenu.Visible = True
            End If
            ' Sets the on-foot flag when the player is outside the car and the menu is closed, so
            ' that the next entry can open the menu again.
            If Game.Player.Character.IsInVehicle(LSTCar) = False And InEditMode = False And PlayerWasOnFoot = False And MainMenu.Visible = False Then
                PlayerWasOnFoot = True
            End If
            ' MenuID records which submenu was last opened: 2 is the station type menu, 3 the
            ' finishing menu and 4 the canceling menu. When that submenu closes, the edit menu
            ' reopens and MenuID goes back to 1.
            If InEditMode = True Then
                If MenuID = 1 And EditMenu.Visible = False Then
                    ' With MenuID 1 and the edit menu closed, the player is prompted to press the
                    ' key that the Pressed handler watches.
                    DisplayHelpTextThisFrame("Press L to open editing menu.")
                End If
                If MenuID = 2 And StationTypeMenu.Visible = False Then
                    EditMenu.Visible = True
                    MenuID = 1
                End If
                If MenuID = 3 And FinishingMenu.Visible = False Then
                    EditMenu.Visible = True
                    MenuID = 1
                End If
                If MenuID = 4 And CancelingMenu.Visible = False Then
                    EditMenu.Visible = True
                    MenuID = 1
                End If
            End If
        Else
            ' The car is missing, so any vehicles of the same model within 3 units of the spawn
            ' point are deleted before a new one is created there with heading 261. Without this,
            ' copies could pile up at that spot.
            Dim LSTsaved As Vehicle() = World.GetNearbyVehicles(New Vector3(431, -582, 28), 3, "dilettante2")
            For Each LSTC As Vehicle In LSTsaved
                If Entity.Exists(LSTC) Then
                    LSTC.Delete()
                End If
            Next
            LSTCar = World.CreateVehicle("dilettante2", New Vector3(431, -582, 28), 261)
        End If
        ' The checks below work out whether the player is within CurrentStationRadius of any
        ' nearby installed stop. That result decides whether the "current stop" actions are
        ' enabled.
        If InEditMode = True Then
            Dim PlayerIsNearByStation As Boolean = False
            If NearbyStations IsNot Nothing Then
                For Each NearbyStation As Vector3 In NearbyStations
                    If Game.Player.Character.Position.DistanceTo(NearbyStation) <= CurrentStationRadius Then
                        PlayerIsNearByStation = True
                    End If
                Next
            End If
            ' Adding the current stop needs three things: a nearby installed stop,
            ' NextStationIndex at most 50 and fewer than 2 terminals. Adding a new stop at any
            ' location drops the nearby-stop requirement.
            If PlayerIsNearByStation = True And NextStationIndex <= 50 And TerminalsAdded < 2 Then
                If EditMenu.MenuItems(0).Text <> "Add current bus stop" Then
                    EditMenu.MenuItems(0).Text = "Add current bus stop"
                End If
            Else
                If EditMenu.MenuItems(0).Text <> "~c~Add current bus stop" Then
                    EditMenu.MenuItems(0).Text = "~c~Add current bus stop"
                End If
            End If

            If NextStationIndex <= 50 And TerminalsAdded < 2 Then
                If EditMenu.MenuItems(1).Text <> "Add new bus stop" Then
                    EditMenu.MenuItems(1).Text = "Add new bus stop"
                End If
            Else
                If EditMenu.MenuItems(1).Text <> "~c~Add new bus stop" Then
                    EditMenu.MenuItems(1).Text = "~c~Add new bus stop"
                End If
            End If

            ' Undo is enabled once at least one stop has been added.
            If NextStationIndex > 0 Then
                If EditMenu.MenuItems(2).Text <> "Undo last bus stop" Then
                    EditMenu.MenuItems(2).Text = "Undo last bus stop"
                End If
            Else
                If EditMenu.MenuItems(2).Text <> "~c~Undo last bus stop" Then
                    EditMenu.MenuItems(2).Text = "~c~Undo last bus stop"
                End If
            End If

            ' Finishing is enabled only when both terminals have been placed.
            If TerminalsAdded = 2 Then
                If EditMenu.MenuItems(3).Text <> "Finish editing" Then
                    EditMenu.MenuItems(3).Text = "Finish editing"
                End If
            Else
                If EditMenu.MenuItems(3).Text <> "~c~Finish editing" Then
                    EditMenu.MenuItems(3).Text = "~c~Finish editing"
                End If
            End If

            ' A boarding stop is allowed in two cases. In the first, the player is near an
            ' installed stop, is not adding a custom stop and the index is under the limit for the
            ' current terminal count: under 25 with no terminal yet, under 50 after the first. For
            ' example, index 30 with 0 terminals greys the item, and the same index with 1
            ' terminal enables it. In the second case, the player is adding a custom stop and the
            ' general caps hold.
            If PlayerIsNearByStation = True And IsAddingCustomStation = False And (TerminalsAdded = 0 And NextStationIndex < 25 Or (TerminalsAdded = 1 And NextStationIndex < 50)) Then
                If StationTypeMenu.MenuItems(0).Text <> "Boarding stop" Then
                    StationTypeMenu.MenuItems(0).Text = "Boarding stop"
                End If
            ElseIf NextStationIndex <= 50 And IsAddingCustomStation = True And TerminalsAdded < 2 Then
                If StationTypeMenu.MenuItems(0).Text <> "Boarding stop" Then
                    StationTypeMenu.MenuItems(0).Text = "Boarding stop"
                End If
            Else
                If StationTypeMenu.MenuItems(0).Text <> "~c~Boarding stop" Then
                    StationTypeMenu.MenuItems(0).Text = "~c~Boarding stop"
                End If
            End If

            ' A terminal stop is never allowed as the first stop (NextStationIndex must be above
            ' 0), and never once 2 terminals exist.
            If PlayerIsNearByStation = True And IsAddingCustomStation = False And NextStationIndex > 0 And TerminalsAdded < 2 And NextStationIndex <= 50 Then
                If StationTypeMenu.MenuItems(1).Text <> "Terminal stop" Then
                    StationTypeMenu.MenuItems(1).Text = "Terminal stop"
                End If
            ElseIf NextStationIndex <= 50 And IsAddingCustomStation = True And TerminalsAdded < 2 And NextStationIndex > 0 Then
                If StationTypeMenu.MenuItems(1).Text <> "Terminal stop" Then
                    StationTypeMenu.MenuItems(1).Text = "Terminal stop"
                End If
            Else
                If StationTypeMenu.MenuItems(1).Text <> "~c~Terminal stop" Then
                    StationTypeMenu.MenuItems(1).Text = "~c~Terminal stop"
                End If
            End If

            ' The combined terminal and boarding stop needs no terminal yet and an index of 1 to
            ' 49. The cap is one below the other items because this choice takes a stop slot as
            ' well as a terminal.
            If PlayerIsNearByStation = True And IsAddingCustomStation = False And NextStationIndex > 0 And TerminalsAdded = 0 And NextStationIndex <= 49 Then
                If StationTypeMenu.MenuItems(2).Text <> "Terminal and boarding stop" Then
                    StationTypeMenu.MenuItems(2).Text = "Terminal and boarding stop"
                End If
            ElseIf NextStationIndex <= 49 And IsAddingCustomStation = True And TerminalsAdded = 0 And NextStationIndex > 0 Then
                If StationTypeMenu.MenuItems(2).Text <> "Terminal and boarding stop" Then
                    StationTypeMenu.MenuItems(2).Text = "Terminal and boarding stop"
                End If
            Else
                If StationTypeMenu.MenuItems(2).Text <> "~c~Terminal and boarding stop" Then
                    StationTypeMenu.MenuItems(2).Text = "~c~Terminal and boarding stop"
                End If
            End If

            ' LineType 4 disables the custom bus model option and clears IsCustomBusModel. Because
            ' of that, the IsCustomBusModel check below always sees False for that line type.
            If LineType <> 4 Then
                If FinishingMenu.MenuItems(0).Text <> "Use custom bus model" Then
                    FinishingMenu.MenuItems(0).Text = "Use custom bus model"
                End If
            Else
                If FinishingMenu.MenuItems(0).Text <> "~c~Use custom bus model" Then
                    FinishingMenu.MenuItems(0).Text = "~c~Use custom bus model"
                End If
                If FinishingMenu.MenuItems(1).Text <> "~c~Type bus model name" Then
                    FinishingMenu.MenuItems(1).Text = "~c~Type bus model name"
                End If
                If IsCustomBusModel = True Then
                    IsCustomBusModel = False
                End If
            End If

            ' The model name field is enabled only when a custom model is chosen. The custom LCD
            ' option is enabled whenever a custom model is used or the line type is not 1.
            If IsCustomBusModel = True Then
                If FinishingMenu.MenuItems(1).Text <> "Type bus model name" Then
                    FinishingMenu.MenuItems(1).Text = "Type bus model name"
                End If
                If FinishingMenu.MenuItems(4).Text <> "Custom LCD sign" Then
                    FinishingMenu.MenuItems(4).Text = "Custom LCD sign"
                End If
            Else
                If FinishingMenu.MenuItems(1).Text <> "~c~Type bus model name" Then
                    FinishingMenu.MenuItems(1).Text = "~c~Type bus model name"
                End If
                ' For LineType 1 with the default model, the LCD option and its texture field are
                ' greyed, and IsCustomLCD is cleared so the next check greys the texture field as
                ' well.
                If LineType = 1 Then
                    If FinishingMenu.MenuItems(4).Text <> "~c~Custom LCD sign" Then
                        FinishingMenu.MenuItems(4).Text = "~c~Custom LCD sign"
                    End If
                    If FinishingMenu.MenuItems(5).Text <> "~c~Texture ID" Then
                        FinishingMenu.MenuItems(5).Text = "~c~Texture ID"
                    End If
                    If IsCustomLCD = True Then
                        IsCustomLCD = False
                    End If
                Else
                    If FinishingMenu.MenuItems(4).Text <> "Custom LCD sign" Then
                        FinishingMenu.MenuItems(4).Text = "Custom LCD sign"
                    End If
                End If
            End If

            ' The texture ID field follows IsCustomLCD, which the block above may have just reset.
            If IsCustomLCD = True Then
                If FinishingMenu.MenuItems(5).Text <> "Texture ID" Then
                    FinishingMenu.MenuItems(5).Text = "Texture ID"
                End If
            Else
                If FinishingMenu.MenuItems(5).Text <> "~c~Texture ID" Then
                    FinishingMenu.MenuItems(5).Text = "~c~Texture ID"
                End If
            End If

            ' The line number field is enabled only when a custom line string has been chosen.
            If IsCustomLineString = True Then
                If FinishingMenu.MenuItems(3).Text <> "Type line number" Then
                    FinishingMenu.MenuItems(3).Text = "Type line number"
                End If
            Else
                If FinishingMenu.MenuItems(3).Text <> "~c~Type line number" Then
                    FinishingMenu.MenuItems(3).Text = "~c~Type line number"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the edit-mode info panel. The panel is a semi-transparent box at a fixed screen
    ''' position with stop counters, the street and zone names and the player's heading and
    ''' coordinates. All offsets are taken from the base point UIX and UIY.
    ''' </summary>
    Public Sub UIDisplay()
        If InEditMode = True Then
            Dim UIX As Integer = 26
            Dim UIY As Integer = 313
            Rect = New UIRectangle(New Point(UIX - 13, UIY), New Size(200, 213), Color.FromArgb(150, 0, 0, 0))
            Rect.Draw()
            ' For line types other than 4, a side panel with the logo and the stop's name is drawn
            ' to the right of the main box for each nearby stop within CurrentStationRadius. All
            ' such panels share one position, so the one drawn last is the one shown.
            If LineType <> 4 Then
                If NearbyStations IsNot Nothing Then
                    For Each Station As Vector3 In NearbyStations
                        If Game.Player.Character.Position.DistanceTo(Station) <= CurrentStationRadius Then
                            Rect = New UIRectangle(New Point(UIX + 200, UIY), New Size(200, 133), Color.FromArgb(150, 0, 0, 0))
                            Rect.Draw()
                            UI.DrawTexture(".\scripts\LosSantosBusService2\Images\LST_Logo.png", 0, 1, 100, New Point(UIX + 280, UIY + 13), New Size(40, 40))
                            Text = New UIText("Current bus stop:", New Point(UIX + 300, UIY + 66), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, True)
                            Text.Draw()
                            Text = New UIText(StationName(Station), New Point(UIX + 300, UIY + 90), 0.6, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, True)
                            Text.Draw()
                        End If
                    Next
                End If
            End If
            ' Text is a class-level field that is rebuilt for each line; the lines sit 20 pixels
            ' apart, with a larger gap between groups.
            Text = New UIText("Stops added (50 Max):       " & NextStationIndex.ToString, New Point(UIX, UIY + 5), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()
            Text = New UIText("Terminal stops added:      " & TerminalsAdded.ToString & "/2", New Point(UIX, UIY + 25), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()

            Text = New UIText("Street name:       " & World.GetStreetName(Game.Player.Character.Position), New Point(UIX, UIY + 65), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()
            Text = New UIText("Neighborhood name:       " & World.GetZoneName(Game.Player.Character.Position), New Point(UIX, UIY + 85), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()
            Text = New UIText("Heading:      " & Game.Player.Character.Heading.ToString, New Point(UIX, UIY + 125), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()
            Text = New UIText("Position X:   " & Game.Player.Character.Position.X.ToString, New Point(UIX, UIY + 145), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()
            Text = New UIText("Position Y:   " & Game.Player.Character.Position.Y.ToString, New Point(UIX, UIY + 165), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()
            Text = New UIText("Position Z:   " & Game.Player.Character.Position.Z.ToString, New Point(UIX, UIY + 185), 0.4, Color.FromArgb(255, 255, 255, 255), Font.ChaletComprimeCologne, False)
            Text.Draw()
        End If
    End Sub

    ''' <summary>
    ''' Keeps one map blip for each entry in NearbyStations. It matches an existing blip by exact
    ''' position equality, so a stop that is already shown gets no second blip. Each new blip is
    ''' also added to AllBlips, which lets ScriptAborted remove it later. The lists are created
    ''' lazily on first use.
    ''' </summary>
    Public Sub NearbyBlipsSpawner()
        If InEditMode = True Then
            If NearbyStations IsNot Nothing Then
                For Each NearbyStation As Vector3 In NearbyStations
                    If NearbyStationsBlips IsNot Nothing Then
                        Dim alreadyhas As Boolean = False
                        For Each NearbyBlip As Blip In NearbyStationsBlips
                            If NearbyBlip.Position = NearbyStation Then
                                alreadyhas = True
                            End If
                        Next
                        If alreadyhas = False Then
                            ' Every nearby-stop blip gets the same half scale and the same colour
                            ' value.
                            Dim newblip = World.CreateBlip(NearbyStation)
                            newblip.Scale = 0.5
                            newblip.Color = CType(39, BlipColor)
                            NearbyStationsBlips.Add(newblip)
                            If AllBlips IsNot Nothing Then
                                AllBlips.Add(newblip)
                            Else
                                AllBlips = New List(Of Blip) From {newblip}
                            End If
                        End If
                    Else
                        Dim newblip = World.CreateBlip(NearbyStation)
                        newblip.Scale = 0.5
                        newblip.Color = CType(39, BlipColor)
                        NearbyStationsBlips = New List(Of Blip) From {newblip}
                        If AllBlips IsNot Nothing Then
                            AllBlips.Add(newblip)
                        Else
                            AllBlips = New List(Of Blip) From {newblip}
                        End If
                    End If
                Next
            Else
                ' If there is no nearby-station list at all, every blip the editor made for nearby
                ' stops is removed from the map.
                If NearbyStationsBlips IsNot Nothing Then
                    For Each NearbyBlip As Blip In NearbyStationsBlips
                        NearbyBlip.Remove()
                    Next
                End If
            End If
            ' Removes from the map any blip that is farther than NearbyStationsRadius from the
            ' player, checking Blip.Exists before each removal.
            If NearbyStationsBlips IsNot Nothing Then
                For Each NearbyBlip As Blip In NearbyStationsBlips
                    If NearbyBlip.Position.DistanceTo(Game.Player.Character.Position) > NearbyStationsRadius Then
                        If Blip.Exists(NearbyBlip) Then
                            NearbyBlip.Remove()
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws cylinder markers each frame. Each marker sits 1 unit below its blip's position so that
    ''' it rests on the ground. Nearby stops get small grey markers; added stops get markers twice
    ''' that size, coloured by the blip's colour value.
    ''' </summary>
    Public Sub SpawnMarkers()
        If InEditMode = True Then
            If NearbyStationsBlips IsNot Nothing Then
                For Each NearbyBlip As Blip In NearbyStationsBlips
                    World.DrawMarker(MarkerType.VerticalCylinder, New Vector3(NearbyBlip.Position.X, NearbyBlip.Position.Y, NearbyBlip.Position.Z - 1), New Vector3(0, 0, 0), New Vector3(0, 0, 0), New Vector3(2, 2, 2), Color.FromArgb(127, 200, 200, 200))
                Next
            End If
            If AddedStationsBlips IsNot Nothing Then
                For Each AddedBlip As Blip In AddedStationsBlips
                    ' The Case Else fill matches the one used for colour value 46, so any other
                    ' colour falls back to that look.
                    Select Case AddedBlip.Color
                        Case CType(69, BlipColor)
                            World.DrawMarker(MarkerType.VerticalCylinder, New Vector3(AddedBlip.Position.X, AddedBlip.Position.Y, AddedBlip.Position.Z - 1), New Vector3(0, 0, 0), New Vector3(0, 0, 0), New Vector3(4, 4, 4), Color.FromArgb(170, 50, 200, 50))
                        Case CType(46, BlipColor)
                            World.DrawMarker(MarkerType.VerticalCylinder, New Vector3(AddedBlip.Position.X, AddedBlip.Position.Y, AddedBlip.Position.Z - 1), New Vector3(0, 0, 0), New Vector3(0, 0, 0), New Vector3(4, 4, 4), Color.FromArgb(170, 200, 200, 0))
                        Case CType(49, BlipColor)
                            World.DrawMarker(MarkerType.VerticalCylinder, New Vector3(AddedBlip.Position.X, AddedBlip.Position.Y, AddedBlip.Position.Z - 1), New Vector3(0, 0, 0), New Vector3(0, 0, 0), New Vector3(4, 4, 4), Color.FromArgb(170, 200, 25, 25))
                        Case CType(38, BlipColor)
                            World.DrawMarker(MarkerType.VerticalCylinder, New Vector3(AddedBlip.Position.X, AddedBlip.Position.Y, AddedBlip.Position.Z - 1), New Vector3(0, 0, 0), New Vector3(0, 0, 0), New Vector3(4, 4, 4), Color.FromArgb(170, 50, 50, 200))
                        Case Else
                            World.DrawMarker(MarkerType.VerticalCylinder, New Vector3(AddedBlip.Position.X, AddedBlip.Position.Y, AddedBlip.Position.Z - 1), New Vector3(0, 0, 0), New Vector3(0, 0, 0), New Vector3(4, 4, 4), Color.FromArgb(170, 200, 200, 0))
                    End Select
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates NearbyStations from InstalledStations. A stop is added when it lies within
    ''' NearbyStationsRadius of the player and removed when it lies outside. The Contains check
    ''' keeps entries unique. For LineType 4 the list is left as it is, so installed stops are not
    ''' tracked for that line type.
    ''' </summary>
    Public Sub NearbyStationsDetector()
        If InEditMode = True Then
            If LineType <> 4 Then
                If InstalledStations IsNot Nothing Then
                    For Each InstalledStation As Vector3 In InstalledStations
                        If Game.Player.Character.Position.DistanceTo(InstalledStation) <= NearbyStationsRadius Then
                            If NearbyStations IsNot Nothing Then
                                If NearbyStations.Contains(InstalledStation) = False Then
                                    NearbyStations.Add(InstalledStation)
                                End If
                            Else
                                NearbyStations = New List(Of Vector3) From {InstalledStation}
                            End If
                        Else
                            If NearbyStations IsNot Nothing Then
                                If NearbyStations.Contains(InstalledStation) = True Then
                                    NearbyStations.Remove(InstalledStation)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows an advisory hint while a stop is being placed, based on LineType and the distances to
    ''' stops already added. StationType 1 is a boarding stop; any other value is treated as a
    ''' terminal type, and those hints appear only before the first terminal exists.
    ''' AddedStations.First and Last need a non-empty list, and the code relies on NextStationIndex
    ''' &gt; 0 for that.
    ''' </summary>
    Public Sub HintsHandler(StationType As Integer)
        If NextStationIndex > 0 Then
            If AddedStations IsNot Nothing Then
                If StationType = 1 Then 'boarding stop
                    If LineType = 1 Then
                        If Game.Player.Character.Position.DistanceTo(AddedStations.Last) > 300 Then
                            DisplayHelpTextThisFrame("Info: Metro Local stops about every block.")
                        End If
                    End If
                    If LineType = 2 Then
                        ' For LineType 2, the hint shows when the player is within 300 units of
                        ' the last stop or still in the same zone as that stop.
                        If Game.Player.Character.Position.DistanceTo(AddedStations.Last) < 300 Or World.GetZoneName(Game.Player.Character.Position) = World.GetZoneName(AddedStations.Last) Then
                            DisplayHelpTextThisFrame("Info: Metro Rapid stops only at major destinations and transfer points.")
                        End If
                    End If
                    If LineType = 4 Then
                        If Game.Player.Character.Position.DistanceTo(AddedStations.Last) < 900 Then
                            DisplayHelpTextThisFrame("Info: Dashound stops only at major districts and touristic areas.")
                        End If
                    End If
                Else
                    If TerminalsAdded = 0 Then
                        If LineType = 1 Then
                            If Game.Player.Character.Position.DistanceTo(AddedStations.First) > 5000 Then
                                DisplayHelpTextThisFrame("Info: Metro Local is not a long travel service.")
                            End If
                        End If
                        If LineType = 2 Then
                            If Game.Player.Character.Position.DistanceTo(AddedStations.Last) > 7000 Then
                                DisplayHelpTextThisFrame("Info: Metro Rapid is not a long travel service.")
                            End If
                        End If
                        ' For LineType 3, the code finds the largest gap between consecutive added
                        ' stops and also counts the gap from the last stop to the player. The hint
                        ' shows if even that largest gap is under 2000. Example: stops 800 and
                        ' then 700 apart, with the player 1000 past the last stop, give a maximum
                        ' of 1000, so the hint appears.
                        If LineType = 3 Then
                            Dim InnerBiggerDistance As Single = 0
                            If AddedStations.Count > 1 Then
                                For f As Integer = 1 To AddedStations.Count - 1 Step 1
                                    Dim DistanceBetweenTwo As Single = AddedStations(f).DistanceTo(AddedStations(f - 1))
                                    If DistanceBetweenTwo > InnerBiggerDistance Then
                                        InnerBiggerDistance = DistanceBetweenTwo
                                    End If
                                Next
                            End If
                            If Game.Player.Character.Position.DistanceTo(AddedStations.Last) > InnerBiggerDistance Then
                                InnerBiggerDistance = Game.Player.Character.Position.DistanceTo(AddedStations.Last)
                            End If
                            If InnerBiggerDistance < 2000 Then
                                DisplayHelpTextThisFrame("Info: Metro Express is a point to point express transit that uses the freeway network.")
                            End If
                        End If
                        If LineType = 4 Then
                            If Game.Player.Character.Position.DistanceTo(AddedStations.First) < 6500 Then
                                DisplayHelpTextThisFrame("Info: Dashound is a long travel service.")
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the directory of the running game executable and sets settingsloaded, so that Update
    ''' runs this once before the per-tick work starts.
    ''' </summary>
    Public Sub loadSettings()
        GameDirectory = Path.GetDirectoryName(Process.GetCurrentProcess.MainModule.FileName)
        settingsloaded = True
    End Sub

    ''' <summary>
    ''' Runs when the script is aborted and removes every blip recorded in AllBlips that still
    ''' exists, so none are left on the map.
    ''' </summary>
    Public Sub ScriptAborted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Aborted
        If AllBlips IsNot Nothing Then
            For Each oldBlip As Blip In AllBlips
                If Blip.Exists(oldBlip) Then
                    oldBlip.Remove()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The first tick only loads settings. Later ticks run the steps in a fixed order:
    ''' NearbyStationsDetector fills NearbyStations before NearbyBlipsSpawner and UIDisplay read it,
    ''' and the blips are updated before SpawnMarkers draws markers from them.
    ''' </summary>
    Public Sub Update(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Tick
        If Not settingsloaded Then
            loadSettings()
        Else
            _menuPool.ProcessMenus()
            MenusProcessor()
            NearbyStationsDetector()
            NearbyBlipsSpawner()
            UIDisplay()
            SpawnMarkers()
        End If
    End Sub

    ''' <summary>
    ''' The L key opens the edit menu only in edit mode with MenuID 1, which matches the help prompt
    ''' shown by MenusProcessor.
    ''' </summary>
    Public Sub Pressed(sender As Object, k As KeyEventArgs) Handles Me.KeyDown
        If k.KeyCode = Keys.L Then
            If InEditMode = True Then
                If MenuID = 1 And EditMenu.Visible = False Then
                    EditMenu.Visible = True
                End If
            End If
        End If
    End Sub

End Class
