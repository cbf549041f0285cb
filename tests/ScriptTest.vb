Imports System.IO
Imports GTA
Imports Xunit
Imports RouteCreator = BS_RouteCreator.BS_RouteCreator

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a new BS_RouteCreator as the host example does, in a game folder of its own with the images and
''' the route folders, and plays typed lines through the host.
''' </summary>
Public MustInherit Class ScriptTest
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly Script As New RouteCreator()
    Private ReadOnly Output As New StringWriter()
    Private ReadOnly StartDirectory As String = Environment.CurrentDirectory

    Protected Sub New()
        For Each routes As String In {"LosSantosBusService2/Routes/Metro Local", "LosSantosBusService2/Routes/Metro Rapid", "LosSantosBusService2/Routes/Metro Express", "Coach2/Routes"}
            Directory.CreateDirectory(Path.Combine(Folder, "scripts", routes))
        Next
        Dim images As String = Directory.CreateDirectory(Path.Combine(Folder, "scripts/LosSantosBusService2/Images")).FullName
        For Each image As String In {"Banner_Route_Creator.png", "NoBanner.png", "LST_Logo.png"}
            File.WriteAllText(Path.Combine(images, image), "")
        Next
        Environment.CurrentDirectory = Folder
        Console.SetOut(Output)
        ScriptHost.Start(Script)
        Script.GameDirectory = Folder
    End Sub

    ''' <summary>Plays the lines as typed into the host; returns what their ticks printed.</summary>
    Protected Function Play(ParamArray lines As String()) As String
        Dim start As Integer = Output.GetStringBuilder().Length
        Console.SetIn(New StringReader(String.Join(vbLf, lines)))
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            ScriptHost.Perform(Script, line)
            line = Console.ReadLine()
        End While
        Return Output.ToString().Substring(start)
    End Function

    ''' <summary>Moves down the visible menu to the item shown as text and selects it, then types the lines.</summary>
    Protected Function Choose(text As String, ParamArray typed As String()) As String
        Dim shown As String = Play("tick")
        For Each unused As Integer In Enumerable.Range(0, 8)
            If shown.Split(CChar(vbLf)).Last(Function(l) l.StartsWith("  > ")) = "  > " & text Then
                Return Play({"select"}.Concat(typed).ToArray())
            End If
            shown = Play("down")
        Next
        Throw New InvalidOperationException(text & " is not in the menu.")
    End Function

    ''' <summary>Gets in the route car and picks the service from the main menu.</summary>
    Protected Sub StartRoute(service As String)
        Play("goto 431 -582 28", "enter")
        Choose(service)
    End Sub

    ''' <summary>Goes to an installed stop and adds it as the given stop type.</summary>
    Protected Function AddStop(position As String, stopType As String) As String
        Play("goto " & position)
        Choose("Add current bus stop")
        Return Choose(stopType)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = StartDirectory
        Console.SetOut(New StreamWriter(Console.OpenStandardOutput()) With {.AutoFlush = True})
        Directory.Delete(Folder, True)
    End Sub
End Class
