Imports System.IO
Imports System.Web
Imports System.Web.Hosting

''' <summary>
''' Plays the web server's part for one request: Example.exe "name=Ann" runs members.axd with that
''' query in the web root above bin/ and prints the response.
''' </summary>
Public Class Host
	Inherits MarshalByRefObject

	Public Sub Process(ByVal page As String, ByVal query As String)
		HttpRuntime.ProcessRequest(New SimpleWorkerRequest(page, query, Console.Out))
	End Sub

	Public Shared Sub Main(ByVal args() As String)
		Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ".."))
		Dim web As Host = CType(ApplicationHost.CreateApplicationHost(GetType(Host), "/", root), Host)
		web.Process("members.axd", If(args.Length > 0, args(0), ""))
	End Sub

End Class
