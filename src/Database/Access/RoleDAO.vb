Imports System.Text

Imports LorreRen.Common.Business

Namespace Database.Access

Public Class RoleDAO

	Public Sub New()
		MyBase.New()
		InitializeClass
	End Sub

	Private Sub InitializeClass()
	End Sub


    '--------------------------
    ' CRUD Methods
    '--------------------------
    '
    ' Methods to Create a Role, Retrieve a Role(s), 
    ' Update a Role, and Delete a Role
    '     Retrieve Methods
    '         GetByPrimaryKey					returns a Role object by its RoleID
    '         GetRolesWhere				    returns an array of Role objects matching a where clause
    '         GetRolesTableWhere				returns a DataTable matching a where clause
    '         GetAllRoles						returns a list of all Role objects
    '         Insert							inserts a Role object into the database
    '         Update							updates a Role object in the database
    '         Delete							deletes a Role object from the database
    '--------------------

    ' Get a Role object
    ' Returns a Role object
    Public Function GetByPrimaryKey(RoleID As Integer) As Role
        Dim sql As StringBuilder = New StringBuilder
		' Build the sql statement with the soures and search criteria.
        sql.Append("SELECT * FROM [Roles] WHERE ")
        sql.Append(" [RoleID]=" & RoleID.ToString)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)

        Dim row As DataRow = Nothing
        If dt.Rows.Count = 0 Then Return Nothing
        row = dt.Rows(0)
        Dim obj As Role = New Role
         obj.RoleID = CType(dbUtility.NullToZero(row("RoleID")),Integer)
         obj.CommunityID = CType(dbUtility.NullToZero(row("CommunityID")),Integer)
         obj.Description = dbUtility.NullToString(row("Description"))
         obj.Expiration = dbUtility.NullToDate(row("Expiration"))
         obj.IsManager = dbUtility.NullToBool(row("IsManager"))
         obj.Name = dbUtility.NullToString(row("Name"))
         obj.StartDate = dbUtility.NullToDate(row("StartDate"))

        Return obj
    End Function


    ' Get Role objects
    ' Returns an array of Role objects
    Public Function GetRolesWhere(WhereSQL As String) As Role()
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Roles] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        Dim row As DataRow = Nothing
		Dim objCol As ArrayList = New ArrayList

		Dim i As Integer = 0
		Do While i <= (dt.Rows.Count - 1)
            row = dt.Rows(i)
             Dim obj As Role = New Role
             obj.RoleID = CType(dbUtility.NullToZero(row("RoleID")),Integer)
             obj.CommunityID = CType(dbUtility.NullToZero(row("CommunityID")),Integer)
             obj.Description = dbUtility.NullToString(row("Description"))
             obj.Expiration = dbUtility.NullToDate(row("Expiration"))
             obj.IsManager = dbUtility.NullToBool(row("IsManager"))
             obj.Name = dbUtility.NullToString(row("Name"))
             obj.StartDate = dbUtility.NullToDate(row("StartDate"))
			objCol.Add(obj)
			i+=1
		Loop
		Return CType(objCol.ToArray(GetType(Role)), Role())
    End Function

    ' Get Roles
    ' Returns a DataTable 
    Public Function GetRolesTableWhere(WhereSQL As String) As DataTable
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Roles] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        dt.TableName = "Roles"

        Return dt
    End Function

    ' Get all Role objects
    ' Returns a list of Role objects
    Public Function GetAllRoles() As List(Of Role)
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Roles]")

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        Dim row As DataRow = Nothing
        Dim objCol As List(Of Role) = New List(Of Role)

        Dim i As Integer = 0
        Do While i <= (dt.Rows.Count - 1)
            row = dt.Rows(i)
             Dim obj As Role = New Role
             obj.RoleID = CType(dbUtility.NullToZero(row("RoleID")),Integer)
             obj.CommunityID = CType(dbUtility.NullToZero(row("CommunityID")),Integer)
             obj.Description = dbUtility.NullToString(row("Description"))
             obj.Expiration = dbUtility.NullToDate(row("Expiration"))
             obj.IsManager = dbUtility.NullToBool(row("IsManager"))
             obj.Name = dbUtility.NullToString(row("Name"))
             obj.StartDate = dbUtility.NullToDate(row("StartDate"))
            objCol.Add(obj)
            i+=1
        Loop
        Return objCol
    End Function

    ' Insert a Role object
    ' Returns the value returned by the insert
    Public Function Insert(biz As Role) As Integer
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder

        sql.Append("INSERT INTO [Roles] ( ")
		sql.Append("[CommunityID], ")
		sql.Append("[Description], ")
		sql.Append("[Expiration], ")
		sql.Append("[IsManager], ")
		sql.Append("[Name], ")
		sql.Append("[StartDate] ")
		sql.Append(") VALUES ( ")
        sql.Append("'" & biz.CommunityID.ToString & "'")
        sql.Append(", ")
        sql.Append(ControlChars.Quote & biz.Description.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
        sql.Append(", ")
        sql.Append("'" & biz.Expiration.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'")
        sql.Append(", ")
        sql.Append("" & biz.IsManager.ToString & "")
        sql.Append(", ")
        sql.Append(ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
        sql.Append(", ")
        sql.Append("'" & biz.StartDate.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'")
        sql.Append(")")

        Return AccessDb.Insert(sql.ToString, True)
    End Function

    ' Update a Role object
    ' Updates a Role object
    Public Sub Update(biz As Role)
        Dim sql As StringBuilder = New StringBuilder

        sql.Append("UPDATE [Roles] ")
        sql.Append(" SET ")
  	    sql.Append(" [CommunityID]=" & "'" & biz.CommunityID.ToString  & "'" & ", ")
 	    sql.Append(" [Description]=" & ControlChars.Quote & biz.Description.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)  & ControlChars.Quote & ", ")
 	    sql.Append(" [Expiration]=" & "'" & biz.Expiration.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)  & "'" & ", ")
        sql.Append(" [IsManager]=" & biz.IsManager.ToString & ", ")
 	    sql.Append(" [Name]=" & ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)  & ControlChars.Quote & ", ")
 	    sql.Append(" [StartDate]=" & "'" & biz.StartDate.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)  & "'" & " ")
        sql.Append(" WHERE [RoleID]=" & biz.RoleID.ToString)

        AccessDb.Update(sql.ToString)
    End Sub

    ' Delete a Role object
    ' Deletes a Role object
    Public Sub Delete(RoleID As Integer)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("DELETE * FROM [Roles] WHERE ")
        sql.Append(" [RoleID]=" & RoleID.ToString)

        AccessDb.Update(sql.ToString)
    End Sub

    ' Deletes a Role object
    Public Sub DeleteWhere(WhereSQL As String)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("DELETE * FROM [Roles] WHERE ")
        sql.Append(WhereSQL)

        AccessDb.Update(sql.ToString)
    End Sub


    '-----------------------------
	'  Relationship Methods
    '-----------------------------
	' Get collection UserInRole list by parent Role
	Public Function GetUserInRoles(biz As Role) As ArrayList
        ' Build the sql statement with the soures and search criteria.
		Dim sql As StringBuilder = New StringBuilder
		sql.Append("SELECT * FROM [UserInRoles] ")
		sql.Append(" WHERE ")
		sql.Append(" [UserInRoles].[RoleID]=" & biz.RoleID.ToString)


        ' get data from the database
        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
		Dim row As DataRow

		' Create Business object collection to hold objects
		Dim objCol As ArrayList = New ArrayList()

		Dim i As Integer = 0
		' fill business object list with database records
		Do While i <= dt.Rows.Count -1
			row = dt.Rows(i)
			Dim UserInRoleID as Integer = CType(dbUtility.NullToZero(row("UserInRoleID")),Integer)
			Dim RoleID2 as Integer = CType(dbUtility.NullToZero(row("RoleID")),Integer)
			Dim UserID as Integer = CType(dbUtility.NullToZero(row("UserID")),Integer)
			objCol.Add(New UserInRole(UserInRoleID,RoleID2,UserID))
			i+=1
		Loop
		Return objCol
	End Function

End Class
End Namespace
