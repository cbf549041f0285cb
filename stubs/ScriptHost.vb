' The host example, a stand-in for the game's script host. Run in the game folder, it creates the script found
' in scripts\*.dll as the script host does, then reads typed lines, each one player action followed by one tick:
' goto X Y Z [HEADING], enter, exit (the nearest vehicle), key NAME, up, down, left, right, select, back,
' tick [N], map (the blips on the map). A line that Game.GetUserInput asks for is read as typed text. At the
' end of input the script is aborted, as when the game closes.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports GTA
Imports GTA.Math
Imports NativeUI

Public Module ScriptHost

    Public Sub Main()
        Dim script As Script = Nothing
        For Each file As String In Directory.GetFiles("scripts", "*.dll")
            For Each type As Type In Assembly.LoadFrom(file).GetTypes()
                If type.IsSubclassOf(GetType(Script)) Then script = CType(Activator.CreateInstance(type), Script)
            Next
        Next
        Try
            Start(script)
            Dim line As String = Console.ReadLine()
            While line IsNot Nothing AndAlso script.IsRunning
                Console.WriteLine("> " & line)
                Perform(script, line)
                line = Console.ReadLine()
            End While
        Catch ex As Exception
            ' As the script host does, a script that throws is aborted.
            Console.WriteLine(ex.ToString())
        End Try
        script.Abort()
    End Sub

    ''' <summary>A new game, then the script's first tick.</summary>
    Public Sub Start(script As Script)
        Game.Start()
        Tick(script)
    End Sub

    Public Sub Perform(script As Script, line As String)
        Dim words As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim player As Ped = Game.Player.Character
        Dim ticks As Integer = 1
        Select Case If(words.Length = 0, "tick", words(0))
            Case "goto"
                player.Position = New Vector3(CSng(words(1)), CSng(words(2)), CSng(words(3)))
                If words.Length > 4 Then player.Heading = CSng(words(4))
                If Entity.Exists(player.CurrentVehicle) Then player.CurrentVehicle.Position = player.Position
            Case "enter"
                player.CurrentVehicle = World.Vehicles.Where(AddressOf Entity.Exists).OrderBy(Function(v) v.Position.DistanceTo(player.Position)).FirstOrDefault()
                If player.CurrentVehicle IsNot Nothing Then player.Position = player.CurrentVehicle.Position
            Case "exit"
                player.CurrentVehicle = Nothing
            Case "key"
                script.RaiseKeyDown(CType([Enum].Parse(GetType(Keys), words(1), True), Keys))
            Case "up", "down", "left", "right", "select", "back"
                Game.Control = words(0)
            Case "tick"
                If words.Length > 1 Then ticks = CInt(words(1))
            Case "map"
                For Each blip As Blip In World.Blips.Where(AddressOf Blip.Exists)
                    Console.WriteLine("blip: " & blip.Position.ToString() & " colour " & CInt(blip.Color) & " scale " & blip.Scale)
                Next
            Case Else
                Console.WriteLine("unknown action: " & line)
        End Select
        For count As Integer = 1 To ticks
            Tick(script)
        Next
    End Sub

    Private Sub Tick(script As Script)
        If script.IsRunning Then script.RaiseTick()
        For Each pool As MenuPool In MenuPool.Processed
            pool.Draw()
        Next
        MenuPool.Processed.Clear()
        Game.Control = Nothing
    End Sub

End Module
