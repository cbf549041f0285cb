' Stand-in for the game's script API (ScriptHookVDotNet): GTA.Math.Vector3, with the members the script calls.
Namespace GTA.Math

    Public Structure Vector3
        Public X As Single
        Public Y As Single
        Public Z As Single

        Public Sub New(x As Single, y As Single, z As Single)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Function DistanceTo(position As Vector3) As Single
            Return CSng(System.Math.Sqrt((X - position.X) ^ 2 + (Y - position.Y) ^ 2 + (Z - position.Z) ^ 2))
        End Function

        Public Shared Operator =(left As Vector3, right As Vector3) As Boolean
            Return left.X = right.X AndAlso left.Y = right.Y AndAlso left.Z = right.Z
        End Operator

        Public Shared Operator <>(left As Vector3, right As Vector3) As Boolean
            Return Not left = right
        End Operator

        Public Overrides Function ToString() As String
            ' Prints as (X, Y, Z), unlike ScriptHookVDotNet's Vector3, which prints as X:… Y:…
            ' Z:….
            Return "(" & X & ", " & Y & ", " & Z & ")"
        End Function
    End Structure

End Namespace
