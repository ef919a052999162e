Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports LorreRen.Database.Access

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A temporary web root whose App_Data holds a fresh dbMembers.mdb made from the shipped schema,
''' with the request that AccessDb's shared constructor needs for Server.MapPath.
''' </summary>
Public Module TestWeb

	Private m_Started As Boolean = False

	Public DatabaseFile As String

	Public Sub Start()
		If m_Started Then Return
		Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
		Directory.CreateDirectory(Path.Combine(root, "App_Data"))
		DatabaseFile = Path.Combine(root, "App_Data", "dbMembers.mdb")
		AppDomain.CurrentDomain.SetData(".appPath", root & "/")
		AppDomain.CurrentDomain.SetData(".appVPath", "/")
		HttpContext.Current = New HttpContext(New SimpleWorkerRequest("default.aspx", "", New StringWriter()))
		AccessDb.Update(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "dbMembers.sql")))
		m_Started = True
	End Sub

End Module
