' Window1 rebuilds its main menu on demand and shows an alert for each menu click and for each
' item added or removed. AddMenuItems clears the menu and then refills it.
Imports Wisej.Web

Public Class Window1
	Private Sub btnAddThreeMenuItems_Click(sender As Object, e As EventArgs) Handles btnAddThreeMenuItems.Click
		AddMenuItems(3)
	End Sub

	Public Sub AddMenuItems(n As Integer)
		Dim newMenuItem As MenuItem = Nothing
		' Clearing first leaves exactly n items afterwards, e.g. AddMenuItems(3) after startup
		' replaces mnu1 and mnu2 with mnu1 through mnu3.
		If MainMenu1.MenuItems.Count > 0 Then
			MainMenu1.MenuItems.Clear()
		End If
		' With n of zero or less the loop body is skipped and the menu stays empty.
		For i = 1 To n
			newMenuItem = New MenuItem
			newMenuItem.Name = "mnu" & i.ToString
			newMenuItem.Text = "Item " & i.ToString
			newMenuItem.Enabled = True
			newMenuItem.Visible = True
			MainMenu1.MenuItems.Add(newMenuItem)
		Next
		' redraw
		MainMenu1.Update()
		Application.Update(MainMenu1, Nothing)
	End Sub


	Private Sub MainMenu1_MenuItemClicked(sender As Object, e As MenuItemEventArgs) Handles MainMenu1.MenuItemClicked
		AlertBox.Show(e.MenuItem.Text & " was clicked", MessageBoxIcon.Information)
	End Sub

	Private Sub MainMenu1_MenuItemAdded(sender As Object, e As MenuItemEventArgs) Handles MainMenu1.MenuItemAdded
		AlertBox.Show("Adding menu item '" & e.MenuItem.Name & "'", MessageBoxIcon.Information)
	End Sub

	Private Sub MainMenu1_MenuItemRemoved(sender As Object, e As MenuItemEventArgs) Handles MainMenu1.MenuItemRemoved
		AlertBox.Show("REMOVING menu item '" & e.MenuItem.Name & "'", MessageBoxIcon.Information)
	End Sub
End Class
