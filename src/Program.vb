''' <summary>
''' Starts the app by showing Window1 with a two-item menu already built.
''' </summary>
Module Program
	Sub Main()
		Dim form As New Window1
		form.AddMenuItems(2)
		form.Show()
	End Sub
End Module
