Imports System.Text

Imports LorreRen.Common.Business

Namespace Database.Access

Public Class UserDAO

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
    ' Methods to Create a User, Retrieve a User(s), 
    ' Update a User, and Delete a User
    '     Retrieve Methods
    '         GetByPrimaryKey					returns a User object by its UserID
    '         GetUsersWhere				    returns an array of User objects matching a where clause
    '         GetUsersTableWhere				returns a DataTable matching a where clause
    '         GetAllUsers						returns a list of all User objects
    '         Insert							inserts a User object into the database
    '         Update							updates a User object in the database
    '         Delete							deletes a User object from the database
    '--------------------

    ' Get a User object
    ' Returns a User object
    Public Function GetByPrimaryKey(UserID As Integer) As User
        Dim sql As StringBuilder = New StringBuilder
		' Build the sql statement with the soures and search criteria.
        sql.Append("SELECT * FROM [Users] WHERE ")
        sql.Append(" [UserID]=" & UserID.ToString)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)

        Dim row As DataRow = Nothing
        If dt.Rows.Count = 0 Then Return Nothing
        row = dt.Rows(0)
        Dim obj As User = New User
         obj.UserID = CType(dbUtility.NullToZero(row("UserID")),Integer)
         obj.DateStamp = dbUtility.NullToDate(row("DateStamp"))
         obj.Name = dbUtility.NullToString(row("Name"))

        Return obj
    End Function


    ' Get User objects
    ' Returns an array of User objects
    Public Function GetUsersWhere(WhereSQL As String) As User()
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Users] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        Dim row As DataRow = Nothing
		Dim objCol As ArrayList = New ArrayList

		Dim i As Integer = 0
		Do While i <= (dt.Rows.Count - 1)
            row = dt.Rows(i)
             Dim obj As User = New User
             obj.UserID = CType(dbUtility.NullToZero(row("UserID")),Integer)
             obj.DateStamp = dbUtility.NullToDate(row("DateStamp"))
             obj.Name = dbUtility.NullToString(row("Name"))
			objCol.Add(obj)
			i+=1
		Loop
		Return CType(objCol.ToArray(GetType(User)), User())
    End Function

    ' Get Users
    ' Returns a DataTable 
    Public Function GetUsersTableWhere(WhereSQL As String) As DataTable
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Users] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        dt.TableName = "Users"

        Return dt
    End Function

    ' Get all User objects
    ' Returns a list of User objects
    Public Function GetAllUsers() As List(Of User)
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Users]")

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        Dim row As DataRow = Nothing
        Dim objCol As List(Of User) = New List(Of User)

        Dim i As Integer = 0
        Do While i <= (dt.Rows.Count - 1)
            row = dt.Rows(i)
             Dim obj As User = New User
             obj.UserID = CType(dbUtility.NullToZero(row("UserID")),Integer)
             obj.DateStamp = dbUtility.NullToDate(row("DateStamp"))
             obj.Name = dbUtility.NullToString(row("Name"))
            objCol.Add(obj)
            i+=1
        Loop
        Return objCol
    End Function

    ' Insert a User object
    ' Returns the value returned by the insert
    Public Function Insert(biz As User) As Integer
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder

        sql.Append("INSERT INTO [Users] ( ")
 		sql.Append("[DateStamp], ")
		sql.Append("[Name] ")
		sql.Append(") VALUES ( ")
        sql.Append("'" & biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'")
        sql.Append(", ")
        sql.Append(ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
        sql.Append(")")

        Return AccessDb.Insert(sql.ToString, True)
    End Function

    ' Update a User object
    ' Updates a User object
    Public Sub Update(biz As User)
        Dim sql As StringBuilder = New StringBuilder

        sql.Append("UPDATE [Users] ")
        sql.Append(" SET ")
 	    sql.Append(" [DateStamp]=" & "'" & biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)  & "'" & ", ")
 	    sql.Append(" [Name]=" & ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)  & ControlChars.Quote & " ")
        sql.Append(" WHERE [UserID]=" & biz.UserID.ToString)

        AccessDb.Update(sql.ToString)
    End Sub

    ' Delete a User object
    ' Deletes a User object
    Public Sub Delete(UserID As Integer)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("DELETE * FROM [Users] WHERE ")
        sql.Append(" [UserID]=" & UserID.ToString)

        AccessDb.Update(sql.ToString)
    End Sub

    ' Deletes a User object
    Public Sub DeleteWhere(WhereSQL As String)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("DELETE * FROM [Users] WHERE ")
        sql.Append(WhereSQL)

        AccessDb.Update(sql.ToString)
    End Sub


    '-----------------------------
	'  Relationship Methods
    '-----------------------------
	' Get collection Member list by parent User
	Public Function GetMembers(biz As User) As ArrayList
        ' Build the sql statement with the soures and search criteria.
		Dim sql As StringBuilder = New StringBuilder
		sql.Append("SELECT * FROM [Members] ")
		sql.Append(" WHERE ")
		sql.Append(" [Members].[UserID]=" & biz.UserID.ToString)


        ' get data from the database
        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
		Dim row As DataRow

		' Create Business object collection to hold objects
		Dim objCol As ArrayList = New ArrayList()

		Dim i As Integer = 0
		' fill business object list with database records
		Do While i <= dt.Rows.Count -1
			row = dt.Rows(i)
			Dim MemberID as Integer = CType(dbUtility.NullToZero(row("MemberID")),Integer)
			Dim AddressID as Integer = CType(dbUtility.NullToZero(row("AddressID")),Integer)
			Dim Answer as String = dbUtility.NullToString(row("Answer"))
			Dim Biography as String = dbUtility.NullToString(row("Biography"))
			Dim BirthDate as DateTime = dbUtility.NullToDate(row("BirthDate"))
			Dim Comment as String = dbUtility.NullToString(row("Comment"))
			Dim DateStamp as DateTime = dbUtility.NullToDate(row("DateStamp"))
			Dim Email as String = dbUtility.NullToString(row("Email"))
			Dim Extension as Integer = CType(dbUtility.NullToZero(row("Extension")),Integer)
			Dim IsActive as Boolean = dbUtility.NullToBool(row("IsActive"))
			Dim IsApproved as Boolean = dbUtility.NullToBool(row("IsApproved"))
			Dim IsLocked as Boolean = dbUtility.NullToBool(row("IsLocked"))
			Dim LastLoginDate as DateTime = dbUtility.NullToDate(row("LastLoginDate"))
			Dim Name as String = dbUtility.NullToString(row("Name"))
			Dim Notes as String = dbUtility.NullToString(row("Notes"))
			Dim Number as String = dbUtility.NullToString(row("Number"))
			Dim Password as String = dbUtility.NullToString(row("Password"))
			Dim Phone as String = dbUtility.NullToString(row("Phone"))
			Dim PictureURL as String = dbUtility.NullToString(row("PictureURL"))
			Dim Question as String = dbUtility.NullToString(row("Question"))
			Dim Title as String = dbUtility.NullToString(row("Title"))
			Dim UserID2 as Integer = CType(dbUtility.NullToZero(row("UserID")),Integer)
			objCol.Add(New Member(MemberID,AddressID,Answer,Biography,BirthDate,Comment,DateStamp,Email,Extension,IsActive,IsApproved,IsLocked,LastLoginDate,Name,Notes,Number,Password,Phone,PictureURL,Question,Title,UserID2))
			i+=1
		Loop
		Return objCol
	End Function

	' Get collection UserInRole list by parent User
	Public Function GetUserInRoles(biz As User) As ArrayList
        ' Build the sql statement with the soures and search criteria.
		Dim sql As StringBuilder = New StringBuilder
		sql.Append("SELECT * FROM [UserInRoles] ")
		sql.Append(" WHERE ")
		sql.Append(" [UserInRoles].[UserID]=" & biz.UserID.ToString)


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
			Dim RoleID as Integer = CType(dbUtility.NullToZero(row("RoleID")),Integer)
			Dim UserID2 as Integer = CType(dbUtility.NullToZero(row("UserID")),Integer)
			objCol.Add(New UserInRole(UserInRoleID,RoleID,UserID2))
			i+=1
		Loop
		Return objCol
	End Function

End Class
End Namespace
