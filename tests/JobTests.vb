' One test for each job, run through the host as a browser runs it, then the rules they rest on.
Public Class JobTests
	Private Const Port = 8125

	''' <summary>
	''' Runs once for the class before its first test, so every test shares one server; Start reads
	''' Default.json beside the running assembly to find the startup to invoke.
	''' </summary>
	Shared Sub New()
		Host.Start(Port)
	End Sub

	' A browser's request: the session's cookie, if it has one, and the clicked control's name.
	Private Shared Function Browse(query As String, ByRef cookie As String) As String
		Using web As New WebClient
			' With no cookie the host opens a new session and invokes the startup, so each test's
			' first Browse gets a fresh window.
			If cookie IsNot Nothing Then web.Headers.Add(HttpRequestHeader.Cookie, cookie)
			Dim page = web.DownloadString("http://127.0.0.1:" & Port & "/" & query)
			' The host's Set-Cookie value "session=id" is sent back unchanged as the Cookie
			' header; a reply without one keeps the old cookie.
			cookie = If(web.ResponseHeaders("Set-Cookie"), cookie)
			Return WebUtility.HtmlDecode(page)
		End Using
	End Function

	Private Shared Function Alerts(page As String) As String()
		' Each alert is drawn as "<li>Information: text</li>", so the chunk before the first split
		' is dropped; "<ul><li>Information: A</li><li>Information: B</li>" gives {"A", "B"}.
		Return page.Split({"<li>Information: "}, StringSplitOptions.None).Skip(1).Select(Function(a) a.Remove(a.IndexOf("</li>"))).ToArray()
	End Function

	<Fact>
	Public Sub OpeningStartsASessionWithTwoMenuItemsOnce()
		Dim cookie As String = Nothing
		Dim page = Browse("", cookie)
		Assert.Contains("<h2>Window1</h2>", page)
		Assert.Contains("<nav><button name=""click"" value=""mnu1"">Item 1</button><button name=""click"" value=""mnu2"">Item 2</button></nav>", page)
		Assert.Contains(">Refresh Menus with 3 items</button>", page)
		Assert.Equal({"Adding menu item 'mnu1'", "Adding menu item 'mnu2'"}, Alerts(page))

		' The same session is not started again, and its alerts are shown once.
		page = Browse("", cookie)
		Assert.Contains(">Item 2</button></nav>", page)
		Assert.Empty(Alerts(page))
	End Sub

	<Fact>
	Public Sub RefreshRemovesEveryItemThenAddsThree()
		Dim cookie As String = Nothing
		Browse("", cookie)
		' The host handles the click before drawing, so this page holds the click's alerts.
		Dim page = Browse("?click=btnAddThreeMenuItems", cookie)
		Assert.Contains(">Item 1</button><button name=""click"" value=""mnu2"">Item 2</button><button name=""click"" value=""mnu3"">Item 3</button></nav>", page)
		Assert.Equal({"REMOVING menu item 'mnu1'", "REMOVING menu item 'mnu2'",
			"Adding menu item 'mnu1'", "Adding menu item 'mnu2'", "Adding menu item 'mnu3'"}, Alerts(page))

		page = Browse("?click=btnAddThreeMenuItems", cookie)
		Assert.Equal({"REMOVING menu item 'mnu1'", "REMOVING menu item 'mnu2'", "REMOVING menu item 'mnu3'",
			"Adding menu item 'mnu1'", "Adding menu item 'mnu2'", "Adding menu item 'mnu3'"}, Alerts(page))
	End Sub

	<Fact>
	Public Sub ClickingAMenuItemNamesIt()
		Dim cookie As String = Nothing
		Browse("", cookie)
		Assert.Equal({"Item 2 was clicked"}, Alerts(Browse("?click=mnu2", cookie)))
	End Sub

	<Fact>
	Public Sub AddMenuItemsLeavesNItemsAndNoneForZero()
		' Built directly, with no request, to check the menu's items alone.
		Dim window As New DynamicMenuTest.Window1
		window.AddMenuItems(3)
		Assert.Equal({"Item 1", "Item 2", "Item 3"}, window.Menu.MenuItems.Select(Function(m) m.Text))
		window.AddMenuItems(0)
		Assert.Empty(window.Menu.MenuItems)
	End Sub
End Class
