Imports System.Web
Imports LorreRen.Common.Business
Imports LorreRen.Database

''' <summary>
''' members.axd?name=Ann adds a member named Ann, then writes every member, one a line.
''' </summary>
Public Class MembersHandler
	Implements IHttpHandler

	Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
		Get
			Return False
		End Get
	End Property

	Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
		Dim facade As New MemberFacade
		Dim name As String = context.Request.QueryString("name")
		If Not String.IsNullOrEmpty(name) Then
			facade.InsertMember(New Member With {.Name = name})
		End If
		For Each biz As Member In facade.GetAllMembers()
			context.Response.Write(biz.ToString() & vbLf)
		Next
	End Sub

End Class
