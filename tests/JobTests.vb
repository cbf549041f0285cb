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

    Private Const PillboxHill1 As String = "54 -969 28"
    Private Const PillboxHill2 As String = "27 -976 28"
    Private Const TheEmissary2 As String = "119 -934 30"
    Private Const LegionSquare1 As String = "159 -1012 29"

    <Fact>
    Public Sub StartBuildsTheMenusAndFirstTickRecordsTheGameFolder()
        Dim created As New RouteCreator()
        Assert.Equal({4, 5, 3, 7, 2}, {created.MainMenu, created.EditMenu, created.StationTypeMenu, created.FinishingMenu, created.CancelingMenu}.Select(Function(m) m.MenuItems.Count))
        Assert.Equal("Metro Local", created.MainMenu.MenuItems(0).Text)
        ScriptHost.Start(created)
        Assert.Equal(Path.GetDirectoryName(Process.GetCurrentProcess().MainModule.FileName), created.GameDirectory)
    End Sub
End Class
