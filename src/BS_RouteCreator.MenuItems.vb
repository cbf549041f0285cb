' Builds the item lists of the route creator's five NativeUI menus and connects their events to
' shared handlers. AddMenuItemsAll fills every menu once and subscribes the handlers.
' AddMenuItemsFinish rebuilds only the finishing menu from the current route state (custom model
' flag, custom line flag, line type) and resets the LCD fields to match what it shows. Both
' methods call AddItem on the menu fields, so those menus must already be constructed before
' either is called. The order of the AddItem calls fixes each item's position in its menu.
Imports GTA
Imports GTA.Math
Imports NativeUI

Partial Public Class BS_RouteCreator
    Inherits Script

    ''' <summary>
    ''' The menu objects are held as public fields so the item builders below and the event handlers
    ''' share the same instances.
    ''' </summary>
    Public MainMenu As NativeUI.UIMenu
    Public EditMenu As NativeUI.UIMenu
    Public StationTypeMenu As NativeUI.UIMenu
    Public FinishingMenu As NativeUI.UIMenu
    Public CancelingMenu As NativeUI.UIMenu

#Region "Menu initialization"

#Region "Menu items"

    ''' <summary>
    ''' Populates all five menus with their starting items and wires the handlers. Calling it again
    ''' would add a second copy of each item and subscribe each handler again, so each selection
    ''' would fire the handler twice.
    ''' </summary>
    Public Sub AddMenuItemsAll()
        '  Main Menu
        Dim MetroLocal As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Metro Local", "City bus that stops about every block.")
        ' Main menu entries follow the order Local, Rapid, Express, Dashound, which sets their
        ' index positions.
        MainMenu.AddItem(MetroLocal)
        Dim MetroRapid As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Metro Rapid", "City bus that stops only at major destinations and transfer points.")
        MainMenu.AddItem(MetroRapid)
        Dim MetroExpress As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Metro Express", "City bus point to point express transit that uses the freeway network.")
        MainMenu.AddItem(MetroExpress)
        Dim Dashound As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Dashound", "Interregional bus that provides long travel service, stops only at major districts and touristic areas.")
        MainMenu.AddItem(Dashound)

        '  Edit Menu
        Dim AddCurrentBusStop As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Add current bus stop", "Add the current bus stop as next stop.")
        EditMenu.AddItem(AddCurrentBusStop)
        Dim AddNewBusStop As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Add new bus stop", "Add new custom bus stop as next stop.")
        EditMenu.AddItem(AddNewBusStop)
        Dim UndoLastBusStop As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Undo last bus stop", "Remove the last added bus stop.")
        EditMenu.AddItem(UndoLastBusStop)
        Dim FinishEditing As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Finish editing", "Finish and save the route. Only after adding the 2 terminals.")
        EditMenu.AddItem(FinishEditing)
        Dim CancelEditing As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Cancel editing", "Cancel editing and not saving the route.")
        EditMenu.AddItem(CancelEditing)

        '  StationType Menu
        Dim BoardingStop As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Boarding stop", "A start or middle stop, in which clients can enter as well as exit the bus.")
        ' The three station kinds are offered as plain items. Their meaning comes only from which
        ' item the shared select handler receives.
        StationTypeMenu.AddItem(BoardingStop)
        Dim TerminalStop As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Terminal stop", "A last stop, in which all the clients must exit the bus.")
        StationTypeMenu.AddItem(TerminalStop)
        Dim TerminalAndBoardingStop As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Terminal and boarding stop", "A last stop and start stop of the opposite direction, in which only after all the clients exit the bus new clients can enter the bus.")
        StationTypeMenu.AddItem(TerminalAndBoardingStop)

        '  Finishing Menu
        Dim UseCustomBusModel As NativeUI.UIMenuCheckboxItem = New NativeUI.UIMenuCheckboxItem("Use custom bus model", False, "Use a custom installed bus model for this line. If enabled enter the bus model name in the next option. Requires the Edition X of LSBS and an addon bus model installed.")
        ' The checkbox starts unchecked here, while AddMenuItemsFinish later seeds it from
        ' IsCustomBusModel.
        FinishingMenu.AddItem(UseCustomBusModel)
        Dim TypeBusModel As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Type bus model name", "Write the model name / spawn name of the addon bus model to be used in this route.")
        FinishingMenu.AddItem(TypeBusModel)
        Dim SetAutomaticallyLine As NativeUI.UIMenuCheckboxItem = New NativeUI.UIMenuCheckboxItem("Automatically set line number", True, "Set automatically a suitable line number. If disabled enter the line number in the next option.")
        ' Checked means the line number is chosen automatically, so the default True leaves the
        ' Type line number entry unused.
        FinishingMenu.AddItem(SetAutomaticallyLine)
        Dim TypeLineNumber As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Type line number", "Write the line number of this route. You can use numbers and letters. Examples: 15 703 205a 311B FB90 A10c CB")
        FinishingMenu.AddItem(TypeLineNumber)
        Dim CustomLCD As NativeUI.UIMenuCheckboxItem = New NativeUI.UIMenuCheckboxItem("Custom LCD sign", False, "If disabled the LCD sign will not be used (recommended). If enabled you must edit the LCD sign's texture and install it using OpenIV. This feature can be used only if you are using the Edition X of LSBS and a custom bus model.")
        FinishingMenu.AddItem(CustomLCD)
        ' UIMenuListItem takes a List(Of Object), so the numbers are added as strings "1" to "10".
        Dim listItems As List(Of Object) = New List(Of Object)
        For i As Integer = 1 To 10 Step 1
            listItems.Add(i.ToString())
        Next
        ' Start index 0 selects the first entry, "1".
        Dim TextureID As NativeUI.UIMenuListItem = New NativeUI.UIMenuListItem("Texture ID", listItems, 0, "The index of the LCD sign texture inside the bus textures file. For example the texture file lcd_sign_17 its index is 17. Metro Local uses bus.ytd textures and Metro Rapid and Metro Express uses airbus.ytd textures.")
        FinishingMenu.AddItem(TextureID)
        Dim Confirm As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Confirm", "Write description of the route and save it.")
        FinishingMenu.AddItem(Confirm)

        '  Canceling Menu
        Dim No As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("No", "Your progress in creating this route will not be saved.")
        ' No is added before Yes, so No is at index 0 and is the item highlighted first.
        CancelingMenu.AddItem(No)
        Dim Yes As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Yes", "Your progress in creating this route will not be saved.")
        CancelingMenu.AddItem(Yes)

        '  Subscribe to events
        '  ItemSelect Handler
        AddHandler MainMenu.OnItemSelect, AddressOf OnItemSelectHandler
        AddHandler EditMenu.OnItemSelect, AddressOf OnItemSelectHandler
        AddHandler StationTypeMenu.OnItemSelect, AddressOf OnItemSelectHandler
        AddHandler FinishingMenu.OnItemSelect, AddressOf OnItemSelectHandler
        AddHandler CancelingMenu.OnItemSelect, AddressOf OnItemSelectHandler
        '  CheckboxChange Handler
        AddHandler FinishingMenu.OnCheckboxChange, AddressOf OnCheckboxChangeHandler
        '  ListChange Handler
        AddHandler FinishingMenu.OnListChange, AddressOf OnListChangeHandler
    End Sub

    ''' <summary>
    ''' Rebuilds the finishing menu from the current route state. It adds to whatever FinishingMenu
    ''' already holds and subscribes no handlers, since AddMenuItemsAll has already wired this menu.
    ''' </summary>
    Public Sub AddMenuItemsFinish()
        '  Finishing Menu
        Dim UseCustomBusModel As NativeUI.UIMenuCheckboxItem = New NativeUI.UIMenuCheckboxItem("Use custom bus model", IsCustomBusModel, "Use a custom installed bus model for this line. If enabled enter the bus model name in the next option. Requires the Edition X of LSBS and an addon bus model installed.")
        FinishingMenu.AddItem(UseCustomBusModel)
        Dim TypeBusModel As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Type bus model name", "Write the model name / spawn name of the addon bus model to be used in this route.")
        FinishingMenu.AddItem(TypeBusModel)
        ' Inverted because the checkbox means automatic numbering. For example, IsCustomLineString
        ' = True gives an unchecked box.
        Dim SetAutomaticallyLine As NativeUI.UIMenuCheckboxItem = New NativeUI.UIMenuCheckboxItem("Automatically set line number", Not IsCustomLineString, "Set automatically a suitable line number. If disabled enter the line number in the next option.")
        FinishingMenu.AddItem(SetAutomaticallyLine)
        ' The ~c~ prefix is a GTA text colour token that greys the label.
        Dim TypeLineNumber As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("~c~Type line number", "Write the line number of this route. You can use numbers and letters. Examples: 15 703 205a 311B FB90 A10c CB")
        FinishingMenu.AddItem(TypeLineNumber)
        ' Always starts unchecked, which agrees with IsCustomLCD being reset to False at the end.
        Dim CustomLCD As NativeUI.UIMenuCheckboxItem = New NativeUI.UIMenuCheckboxItem("Custom LCD sign", False, "If disabled the LCD sign will not be used (recommended). If enabled you must edit the LCD sign's texture and install it using OpenIV.")
        FinishingMenu.AddItem(CustomLCD)
        Dim listItems As List(Of Object) = New List(Of Object)
        Dim TextureID As NativeUI.UIMenuListItem
        ' A custom bus model always gets ten texture choices, whatever LineType holds.
        If IsCustomBusModel = True Then
            For i As Integer = 1 To 10 Step 1
                listItems.Add(i.ToString())
            Next
        Else
            ' Without a custom model, LineType sets how many texture IDs are offered. Types 1 and
            ' any unlisted value give 10, types 2 and 3 give 7, and type 4 gives 16. For example,
            ' LineType = 4 produces "1" to "16".
            Select Case LineType
                Case 1
                    For i As Integer = 1 To 10 Step 1
                        listItems.Add(i.ToString())
                    Next
                Case 2
                    For i As Integer = 1 To 7 Step 1
                        listItems.Add(i.ToString())
                    Next
                Case 3
                    For i As Integer = 1 To 7 Step 1
                        listItems.Add(i.ToString())
                    Next
                Case 4
                    For i As Integer = 1 To 16 Step 1
                        listItems.Add(i.ToString())
                    Next
                Case Else
                    For i As Integer = 1 To 10 Step 1
                        listItems.Add(i.ToString())
                    Next
            End Select
        End If
        ' Start index 0 selects "1", which matches the CustomLCDID reset below.
        TextureID = New NativeUI.UIMenuListItem("~c~Texture ID", listItems, 0, "The index of the LCD sign texture inside the bus textures file of the bus model. When you open the textures file of the bus, you find LCD textures in order, the very first one its ID is 1, the second one is 2, etc.. For the default bus model the first added texture is the ID 1, not the very first one.")
        FinishingMenu.AddItem(TextureID)
        Dim Confirm As NativeUI.UIMenuItem = New NativeUI.UIMenuItem("Confirm", "Write description of the route and save it.")
        FinishingMenu.AddItem(Confirm)
        '  Reset variables
        CustomLCDID = "1"
        IsCustomLCD = False
    End Sub

#End Region

#End Region

End Class
