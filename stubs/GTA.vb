' Stand-in for the game's script API (ScriptHookVDotNet, API v2, namespace GTA), with the members the script
' calls. It is not the game: the world holds the vehicles and blips the script makes, its names come from the
' table in Places.vb, and the renderer prints what a tick draws (texts, help text, markers) while Notify and
' ShowSubtitle print at once.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports GTA.Math

Namespace GTA

    Public MustInherit Class Script
        Public Event Tick As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event Aborted As EventHandler

        ''' <summary>False once the script is aborted; the host then raises no more events.</summary>
        Public ReadOnly Property IsRunning As Boolean = True

        Public Sub Wait(ms As Integer)
            System.Threading.Thread.Sleep(ms)
        End Sub

        Public Sub Abort()
            If _IsRunning Then
                _IsRunning = False
                RaiseEvent Aborted(Me, EventArgs.Empty)
            End If
        End Sub

        Friend Sub RaiseTick()
            RaiseEvent Tick(Me, EventArgs.Empty)
        End Sub

        Friend Sub RaiseKeyDown(key As Keys)
            RaiseEvent KeyDown(Me, New KeyEventArgs(key))
        End Sub
    End Class

    Public NotInheritable Class Game
        Public Shared ReadOnly Property Player As Player = New Player()

        ''' <summary>The menu control the player pressed in this tick (up, down, left, right, select, back).</summary>
        Friend Shared Control As String

        ''' <summary>A new game: the player on foot at the origin, and no vehicles or blips.</summary>
        Friend Shared Sub Start()
            _Player = New Player()
            World.Vehicles.Clear()
            World.Blips.Clear()
        End Sub

        ''' <summary>The keyboard: the next typed line, cut to maxLength.</summary>
        Public Shared Function GetUserInput(defaultText As String, maxLength As Integer) As String
            Dim typed As String = Console.ReadLine()
            If typed Is Nothing Then typed = ""
            If typed.Length > maxLength Then typed = typed.Substring(0, maxLength)
            Console.WriteLine("keyboard: " & defaultText & " -> " & typed)
            Return typed
        End Function
    End Class

    Public Class Player
        Public ReadOnly Property Character As New Ped()
    End Class

    Public MustInherit Class Entity
        Private deleted As Boolean
        Public Property Position As Vector3
        Public Property Heading As Single

        Public Shared Function Exists(entity As Entity) As Boolean
            Return entity IsNot Nothing AndAlso Not entity.deleted
        End Function

        Public Sub Delete()
            deleted = True
        End Sub
    End Class

    Public Class Ped
        Inherits Entity

        ''' <summary>The vehicle the ped sits in, or Nothing on foot.</summary>
        Public Property CurrentVehicle As Vehicle

        Public ReadOnly Property IsOnFoot As Boolean
            Get
                Return Not Exists(CurrentVehicle)
            End Get
        End Property

        Public Function IsInVehicle(vehicle As Vehicle) As Boolean
            Return Exists(vehicle) AndAlso CurrentVehicle Is vehicle
        End Function
    End Class

    Public Class Vehicle
        Inherits Entity
        Friend Model As String
    End Class

    Public Enum BlipColor
        White = 0
    End Enum

    Public Class Blip
        Private ReadOnly place As Vector3
        Private removed As Boolean
        Public Property Scale As Single
        Public Property Color As BlipColor

        Friend Sub New(position As Vector3)
            place = position
        End Sub

        ''' <summary>A removed blip's handle is gone, and the game reads (0, 0, 0) for it.</summary>
        Public ReadOnly Property Position As Vector3
            Get
                Return If(removed, New Vector3(0, 0, 0), place)
            End Get
        End Property

        Public Sub Remove()
            removed = True
        End Sub

        Public Shared Function Exists(blip As Blip) As Boolean
            Return blip IsNot Nothing AndAlso Not blip.removed
        End Function
    End Class

    Public Enum MarkerType
        VerticalCylinder = 1
    End Enum

    Public NotInheritable Class World
        Friend Shared ReadOnly Vehicles As New List(Of Vehicle)
        Friend Shared ReadOnly Blips As New List(Of Blip)

        Public Shared Function CreateBlip(position As Vector3) As Blip
            Dim blip As New Blip(position)
            Blips.Add(blip)
            Return blip
        End Function

        Public Shared Function CreateVehicle(model As String, position As Vector3, heading As Single) As Vehicle
            Dim vehicle As New Vehicle With {.Model = model, .Position = position, .Heading = heading}
            Vehicles.Add(vehicle)
            Return vehicle
        End Function

        Public Shared Function GetNearbyVehicles(position As Vector3, radius As Single, model As String) As Vehicle()
            Return Vehicles.Where(Function(v) Entity.Exists(v) AndAlso v.Model = model AndAlso v.Position.DistanceTo(position) <= radius).ToArray()
        End Function

        Public Shared Function GetStreetName(position As Vector3) As String
            Return Places.Nearest(position).Street
        End Function

        Public Shared Function GetZoneName(position As Vector3) As String
            Return Places.Nearest(position).Neighborhood
        End Function

        Public Shared Function GetZoneNameLabel(position As Vector3) As String
            Return Places.Nearest(position).Label
        End Function

        Public Shared Sub DrawMarker(type As MarkerType, position As Vector3, direction As Vector3, rotation As Vector3, scale As Vector3, markerColor As Color)
            Console.WriteLine("marker: " & type.ToString() & " at " & position.ToString() & " size " & scale.X & " colour " & markerColor.R & "," & markerColor.G & "," & markerColor.B)
        End Sub
    End Class

    Public NotInheritable Class UI
        Public Shared Sub Notify(message As String)
            Console.WriteLine("notify: " & message)
        End Sub

        Public Shared Sub ShowSubtitle(message As String, duration As Integer)
            Console.WriteLine("subtitle: " & message)
        End Sub

        ''' <summary>As in the game, the texture's file must exist; its path is a Windows one.</summary>
        Public Shared Sub DrawTexture(filename As String, index As Integer, level As Integer, time As Integer, position As Point, size As Size)
            If Not File.Exists(filename.Replace("\"c, "/"c)) Then Throw New FileNotFoundException("Texture not found.", filename)
        End Sub
    End Class

    Public Enum Font
        ChaletComprimeCologne = 4
    End Enum

    Public Class UIText
        Private ReadOnly caption As String

        Public Sub New(caption As String, position As Point, scale As Single, textColor As Color, font As Font, centered As Boolean)
            Me.caption = caption
        End Sub

        Public Sub Draw()
            Console.WriteLine("text: " & caption)
        End Sub
    End Class

    ''' <summary>A plain panel behind the texts: the renderer stand-in prints only what can be read.</summary>
    Public Class UIRectangle
        Public Sub New(position As Point, size As Size, rectangleColor As Color)
        End Sub

        Public Sub Draw()
        End Sub
    End Class

End Namespace
