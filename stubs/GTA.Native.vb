' Stand-in for the game's script API (ScriptHookVDotNet): GTA.Native. Only the three natives that draw
' a help text are known; the help text is printed as the renderer stand-in prints a frame.
Namespace GTA.Native

    Public Enum Hash As Long
        BEGIN_TEXT_COMMAND_DISPLAY_HELP = &H8509B634FBE7DA11L
        ADD_TEXT_COMPONENT_SUBSTRING_PLAYER_NAME = &H6C188BE134E074AAL
        END_TEXT_COMMAND_DISPLAY_HELP = &H238FFE5C7B0498A6L
    End Enum

    Public NotInheritable Class [Function]
        Private Shared helpText As String = ""

        Public Shared Sub [Call](hash As Hash, ParamArray arguments As Object())
            Select Case hash
                Case Hash.BEGIN_TEXT_COMMAND_DISPLAY_HELP
                    helpText = ""
                Case Hash.ADD_TEXT_COMPONENT_SUBSTRING_PLAYER_NAME
                    helpText &= CStr(arguments(0))
                Case Hash.END_TEXT_COMMAND_DISPLAY_HELP
                    Console.WriteLine("help: " & helpText)
                Case Else
                    Throw New NotSupportedException("native " & hash.ToString("X"))
            End Select
        End Sub
    End Class

End Namespace
