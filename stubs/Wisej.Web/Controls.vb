' Stand-in for the Wisej.Web framework, which can't be had here: only the members that
' DynamicMenuTest calls. Host.vb serves what these classes show as a plain HTML page.

Public Enum AutoScaleMode
	Font
End Enum

Public Enum MessageBoxIcon
	Information
End Enum

Public Class Control
	Inherits Component

	Public Property Name As String
	Public Property Text As String
	Public Property Location As Point
	Public Property Size As Size
	Public Property TabIndex As Integer

	' The page is drawn as a plain list, so there is no layout to suspend or resume.
	Public Sub SuspendLayout()
	End Sub

	Public Sub ResumeLayout(performLayout As Boolean)
	End Sub
End Class

Public Class Form
	Inherits Control

	Public Property AutoScaleDimensions As SizeF
	Public Property AutoScaleMode As AutoScaleMode
	Public Property ClientSize As Size
	Public Property Menu As MainMenu
	Public ReadOnly Property Controls As New List(Of Control)

	''' <summary>Puts the form on the current session's page.</summary>
	Public Sub Show()
		Host.Current.Forms.Add(Me)
	End Sub
End Class

Public Class Button
	Inherits Control

	Public Event Click As EventHandler

	Friend Sub PerformClick()
		RaiseEvent Click(Me, EventArgs.Empty)
	End Sub
End Class

Public Class MenuItem
	Public Property Name As String
	Public Property Text As String
	Public Property Enabled As Boolean
	Public Property Visible As Boolean
End Class

Public Class MenuItemEventArgs
	Inherits EventArgs

	Public ReadOnly Property MenuItem As MenuItem

	Public Sub New(item As MenuItem)
		MenuItem = item
	End Sub
End Class

Public Class MainMenu
	Inherits Component

	Public Event MenuItemClicked(sender As Object, e As MenuItemEventArgs)
	Public Event MenuItemAdded(sender As Object, e As MenuItemEventArgs)
	Public Event MenuItemRemoved(sender As Object, e As MenuItemEventArgs)

	Public Property Name As String
	Public ReadOnly Property MenuItems As MenuItemCollection

	Public Sub New(container As IContainer)
		container.Add(Me)
		MenuItems = New MenuItemCollection(Me)
	End Sub

	' The host draws the whole page anew after each request, so there is nothing to redraw here.
	Public Sub Update()
	End Sub

	Friend Sub OnClicked(item As MenuItem)
		RaiseEvent MenuItemClicked(Me, New MenuItemEventArgs(item))
	End Sub

	Friend Sub OnAdded(item As MenuItem)
		RaiseEvent MenuItemAdded(Me, New MenuItemEventArgs(item))
	End Sub

	Friend Sub OnRemoved(item As MenuItem)
		RaiseEvent MenuItemRemoved(Me, New MenuItemEventArgs(item))
	End Sub
End Class

Public Class MenuItemCollection
	Inherits ObjectModel.Collection(Of MenuItem)

	Private ReadOnly owner As MainMenu

	Friend Sub New(owner As MainMenu)
		Me.owner = owner
	End Sub

	Protected Overrides Sub InsertItem(index As Integer, item As MenuItem)
		MyBase.InsertItem(index, item)
		owner.OnAdded(item)
	End Sub

	Protected Overrides Sub ClearItems()
		Dim removed = Me.ToList()
		MyBase.ClearItems()
		For Each menuItem In removed
			owner.OnRemoved(menuItem)
		Next
	End Sub
End Class

Public NotInheritable Class AlertBox
	''' <summary>Puts the alert on the current session's page; outside a session there is no page.</summary>
	Public Shared Sub Show(text As String, icon As MessageBoxIcon)
		Host.Current?.Alerts.Add(icon.ToString() & ": " & text)
	End Sub
End Class

Public NotInheritable Class Application
	Public Shared Sub Update(context As Object, action As Action)
		If action IsNot Nothing Then action()
	End Sub
End Class
