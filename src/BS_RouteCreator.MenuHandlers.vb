' Drives the menus of an in-game bus route editor and saves the finished route as an XML file.
' Picking a line type reserves the next free route number from the files already in that type's
' folder and opens the edit menu. Each stop item appends positions to the ordered AddedStations
' list, tracks up to two terminal indices, and draws a map blip for the stop. Confirm writes every
' stop and custom stop to disk. Save and cancel both end in WipeUp, which resets the shared
' counters, lists and blips for the next route.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports System.IO

Imports GTA
Imports GTA.Math
Imports GTA.Native
Imports NativeUI
Partial Public Class BS_RouteCreator
    Inherits Script

    Public Text As UIText
    ''' <summary>
    ''' Candidate stop positions the player can snap to; a candidate counts only while the player is
    ''' within CurrentStationRadius of it.
    ''' </summary>
    Public NearbyStations As List(Of Vector3)
    ''' <summary>
    ''' The route in travel order. A stop added as both terminal and boarding stop appears twice in
    ''' a row, and NextStationIndex is kept equal to this list's count by every add and undo below.
    ''' </summary>
    Public AddedStations As List(Of Vector3)
    ''' <summary>
    ''' Names of new stops in creation order; entry i-1 belongs to custom slot i in the class's
    ''' default indexed property.
    ''' </summary>
    Public AddedCustomStationsNames As List(Of String)
    ''' <summary>
    ''' Player headings parallel to AddedCustomStationsNames, rounded to whole degrees when stored.
    ''' </summary>
    Public AddedCustomStationsHeadings As List(Of Integer)
    ''' <summary>
    ''' Every blip created here is also added to this list, so WipeUp can remove them all in one
    ''' pass.
    ''' </summary>
    Public AllBlips As List(Of Blip)
    ''' <summary>
    ''' Blips for the route's stops only; undo removes and rebuilds them because their colors depend
    ''' on the terminal positions.
    ''' </summary>
    Public AddedStationsBlips As List(Of Blip)
    Public NearbyStationsBlips As List(Of Blip)

    ''' <summary>
    ''' Dispatches on the selected item's text, so each label must match the menu items exactly.
    ''' MenuID records which menu is open: 0 none, 1 edit, 2 stop type, 3 finishing, 4 cancel.
    ''' </summary>
    Private Sub OnItemSelectHandler(ByVal sender As UIMenu, ByVal item As UIMenuItem, ByVal index As Integer)

        ' Metro Local numbers start above 300: with 301.xml and 305.xml present the route becomes
        ' 306, and with an empty folder it becomes 301.
        If item.Text = "Metro Local" Then
            Dim routeFolder As String = GameDirectory & "\scripts\LosSantosBusService2\Routes\Metro Local\"
            Dim files() As String = Directory.GetFiles(routeFolder, "*.xml")
            Dim maxNumber As Integer = 300
            For Each file As String In files
                Dim fileName As String = Path.GetFileNameWithoutExtension(file)
                ' Every xml file name in the folder must be a plain integer for CInt to convert
                ' it.
                If CInt(fileName) > maxNumber Then maxNumber = CInt(fileName)
            Next
            ' A new Local route starts only while the highest number is below 399, so the numbers
            ' stay at 400 or less.
            If maxNumber < 399 Then

                ' The reserved number becomes the file name and default line label at save time,
                ' while LineType picks the folder.
                line = (maxNumber + 1).ToString
                MainMenu.Visible = False
                EditMenu.Visible = True
                InEditMode = True
                MenuID = 1
                LineType = 1
                CustomLCDID = "1"
                ' The finishing menu is rebuilt for each new route so its items start from the
                ' reset settings.
                FinishingMenu.Clear()
                AddMenuItemsFinish()
            End If
        End If


        ' Metro Rapid numbering starts at 801 in an empty folder, with a cap far above that of the
        ' other metro types.
        If item.Text = "Metro Rapid" Then
            Dim routeFolder As String = GameDirectory & "\scripts\LosSantosBusService2\Routes\Metro Rapid\"
            Dim files() As String = Directory.GetFiles(routeFolder, "*.xml")
            Dim maxNumber As Integer = 800
            For Each file As String In files
                Dim fileName As String = Path.GetFileNameWithoutExtension(file)
                If CInt(fileName) > maxNumber Then maxNumber = CInt(fileName)
            Next
            If maxNumber < 99999 Then

                line = (maxNumber + 1).ToString
                MainMenu.Visible = False
                EditMenu.Visible = True
                InEditMode = True
                MenuID = 1
                LineType = 2
                CustomLCDID = "1"
                FinishingMenu.Clear()
                AddMenuItemsFinish()
            End If
        End If

        ' Metro Express numbering starts at 601 and stops growing once 699 exists.
        If item.Text = "Metro Express" Then
            Dim routeFolder As String = GameDirectory & "\scripts\LosSantosBusService2\Routes\Metro Express\"
            Dim files() As String = Directory.GetFiles(routeFolder, "*.xml")
            Dim maxNumber As Integer = 600
            For Each file As String In files
                Dim fileName As String = Path.GetFileNameWithoutExtension(file)
                If CInt(fileName) > maxNumber Then maxNumber = CInt(fileName)
            Next
            If maxNumber < 699 Then

                line = (maxNumber + 1).ToString
                MainMenu.Visible = False
                EditMenu.Visible = True
                InEditMode = True
                MenuID = 1
                LineType = 3
                CustomLCDID = "1"
                FinishingMenu.Clear()
                AddMenuItemsFinish()
            End If
        End If

        ' Coach routes live in a separate folder and start at 11; the saved Line element gets a
        ' "D" prefix.
        If item.Text = "Dashound" Then
            Dim routeFolder As String = GameDirectory & "\scripts\Coach2\Routes\"
            Dim files() As String = Directory.GetFiles(routeFolder, "*.xml")
            Dim maxNumber As Integer = 10
            For Each file As String In files
                Dim fileName As String = Path.GetFileNameWithoutExtension(file)
                If CInt(fileName) > maxNumber Then maxNumber = CInt(fileName)
            Next
            If maxNumber < 99999 Then

                line = (maxNumber + 1).ToString
                MainMenu.Visible = False
                EditMenu.Visible = True
                InEditMode = True
                MenuID = 1
                LineType = 4
                CustomLCDID = "1"
                FinishingMenu.Clear()
                AddMenuItemsFinish()
            End If
        End If


        ' IsAddingCustomStation tells the stop-type handlers below whether to snap to a nearby
        ' known stop or create a new one at the player's position.
        If item.Text = "Add current bus stop" Then
            EditMenu.Visible = False
            StationTypeMenu.Visible = True
            MenuID = 2
            IsAddingCustomStation = False
        End If

        If item.Text = "Add new bus stop" Then
            EditMenu.Visible = False
            StationTypeMenu.Visible = True
            MenuID = 2
            IsAddingCustomStation = True
        End If

        If item.Text = "Undo last bus stop" Then
            ' Nothing happens on an empty route. One press removes one list entry, so a combined
            ' terminal and boarding stop takes two presses.
            If NextStationIndex >= 1 Then
                ' Undoing a new stop also frees its custom slot, name and heading, so the next new
                ' stop reuses that number. The newest slot is freed with the last copy of its stop
                ' left in the route, as a combined stop holds two.
                If NextCustomStationIndex > 1 AndAlso AddedStations.Last = Me(NextCustomStationIndex - 1) AndAlso AddedStations.IndexOf(AddedStations.Last) = AddedStations.Count - 1 Then
                    NextCustomStationIndex = NextCustomStationIndex - 1
                    AddedCustomStationsNames.RemoveAt(AddedCustomStationsNames.Count - 1)
                    AddedCustomStationsHeadings.RemoveAt(AddedCustomStationsHeadings.Count - 1)
                End If

                AddedStations.RemoveAt(AddedStations.Count - 1)

                ' The removed entry sits at index NextStationIndex - 1. If it was the latest
                ' terminal, that terminal is dropped: with stops at 0, 1 and a terminal at 2, undo
                ' clears TerminalStationIndex1 and sets TerminalsAdded back to 0.
                If TerminalsAdded = 1 Then
                    If TerminalStationIndex1 = NextStationIndex - 1 Then
                        TerminalStationIndex1 = 0
                        TerminalsAdded = 0
                    End If
                ElseIf TerminalsAdded = 2 Then
                    If TerminalStationIndex2 = NextStationIndex - 1 Then
                        TerminalStationIndex2 = 0
                        TerminalsAdded = 1
                    End If
                End If

                NextStationIndex = NextStationIndex - 1

                ' All route blips are removed and recreated because the removed stop can change
                ' which entries count as terminals.
                For Each existingBlip As Blip In AddedStationsBlips
                    If Blip.Exists(existingBlip) Then existingBlip.Remove()
                Next

                AddedStationsBlips.Clear()

                Dim blipIndex As Integer = 0
                For Each station As Vector3 In AddedStations

                    Dim b As Blip = World.CreateBlip(station)
                    b.Scale = 1.0
                    ' The entry at index 0 and the entry right after the first terminal get color
                    ' 69, terminals get 49, and all other entries get 46. For example, with
                    ' TerminalStationIndex1 = 3, index 0 and index 4 get 69 and index 3 gets 49.
                    If TerminalsAdded = 0 Then
                        If blipIndex = 0 Then
                            b.Color = CType(69, BlipColor)
                        Else
                            b.Color = CType(46, BlipColor)
                        End If

                    ElseIf TerminalsAdded = 1 Then
                        If blipIndex = TerminalStationIndex1 + 1 Or blipIndex = 0 Then
                            b.Color = CType(69, BlipColor)
                        ElseIf blipIndex = TerminalStationIndex1 Then
                            b.Color = CType(49, BlipColor)
                        Else
                            b.Color = CType(46, BlipColor)
                        End If
                    Else
                        If blipIndex = TerminalStationIndex1 + 1 Or blipIndex = 0 Then
                            b.Color = CType(69, BlipColor)
                        ElseIf blipIndex = TerminalStationIndex1 Or blipIndex = TerminalStationIndex2 Then
                            b.Color = CType(49, BlipColor)
                        Else
                            b.Color = CType(46, BlipColor)
                        End If
                    End If


                    ' The lists are created on first use if they are still Nothing.
                    If AddedStationsBlips IsNot Nothing Then
                        AddedStationsBlips.Add(b)
                    Else
                        AddedStationsBlips = New List(Of Blip) From {
                            b
                        }
                    End If
                    If AllBlips IsNot Nothing Then
                        AllBlips.Add(b)
                    Else
                        AllBlips = New List(Of Blip) From {
                            b
                        }
                    End If

                    blipIndex = blipIndex + 1

                Next

            End If

        End If


        If item.Text = "Finish editing" Then
            EditMenu.Visible = False
            FinishingMenu.Visible = True
            MenuID = 3
        End If

        ' The greyed label is shown in place of "Finish editing" until both terminals exist, so
        ' picking it only shows a help message.
        If item.Text = "~c~Finish editing" Then
            DisplayHelpTextThisFrame("You can only finish after adding the 2 terminal stops.")
        End If

        If item.Text = "Cancel editing" Then
            EditMenu.Visible = False
            CancelingMenu.Visible = True
            MenuID = 4
        End If

        If item.Text = "Boarding stop" Then
            ' The zero vector means "no stop found" for the rest of this branch.
            Dim selectedStation As Vector3 = New Vector3(0, 0, 0)
            If Not IsAddingCustomStation Then
                If NearbyStations IsNot Nothing Then
                    ' Every candidate within the radius overwrites selectedStation, so the last
                    ' one in list order wins, not the nearest.
                    For Each nearStation As Vector3 In NearbyStations
                        If Game.Player.Character.Position.DistanceTo(nearStation) <= CurrentStationRadius Then
                            selectedStation = nearStation
                        End If
                    Next
                    HintsHandler(1)
                    ' If no known stop is within range, the route is left unchanged and no blip is
                    ' drawn.
                    If selectedStation <> New Vector3(0, 0, 0) Then

                        If AddedStations IsNot Nothing Then
                            AddedStations.Add(selectedStation)
                        Else
                            AddedStations = New List(Of Vector3) From {
                                selectedStation
                            }
                        End If

                        NextStationIndex = NextStationIndex + 1
                    End If
                End If
            Else
                ' For a new stop, the name comes from the on-screen keyboard, and the position and
                ' heading come from the player.
                Dim CurrentStationName As String = Game.GetUserInput("Bus stop name", 65535)

                HintsHandler(1)
                ' The position is stored in the next free custom slot, and the same value goes
                ' into the route list. This lets the save step match route entries back to their
                ' slots.
                Me(NextCustomStationIndex) = Game.Player.Character.Position

                If AddedStations IsNot Nothing Then
                    AddedStations.Add(Me(NextCustomStationIndex))
                Else
                    AddedStations = New List(Of Vector3)() From {
                        Me(NextCustomStationIndex)
                    }
                End If

                If AddedCustomStationsNames IsNot Nothing Then
                    AddedCustomStationsNames.Add(CurrentStationName)
                Else
                    AddedCustomStationsNames = New List(Of String) From {
                        CurrentStationName
                    }
                End If

                If AddedCustomStationsHeadings IsNot Nothing Then
                    ' CInt rounds the heading to the nearest whole degree, for example 179.6
                    ' becomes 180.
                    AddedCustomStationsHeadings.Add(CInt(Game.Player.Character.Heading))
                Else
                    AddedCustomStationsHeadings = New List(Of Integer)
                    AddedCustomStationsHeadings.Add(CInt(Game.Player.Character.Heading))
                End If


                NextStationIndex = NextStationIndex + 1
                NextCustomStationIndex = NextCustomStationIndex + 1
            End If
            ' A blip is drawn only when a stop was actually appended, either a new stop or a
            ' matched nearby one.
            If IsAddingCustomStation Or selectedStation <> New Vector3(0, 0, 0) Then
                Dim b As Blip = World.CreateBlip(AddedStations.Last)
                b.Scale = 1.0
                ' NextStationIndex - 1 is the index of the stop just added. It gets color 69 if it
                ' is the first stop or the stop right after the first terminal, and 46 otherwise.
                If TerminalsAdded = 0 Then
                    If NextStationIndex - 1 = 0 Then
                        b.Color = CType(69, BlipColor)
                    Else
                        b.Color = CType(46, BlipColor)
                    End If

                ElseIf TerminalsAdded = 1 Then
                    If NextStationIndex - 1 = TerminalStationIndex1 + 1 Then
                        b.Color = CType(69, BlipColor)
                    Else
                        b.Color = CType(46, BlipColor)
                    End If

                End If
                If AddedStationsBlips IsNot Nothing Then
                    AddedStationsBlips.Add(b)
                Else
                    AddedStationsBlips = New List(Of Blip) From {
                        b
                    }
                End If
                If AllBlips IsNot Nothing Then
                    AllBlips.Add(b)
                Else
                    AllBlips = New List(Of Blip) From {
                        b
                    }
                End If
            End If

            EditMenu.Visible = True
            StationTypeMenu.Visible = False
            MenuID = 1
        End If

        ' Adds a stop the same way as a boarding stop, then records its index as the first or
        ' second terminal.
        If item.Text = "Terminal stop" Then

            Dim selectedStation As Vector3 = New Vector3(0, 0, 0)
            If Not IsAddingCustomStation Then
                If NearbyStations IsNot Nothing Then
                    For Each nearStation As Vector3 In NearbyStations
                        If Game.Player.Character.Position.DistanceTo(nearStation) <= CurrentStationRadius Then
                            selectedStation = nearStation
                        End If
                    Next
                    HintsHandler(2)
                    If selectedStation <> New Vector3(0, 0, 0) Then

                        If AddedStations IsNot Nothing Then
                            AddedStations.Add(selectedStation)
                        Else
                            AddedStations = New List(Of Vector3) From {
                                selectedStation
                            }
                        End If

                        NextStationIndex = NextStationIndex + 1
                    End If
                End If
            Else
                Dim CurrentStationName As String = Game.GetUserInput("Bus stop name", 65535)

                HintsHandler(2)
                Me(NextCustomStationIndex) = Game.Player.Character.Position

                If AddedStations IsNot Nothing Then
                    AddedStations.Add(Me(NextCustomStationIndex))
                Else
                    AddedStations = New List(Of Vector3)() From {
                        Me(NextCustomStationIndex)
                    }
                End If

                If AddedCustomStationsNames IsNot Nothing Then
                    AddedCustomStationsNames.Add(CurrentStationName)
                Else
                    AddedCustomStationsNames = New List(Of String) From {
                        CurrentStationName
                    }
                End If

                If AddedCustomStationsHeadings IsNot Nothing Then
                    AddedCustomStationsHeadings.Add(CInt(Game.Player.Character.Heading))
                Else
                    AddedCustomStationsHeadings = New List(Of Integer)
                    AddedCustomStationsHeadings.Add(CInt(Game.Player.Character.Heading))
                End If

                NextStationIndex = NextStationIndex + 1
                NextCustomStationIndex = NextCustomStationIndex + 1
            End If

            If IsAddingCustomStation Or selectedStation <> New Vector3(0, 0, 0) Then
                ' After the first terminal the editor returns to the edit menu. After the second
                ' it opens the finishing menu directly, since a route needs both terminals to
                ' finish.
                If TerminalsAdded = 0 Then
                    TerminalStationIndex1 = NextStationIndex - 1
                    TerminalsAdded = 1
                    EditMenu.Visible = True
                    StationTypeMenu.Visible = False
                    MenuID = 1
                Else
                    TerminalStationIndex2 = NextStationIndex - 1
                    TerminalsAdded = 2
                    FinishingMenu.Visible = True
                    StationTypeMenu.Visible = False
                    MenuID = 3
                End If
                Dim b As Blip = World.CreateBlip(AddedStations.Last)
                b.Scale = 1.0
                ' Terminal blips always use color 49, whatever their position.
                b.Color = CType(49, BlipColor)
                If AddedStationsBlips IsNot Nothing Then
                    AddedStationsBlips.Add(b)
                Else
                    AddedStationsBlips = New List(Of Blip) From {
                        b
                    }
                End If
                If AllBlips IsNot Nothing Then
                    AllBlips.Add(b)
                Else
                    AllBlips = New List(Of Blip) From {
                        b
                    }
                End If
            End If

        End If

        ' Offered only before any terminal exists. The stop is appended twice, so the first copy
        ' is the terminal and the second is the boarding stop right after it.
        If item.Text = "Terminal and boarding stop" And TerminalsAdded = 0 Then
            Dim selectedStation As Vector3 = New Vector3(0, 0, 0)
            If Not IsAddingCustomStation Then
                If NearbyStations IsNot Nothing Then
                    For Each nearStation As Vector3 In NearbyStations
                        If Game.Player.Character.Position.DistanceTo(nearStation) <= CurrentStationRadius Then
                            selectedStation = nearStation
                        End If
                    Next
                    HintsHandler(3)
                    If selectedStation <> New Vector3(0, 0, 0) Then

                        If AddedStations IsNot Nothing Then
                            AddedStations.Add(selectedStation)
                            AddedStations.Add(selectedStation)
                        Else
                            AddedStations = New List(Of Vector3) From {
                                selectedStation, selectedStation
                            }
                        End If

                        ' Two entries were added, so the index advances by two while only one
                        ' custom slot is used.
                        NextStationIndex = NextStationIndex + 2
                    End If
                End If
            Else
                Dim CurrentStationName As String = Game.GetUserInput("Bus stop name", 65535)

                HintsHandler(3)
                Me(NextCustomStationIndex) = Game.Player.Character.Position

                If AddedStations IsNot Nothing Then
                    AddedStations.Add(Me(NextCustomStationIndex))
                    AddedStations.Add(Me(NextCustomStationIndex))
                Else
                    AddedStations = New List(Of Vector3)() From {
                        Me(NextCustomStationIndex), Me(NextCustomStationIndex)
                    }
                End If

                If AddedCustomStationsNames IsNot Nothing Then
                    AddedCustomStationsNames.Add(CurrentStationName)
                Else
                    AddedCustomStationsNames = New List(Of String) From {
                        CurrentStationName
                    }
                End If

                If AddedCustomStationsHeadings IsNot Nothing Then
                    AddedCustomStationsHeadings.Add(CInt(Game.Player.Character.Heading))
                Else
                    AddedCustomStationsHeadings = New List(Of Integer)
                    AddedCustomStationsHeadings.Add(CInt(Game.Player.Character.Heading))
                End If

                NextStationIndex = NextStationIndex + 2
                ' A combined new stop takes one custom slot, one name and one heading even though
                ' it fills two route entries.
                NextCustomStationIndex = NextCustomStationIndex + 1
            End If

            If IsAddingCustomStation Or selectedStation <> New Vector3(0, 0, 0) Then
                If TerminalsAdded = 0 Then
                    ' The terminal is the first copy. For example, with entries 0 and 1 already
                    ' present, the copies land at 2 and 3, NextStationIndex becomes 4 and
                    ' TerminalStationIndex1 becomes 2.
                    TerminalStationIndex1 = NextStationIndex - 2
                    TerminalsAdded = 1
                    EditMenu.Visible = True
                    StationTypeMenu.Visible = False
                    MenuID = 1
                End If

                Dim b As Blip = World.CreateBlip(AddedStations.Last)
                b.Scale = 1.0
                ' Both copies share the single blip drawn here, in color 38.
                b.Color = CType(38, BlipColor)

                If AddedStationsBlips IsNot Nothing Then
                    AddedStationsBlips.Add(b)
                Else
                    AddedStationsBlips = New List(Of Blip) From {
                        b
                    }
                End If
                If AllBlips IsNot Nothing Then
                    AllBlips.Add(b)
                Else
                    AllBlips = New List(Of Blip) From {
                        b
                    }
                End If
            End If

        End If

        If item.Text = "Type bus model name" Then
            ' The keyboard opens prefilled with the current value and accepts at most 30
            ' characters; the line label below accepts at most 6.
            BusModel = Game.GetUserInput(BusModel, 30)
        End If

        If item.Text = "Type line number" Then
            LineString = Game.GetUserInput(LineString, 6)
        End If

        ' The description is asked for before the menus close, and then the route is written to
        ' the folder chosen by LineType under the number reserved when the line type was picked.
        If item.Text = "Confirm" Then
            Dim description As String = Game.GetUserInput("Route description", 65535)

            EditMenu.Visible = False
            FinishingMenu.Visible = False
            MenuID = 0
            InEditMode = False
            PlayerWasOnFoot = Game.Player.Character.IsOnFoot
            Dim path As String
            Select Case LineType
                Case 1
                    path = GameDirectory & "\scripts\LosSantosBusService2\Routes\Metro Local\" & line & ".xml"
                Case 2
                    path = GameDirectory & "\scripts\LosSantosBusService2\Routes\Metro Rapid\" & line & ".xml"
                Case 3
                    path = GameDirectory & "\scripts\LosSantosBusService2\Routes\Metro Express\" & line & ".xml"
                Case 4
                    path = GameDirectory & "\scripts\Coach2\Routes\" & line & ".xml"
            End Select
            ' WriteStartDocument(True) marks the XML declaration standalone, and the file is
            ' written as UTF-8 with two-space indentation.
            Dim writer As XmlTextWriter = New XmlTextWriter(path, System.Text.Encoding.UTF8)
            writer.WriteStartDocument(True)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 2

            writer.WriteStartElement("Route")

            writer.WriteStartElement("Line")
            ' A typed line label takes precedence. Otherwise the reserved number is used, so Coach
            ' route 11 is saved as "D11" and Metro Local 306 as "306".
            If IsCustomLineString = True Then
                writer.WriteString(LineString)
            Else
                If LineType = 4 Then
                    writer.WriteString("D" & line)
                Else
                    writer.WriteString(line)
                End If
            End If

            writer.WriteEndElement()

            writer.WriteStartElement("IsCustomBusModel")
            writer.WriteString(IsCustomBusModel.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement("BusModel")
            writer.WriteString(BusModel)
            writer.WriteEndElement()

            writer.WriteStartElement("IsCustomLCD")
            writer.WriteString(IsCustomLCD.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement("CustomLCDID")
            writer.WriteString(CustomLCDID)
            writer.WriteEndElement()

            writer.WriteStartElement("Description")
            writer.WriteString(description)
            writer.WriteEndElement()

            writer.WriteStartElement("TerminalStationIndex1")
            writer.WriteString(TerminalStationIndex1.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement("TerminalStationIndex2")
            writer.WriteString(TerminalStationIndex2.ToString)
            writer.WriteEndElement()

            ' Custom stops are numbered from 1 in creation order. Each one stores its name, its
            ' slot position as X, Y and Z, and its heading.
            writer.WriteStartElement("CustomStations")
            If AddedCustomStationsNames IsNot Nothing Then
                Dim customIndex As Integer = 1
                For Each name As String In AddedCustomStationsNames
                    writer.WriteStartElement("CustomStation" & customIndex.ToString)

                    writer.WriteStartElement("StationName")
                    writer.WriteString(name)
                    writer.WriteEndElement()

                    writer.WriteStartElement("StationPosition")

                    writer.WriteStartElement("X")
                    writer.WriteString(Me(customIndex).X.ToString)
                    writer.WriteEndElement()
                    writer.WriteStartElement("Y")
                    writer.WriteString(Me(customIndex).Y.ToString)
                    writer.WriteEndElement()
                    writer.WriteStartElement("Z")
                    writer.WriteString(Me(customIndex).Z.ToString)
                    writer.WriteEndElement()

                    writer.WriteEndElement()

                    writer.WriteStartElement("StationHeading")
                    ' Headings are indexed from 0 while slots are indexed from 1, hence the
                    ' offset.
                    writer.WriteString(AddedCustomStationsHeadings(customIndex - 1).ToString)
                    writer.WriteEndElement()

                    writer.WriteEndElement()
                    customIndex = customIndex + 1
                Next
            End If
            writer.WriteEndElement()

            ' Route entries are numbered from 0, and each one holds its index and the name
            ' StationVariableName gives its position.
            writer.WriteStartElement("StationSerie")
            If AddedStations IsNot Nothing Then
                Dim stationIndex As Integer = 0
                Dim cindex As Integer = 1
                For Each station As Vector3 In AddedStations

                    writer.WriteStartElement("Station" & stationIndex.ToString)

                    writer.WriteStartElement("StationIndex")
                    writer.WriteString(stationIndex.ToString)
                    writer.WriteEndElement()

                    ' NextCustomStationIndex starts at 1, so a value above 1 means at least one
                    ' new stop was created. Custom stops are matched to their numbered slots only
                    ' by the order they appear in the route: the first custom stop met here uses
                    ' slot 1, the next uses slot 2, and so on. The two copies of a combined stop
                    ' share one slot.
                    If NextCustomStationIndex > 1 Then
                        ' An entry is treated as a new stop when its position is found in
                        ' InstalledCustomStations; it is then written with the name of its custom
                        ' slot rather than its own position.
                        If InstalledCustomStations.Contains(station) Then

                            writer.WriteStartElement("Station")
                            writer.WriteString(StationVariableName(Me(cindex)))
                            writer.WriteEndElement()

                            ' The slot advances only after the last adjacent copy of a stop. For a
                            ' combined new stop at entries 2 and 3, both write slot 1 and the next
                            ' new stop uses slot 2.
                            If stationIndex = AddedStations.Count - 1 OrElse AddedStations(stationIndex + 1) <> station Then
                                cindex = cindex + 1
                            End If
                        Else

                            writer.WriteStartElement("Station")
                            writer.WriteString(StationVariableName(station))
                            writer.WriteEndElement()

                        End If
                    Else
                        writer.WriteStartElement("Station")
                        writer.WriteString(StationVariableName(station))
                        writer.WriteEndElement()

                    End If
                    writer.WriteEndElement()
                    stationIndex = stationIndex + 1

                Next
            End If
            writer.WriteEndElement()

            writer.WriteEndElement()

            writer.WriteEndDocument()
            ' The writer is closed before WipeUp clears the lists it was reading from.
            writer.Close()
            UI.Notify("~g~Route saved.")
            WipeUp()

            ' In test mode, the script stops itself right after the first saved route.
            If IsForTest Then
                UI.ShowSubtitle("Test finished. Script aborted.", 5000)
                Abort()
            End If
        End If

        ' Confirms cancelling: the route is dropped without writing a file, and all editor state
        ' is reset.
        If item.Text = "Yes" Then
            EditMenu.Visible = False
            CancelingMenu.Visible = False
            MenuID = 0
            InEditMode = False
            PlayerWasOnFoot = Game.Player.Character.IsOnFoot
            UI.Notify("Route creation canceled.")
            WipeUp()
        End If

        ' Declines cancelling and returns to the edit menu with the route intact.
        If item.Text = "No" Then
            EditMenu.Visible = True
            CancelingMenu.Visible = False
            MenuID = 1
        End If

    End Sub
    ''' <summary>
    ''' Both the enabled and the greyed texture list set CustomLCDID to the text of the chosen
    ''' entry, and that text is saved as-is.
    ''' </summary>
    Private Sub OnListChangeHandler(ByVal sender As UIMenu, ByVal item As UIMenuListItem, ByVal index As Integer)
        If item.Text = "Texture ID" Then
            CustomLCDID = item.Items(index).ToString()
        End If

        If item.Text = "~c~Texture ID" Then
            CustomLCDID = item.Items(index).ToString()
        End If
    End Sub
    ''' <summary>
    ''' Reacts to checkbox toggles on the finishing menu by updating the bus model, line label and
    ''' LCD settings that Confirm writes.
    ''' </summary>
    Private Sub OnCheckboxChangeHandler(ByVal sender As UIMenu, ByVal item As UIMenuCheckboxItem, ByVal checked As Boolean)
        If item.Text = "Use custom bus model" Then
            IsCustomBusModel = checked
            ' Turning on the custom model resets the model name to "bus" before the user types
            ' one.
            If checked Then
                BusModel = "bus"
            End If
            ' The finishing menu is cleared and rebuilt so its items match the new checkbox state,
            ' with the script waiting 30 ms around each step.
            Wait(30)
            FinishingMenu.Clear()
            Wait(30)
            AddMenuItemsFinish()
            Wait(30)
        End If

        If item.Text = "Automatically set line number" Then
            ' The checkbox is inverted: unchecking it makes the label custom and prefills it with
            ' the reserved route number.
            IsCustomLineString = Not checked
            If Not checked Then
                LineString = line
            End If
        End If


        If item.Text = "Custom LCD sign" Then
            IsCustomLCD = checked
        End If

    End Sub

    ''' <summary>
    ''' Resets every piece of editor state to its starting value: custom slots from 1, station and
    ''' terminal counters to 0, LCD ID "1", model "bus". It runs after both save and cancel.
    ''' </summary>
    Public Sub WipeUp()

        If InstalledCustomStations IsNot Nothing Then
            ' Slots are set to the zero vector rather than removed, so the collection keeps its
            ' size.
            For index As Integer = 0 To InstalledCustomStations.Count - 1 Step 1
                InstalledCustomStations(index) = New Vector3(0, 0, 0)
            Next
        End If

        If AddedStations IsNot Nothing Then
            AddedStations.Clear()
        End If

        If NearbyStations IsNot Nothing Then
            NearbyStations.Clear()
        End If
        If AddedCustomStationsNames IsNot Nothing Then
            AddedCustomStationsNames.Clear()
        End If
        If AddedCustomStationsHeadings IsNot Nothing Then
            AddedCustomStationsHeadings.Clear()
        End If

        IsAddingCustomStation = False
        line = ""
        NextCustomStationIndex = 1
        PlayerWasOnFoot = True
        InEditMode = False
        LineType = 0
        MenuID = 0
        NextStationIndex = 0
        TerminalStationIndex1 = 0
        TerminalStationIndex2 = 0
        TerminalsAdded = 0
        IsCustomLCD = False
        CustomLCDID = "1"
        IsCustomLineString = False
        LineString = ""
        IsCustomBusModel = False
        BusModel = "bus"

        ' Only blips that still exist in the game are removed; entries left over from earlier undo
        ' rebuilds are skipped.
        If AllBlips IsNot Nothing Then
            For Each oldBlip As Blip In AllBlips
                If oldBlip IsNot Nothing Then
                    If Blip.Exists(oldBlip) Then
                        oldBlip.Remove()
                    End If
                End If
            Next
        End If

        If AllBlips IsNot Nothing Then
            AllBlips.Clear()
        End If
        If NearbyStationsBlips IsNot Nothing Then
            NearbyStationsBlips.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Hands helpText to three game natives called by hash: first with the "STRING" format, then
    ''' with the text itself, then with fixed numeric arguments.
    ''' </summary>
    Public Sub DisplayHelpTextThisFrame(ByVal helpText As String)
        Native.Function.Call(CType(&H8509B634FBE7DA11L, Hash), "STRING")
        Native.Function.Call(CType(&H6C188BE134E074AAL, Hash), helpText)
        Native.Function.Call(CType(&H238FFE5C7B0498A6L, Hash), 0, 0, 10, -1)
    End Sub

End Class
