' Stand-in for NativeUI: the menus the script builds, with the members it calls. The first visible menu of a
' pool takes the player's menu control of a tick (up, down, left, right, select, back); the visible menus are
' printed when the tick ends, each with its banner, which must exist as in the game.
Imports System.Drawing
Imports GTA

Namespace NativeUI

    Public Class MenuPool
        Private ReadOnly menus As New List(Of UIMenu)

        ''' <summary>The pools processed in this tick; the host prints their visible menus when it ends.</summary>
        Friend Shared ReadOnly Processed As New List(Of MenuPool)

        Public Sub Add(menu As UIMenu)
            menus.Add(menu)
        End Sub

        Public Sub RefreshIndex()
            For Each menu As UIMenu In menus
                menu.Selection = 0
            Next
        End Sub

        Public Sub ProcessMenus()
            Dim active As UIMenu = menus.FirstOrDefault(Function(menu) menu.Visible)
            If active IsNot Nothing AndAlso Game.Control IsNot Nothing Then active.Control(Game.Control)
            Processed.Add(Me)
        End Sub

        Friend Sub Draw()
            For Each menu As UIMenu In menus.Where(Function(m) m.Visible)
                menu.Draw()
            Next
        End Sub
    End Class

    Public Class UIMenu
        Public ReadOnly MenuItems As New List(Of UIMenuItem)
        Public Property Visible As Boolean
        Friend Selection As Integer
        Private ReadOnly subtitle As String
        Private ReadOnly banner As String

        Public Event OnItemSelect(sender As UIMenu, selectedItem As UIMenuItem, index As Integer)
        Public Event OnCheckboxChange(sender As UIMenu, checkboxItem As UIMenuCheckboxItem, checked As Boolean)
        Public Event OnListChange(sender As UIMenu, listItem As UIMenuListItem, newIndex As Integer)

        ''' <summary>
        ''' Only the subtitle and the banner file are kept. The title and offset are ignored, while
        ''' NativeUI draws the title on the banner and places the menu by the offset.
        ''' </summary>
        Public Sub New(title As String, subtitle As String, offset As Point, spriteLibrary As String)
            Me.subtitle = subtitle
            banner = spriteLibrary
        End Sub

        Public Sub AddItem(item As UIMenuItem)
            MenuItems.Add(item)
        End Sub

        Public Sub Clear()
            MenuItems.Clear()
        End Sub

        Friend Sub Control(name As String)
            If name = "back" Then Visible = False
            If MenuItems.Count = 0 Then Return
            Selection = System.Math.Min(Selection, MenuItems.Count - 1)
            Dim item As UIMenuItem = MenuItems(Selection)
            Select Case name
                Case "up"
                    Selection = (Selection + MenuItems.Count - 1) Mod MenuItems.Count
                Case "down"
                    Selection = (Selection + 1) Mod MenuItems.Count
                Case "left", "right"
                    Dim list As UIMenuListItem = TryCast(item, UIMenuListItem)
                    If list IsNot Nothing Then
                        list.Index = (list.Index + If(name = "left", list.Items.Count - 1, 1)) Mod list.Items.Count
                        RaiseEvent OnListChange(Me, list, list.Index)
                    End If
                Case "select"
                    Dim box As UIMenuCheckboxItem = TryCast(item, UIMenuCheckboxItem)
                    If box IsNot Nothing Then
                        box.Checked = Not box.Checked
                        RaiseEvent OnCheckboxChange(Me, box, box.Checked)
                    Else
                        RaiseEvent OnItemSelect(Me, item, Selection)
                    End If
            End Select
        End Sub

        Friend Sub Draw()
            UI.DrawTexture(banner, 0, 0, 0, Point.Empty, Size.Empty)
            Console.WriteLine("menu: " & subtitle)
            For index As Integer = 0 To MenuItems.Count - 1
                Console.WriteLine(If(index = Selection, "  > ", "    ") & MenuItems(index).ToString())
            Next
        End Sub
    End Class

    Public Class UIMenuItem
        Public Property Text As String

        ''' <summary>
        ''' The description is dropped, while NativeUI shows it under the menu for the highlighted
        ''' item.
        ''' </summary>
        Public Sub New(text As String, description As String)
            Me.Text = text
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class UIMenuCheckboxItem
        Inherits UIMenuItem
        Public Property Checked As Boolean

        Public Sub New(text As String, check As Boolean, description As String)
            MyBase.New(text, description)
            Checked = check
        End Sub

        Public Overrides Function ToString() As String
            Return If(Checked, "[x] ", "[ ] ") & Text
        End Function
    End Class

    Public Class UIMenuListItem
        Inherits UIMenuItem
        Public ReadOnly Property Items As List(Of Object)
        Public Property Index As Integer

        Public Sub New(text As String, items As List(Of Object), index As Integer, description As String)
            MyBase.New(text, description)
            Me.Items = items
            Me.Index = index
        End Sub

        Public Overrides Function ToString() As String
            Return Text & " < " & Items(Index).ToString() & " >"
        End Function
    End Class

End Namespace
