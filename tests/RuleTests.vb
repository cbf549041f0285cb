Imports System.IO
Imports GTA.Math
Imports Xunit

''' <summary>The rules the jobs rest on: limits, greyed items, hints and the edge cases of the script's state.</summary>
Public Class RuleTests
    Inherits ScriptTest

    ''' <summary>
    ''' Choosing a service does nothing when the Metro Local routes folder already holds a 399.xml.
    ''' The file's content does not matter, since an empty file is enough.
    ''' </summary>
    <Fact>
    Public Sub MetroLocalWith399TakenDoesNothing()
        ' The file is written after the constructor has built the route folders, so only the Metro
        ' Local folder holds this number.
        File.WriteAllText(Path.Combine(Folder, "scripts/LosSantosBusService2/Routes/Metro Local/399.xml"), "")
        StartRoute("Metro Local")
        Assert.False(Script.InEditMode)
        Assert.True(Script.MainMenu.Visible)
        Assert.Equal("", Script.line)
    End Sub

    ''' <summary>
    ''' The "~c~" prefix in the printed menu text marks an item as greyed.
    ''' </summary>
    <Fact>
    Public Sub ItemsNotAllowedAreGreyedAndGreyedFinishExplainsWhy()
        StartRoute("Metro Local")
        ' At the start only "Add new bus stop" and "Cancel editing" can be used.
        Assert.Equal({"~c~Add current bus stop", "Add new bus stop", "~c~Undo last bus stop", "~c~Finish editing", "Cancel editing"}, Script.EditMenu.MenuItems.Select(Function(i) i.Text))
        Assert.Equal({"Use custom bus model", "~c~Type bus model name", "Automatically set line number", "~c~Type line number", "~c~Custom LCD sign", "~c~Texture ID", "Confirm"}, Script.FinishingMenu.MenuItems.Select(Function(i) i.Text))
        ' Choose returns what the selecting tick printed, so the help line can be checked. The
        ' finishing menu stays hidden.
        Dim shown As String = Choose("~c~Finish editing")
        Assert.Contains("help: You can only finish after adding the 2 terminal stops.", shown)
        Assert.False(Script.FinishingMenu.Visible)
        Choose("Add new bus stop")
        Assert.Equal({"Boarding stop", "~c~Terminal stop", "~c~Terminal and boarding stop"}, Script.StationTypeMenu.MenuItems.Select(Function(i) i.Text))
        Choose("Boarding stop", "First")
        Choose("Add new bus stop")
        Choose("Terminal stop", "Second")
        Choose("Add new bus stop")
        ' After one boarding stop and one terminal stop, "Terminal stop" becomes usable, while
        ' "Terminal and boarding stop" stays greyed.
        Assert.Equal({"Boarding stop", "Terminal stop", "~c~Terminal and boarding stop"}, Script.StationTypeMenu.MenuItems.Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub DashoundListsNoNearbyStopsAndGreysTheBusModel()
        StartRoute("Dashound")
        Play("goto 54 -969 28", "tick")
        Assert.Null(Script.NearbyStations)
        Assert.Null(Script.NearbyStationsBlips)
        Assert.Equal({"~c~Use custom bus model", "~c~Type bus model name"}, Script.FinishingMenu.MenuItems.Take(2).Select(Function(i) i.Text))
    End Sub

    ''' <summary>
    ''' Each of the three stop types is picked in turn. The player leaves the stop before the type
    ''' is selected, and the rejected stop leaves no stop, blip or terminal count behind.
    ''' </summary>
    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub StopTypeChosenAsThePlayerLeavesTheStopAddsNothing(stopType As Integer)
        StartRoute("Metro Local")
        AddStop("54 -969 28", "Boarding stop")
        Play("goto 119 -934 30")
        Choose("Add current bus stop")
        ' Presses down stopType times, so the values 0, 1 and 2 reach the first, second and third
        ' items.
        For Each unused As Integer In Enumerable.Range(0, stopType)
            Play("down")
        Next
        ' Moves the player 12 units along X from the stop, after the menu opened but before the
        ' selection.
        GTA.Game.Player.Character.Position = New Vector3(131, -934, 30)
        Play("select")
        Assert.Equal({New Vector3(54, -969, 28)}, Script.AddedStations)
        Assert.Single(Script.AddedStationsBlips)
        Assert.Equal({0, 0}, {Script.TerminalsAdded, Script.TerminalStationIndex1})
    End Sub

    <Fact>
    Public Sub MetroLocalHintShowsOnlyForAFarBoardingStop()
        StartRoute("Metro Local")
        AddStop("54 -969 28", "Boarding stop")
        ' Of these two boarding stops, only the second produces the Metro Local info hint.
        Assert.DoesNotContain("help: Info:", AddStop("159 -1012 29", "Boarding stop"))
        Assert.Contains("help: Info: Metro Local stops about every block.", AddStop("-279 -1529 28", "Boarding stop"))
    End Sub

    <Fact>
    Public Sub SavingInTestModeAbortsTheScript()
        Script.IsForTest = True
        StartRoute("Metro Local")
        AddStop("54 -969 28", "Boarding stop")
        AddStop("119 -934 30", "Terminal stop")
        AddStop("159 -1012 29", "Terminal stop")
        ' Confirm is selected and "Test" is typed. This saves 301.xml and then stops the script.
        Assert.Contains("subtitle: Test finished. Script aborted.", Choose("Confirm", "Test"))
        Assert.False(Script.IsRunning)
        Assert.True(File.Exists(Path.Combine(Folder, "scripts/LosSantosBusService2/Routes/Metro Local/301.xml")))
    End Sub

    ''' <summary>
    ''' The default property treats 0 and 151 alike: reading them returns CustomStation1, and
    ''' writing 151 names no station.
    ''' </summary>
    <Fact>
    Public Sub DefaultPropertyOutside1To150ReadsStop1AndWritesNothing()
        Script.CustomStation1 = New Vector3(5, 5, 5)
        Assert.Equal(New Vector3(5, 5, 5), Script(0))
        Assert.Equal(New Vector3(5, 5, 5), Script(151))
        Script(151) = New Vector3(9, 9, 9)
        Assert.Null(Script.StationVariableName(New Vector3(9, 9, 9)))
    End Sub
End Class
