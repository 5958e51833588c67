<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Window1
	Inherits Wisej.Web.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Web Forms Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Web Forms Designer
	'It can be modified using the Web Forms Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.MainMenu1 = New Wisej.Web.MainMenu(Me.components)
		Me.btnAddThreeMenuItems = New Wisej.Web.Button()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Name = "MainMenu1"
		'
		'btnAddThreeMenuItems
		'
		Me.btnAddThreeMenuItems.Location = New System.Drawing.Point(205, 110)
		Me.btnAddThreeMenuItems.Name = "btnAddThreeMenuItems"
		Me.btnAddThreeMenuItems.Size = New System.Drawing.Size(294, 27)
		Me.btnAddThreeMenuItems.TabIndex = 0
		Me.btnAddThreeMenuItems.Text = "Refresh Menus with 3 items"
		'
		'Window1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = Wisej.Web.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(736, 432)
		Me.Controls.Add(Me.btnAddThreeMenuItems)
		Me.Menu = Me.MainMenu1
		Me.Name = "Window1"
		Me.Text = "Window1"
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents MainMenu1 As Wisej.Web.MainMenu
	Friend WithEvents btnAddThreeMenuItems As Wisej.Web.Button
End Class
