' Stand-in for the Wisej.Web web server and renderer, which can't be had here: a plain HTTP server
' on 127.0.0.1 that calls the startup named in Default.json once for each new browser session (a
' cookie) and answers with an HTML page of that session's forms and of the alerts raised since its
' last page. Each menu item and button is a form button; a click sends ?click=Name to the page.

Public Module Host
	Friend Class Session
		Public ReadOnly Forms As New List(Of Form)
		Public ReadOnly Alerts As New List(Of String)
	End Class

	Friend Current As Session
	Private ReadOnly sessions As New Dictionary(Of String, Session)
	Private startup As MethodInfo

	''' <summary>Serves the app beside this program; the argument is the port, 8080 by default.</summary>
	Sub Main(args As String())
		Dim port = If(args.Length > 0, CInt(args(0)), 8080)
		Start(port)
		Console.WriteLine("Serving on http://127.0.0.1:" & port & "/")
		Thread.Sleep(Timeout.Infinite)
	End Sub

	Public Sub Start(port As Integer)
		Dim settings = New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, String))(
			File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Default.json")))
		' "Namespace.Module.Method, Assembly"
		Dim names = settings("startup").Split(","c)
		Dim dot = names(0).LastIndexOf("."c)
		startup = Assembly.Load(names(1).Trim()).GetType(names(0).Remove(dot), True).GetMethod(names(0).Substring(dot + 1))
		Dim listener As New HttpListener
		listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
		listener.Start()
		Call New Thread(Sub()
							Do
								Serve(listener.GetContext())
							Loop
						End Sub) With {.IsBackground = True}.Start()
	End Sub

	Private Sub Serve(context As HttpListenerContext)
		Dim response = context.Response
		If context.Request.Url.AbsolutePath <> "/" Then
			response.StatusCode = 404
			response.Close()
			Return
		End If
		Dim id = context.Request.Cookies("session")?.Value
		If id Is Nothing OrElse Not sessions.TryGetValue(id, Current) Then
			id = Guid.NewGuid().ToString("N")
			Current = New Session
			sessions(id) = Current
			startup.Invoke(Nothing, Nothing)
			response.AppendHeader("Set-Cookie", "session=" & id)
		End If
		Click(context.Request.QueryString("click"))
		Dim page = Encoding.UTF8.GetBytes(Draw())
		response.ContentType = "text/html; charset=utf-8"
		response.OutputStream.Write(page, 0, page.Length)
		response.Close()
	End Sub

	Private Sub Click(name As String)
		For Each form In Current.Forms
			Dim item = form.Menu?.MenuItems.FirstOrDefault(Function(m) m.Name = name)
			If item IsNot Nothing Then
				form.Menu.OnClicked(item)
				Return
			End If
			Dim button = form.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Name = name)
			If button IsNot Nothing Then
				button.PerformClick()
				Return
			End If
		Next
	End Sub

	Private Function Draw() As String
		Dim html As New StringBuilder("<!DOCTYPE html><meta charset=""utf-8""><title>DynamicMenuTest</title><form>")
		For Each form In Current.Forms
			html.Append("<h2>" & WebUtility.HtmlEncode(form.Text) & "</h2><nav>")
			If form.Menu IsNot Nothing Then
				For Each item In form.Menu.MenuItems.Where(Function(m) m.Visible)
					html.Append(ClickButton(item.Name, item.Text))
				Next
			End If
			html.Append("</nav><p>")
			For Each button In form.Controls.OfType(Of Button)
				html.Append(ClickButton(button.Name, button.Text))
			Next
			html.Append("</p>")
		Next
		html.Append("</form><ul>")
		For Each alert In Current.Alerts
			html.Append("<li>" & WebUtility.HtmlEncode(alert) & "</li>")
		Next
		Current.Alerts.Clear()
		Return html.Append("</ul>").ToString()
	End Function

	Private Function ClickButton(name As String, text As String) As String
		Return "<button name=""click"" value=""" & WebUtility.HtmlEncode(name) & """>" & WebUtility.HtmlEncode(text) & "</button>"
	End Function
End Module
