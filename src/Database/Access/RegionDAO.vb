Imports System.Text

Imports LorreRen.Common.Business

Namespace Database.Access

Public Class RegionDAO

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
    ' Methods to Create a Region, Retrieve a Region(s), 
    ' Update a Region, and Delete a Region
    '     Retrieve Methods
    '         GetByPrimaryKey					returns a Region object by its RegionID
    '         GetRegionsWhere				    returns an array of Region objects matching a where clause
    '         GetRegionsTableWhere				returns a DataTable matching a where clause
    '         GetAllRegions						returns a list of all Region objects
    '         Insert							inserts a Region object into the database
    '         Update							updates a Region object in the database
    '         Delete							deletes a Region object from the database
    '--------------------

    ' Get a Region object
    ' Returns a Region object
    Public Function GetByPrimaryKey(RegionID As Integer) As Region
        Dim sql As StringBuilder = New StringBuilder
		' Build the sql statement with the soures and search criteria.
        sql.Append("SELECT * FROM [Regions] WHERE ")
        sql.Append(" [RegionID]=" & RegionID.ToString)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)

        Dim row As DataRow = Nothing
        If dt.Rows.Count = 0 Then Return Nothing
        row = dt.Rows(0)
        Dim obj As Region = New Region
         obj.RegionID = CType(dbUtility.NullToZero(row("RegionID")),Integer)
         obj.Abbreviation = dbUtility.NullToString(row("Abbreviation"))
         obj.CountryID = CType(dbUtility.NullToZero(row("CountryID")),Integer)
         obj.Name = dbUtility.NullToString(row("Name"))

        Return obj
    End Function


    ' Get Region objects
    ' Returns an array of Region objects
    Public Function GetRegionsWhere(WhereSQL As String) As Region()
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Regions] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        Dim row As DataRow = Nothing
		Dim objCol As ArrayList = New ArrayList

		Dim i As Integer = 0
		Do While i <= (dt.Rows.Count - 1)
            row = dt.Rows(i)
             Dim obj As Region = New Region
             obj.RegionID = CType(dbUtility.NullToZero(row("RegionID")),Integer)
             obj.Abbreviation = dbUtility.NullToString(row("Abbreviation"))
             obj.CountryID = CType(dbUtility.NullToZero(row("CountryID")),Integer)
             obj.Name = dbUtility.NullToString(row("Name"))
			objCol.Add(obj)
			i+=1
		Loop
		Return CType(objCol.ToArray(GetType(Region)), Region())
    End Function

    ' Get Regions
    ' Returns a DataTable 
    Public Function GetRegionsTableWhere(WhereSQL As String) As DataTable
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Regions] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        dt.TableName = "Regions"

        Return dt
    End Function

    ' Get all Region objects
    ' Returns a list of Region objects
    Public Function GetAllRegions() As List(Of Region)
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("SELECT * FROM [Regions]")

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
        Dim row As DataRow = Nothing
        Dim objCol As List(Of Region) = New List(Of Region)

        Dim i As Integer = 0
        Do While i <= (dt.Rows.Count - 1)
            row = dt.Rows(i)
             Dim obj As Region = New Region
             obj.RegionID = CType(dbUtility.NullToZero(row("RegionID")),Integer)
             obj.Abbreviation = dbUtility.NullToString(row("Abbreviation"))
             obj.CountryID = CType(dbUtility.NullToZero(row("CountryID")),Integer)
             obj.Name = dbUtility.NullToString(row("Name"))
            objCol.Add(obj)
            i+=1
        Loop
        Return objCol
    End Function

    ' Insert a Region object
    ' Returns the value returned by the insert
    Public Function Insert(biz As Region) As Integer
        ' Build the sql statement with the soures and search criteria.
        Dim sql As StringBuilder = New StringBuilder

        sql.Append("INSERT INTO [Regions] ( ")
 		sql.Append("[Abbreviation], ")
		sql.Append("[CountryID], ")
		sql.Append("[Name] ")
		sql.Append(") VALUES ( ")
        sql.Append(ControlChars.Quote & biz.Abbreviation.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
        sql.Append(", ")
        sql.Append("'" & biz.CountryID.ToString & "'")
        sql.Append(", ")
        sql.Append(ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
        sql.Append(")")

        Return AccessDb.Insert(sql.ToString, True)
    End Function

    ' Update a Region object
    ' Updates a Region object
    Public Sub Update(biz As Region)
        Dim sql As StringBuilder = New StringBuilder

        sql.Append("UPDATE [Regions] ")
        sql.Append(" SET ")
  	    sql.Append(" [Abbreviation]=" & ControlChars.Quote & biz.Abbreviation.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)  & ControlChars.Quote & ", ")
 	    sql.Append(" [CountryID]=" & "'" & biz.CountryID.ToString  & "'" & ", ")
 	    sql.Append(" [Name]=" & ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)  & ControlChars.Quote & " ")
        sql.Append(" WHERE [RegionID]=" & biz.RegionID.ToString)

        AccessDb.Update(sql.ToString)
    End Sub

    ' Delete a Region object
    ' Deletes a Region object
    Public Sub Delete(RegionID As Integer)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("DELETE * FROM [Regions] WHERE ")
        sql.Append(" [RegionID]=" & RegionID.ToString)

        AccessDb.Update(sql.ToString)
    End Sub

    ' Deletes a Region object
    Public Sub DeleteWhere(WhereSQL As String)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("DELETE * FROM [Regions] WHERE ")
        sql.Append(WhereSQL)

        AccessDb.Update(sql.ToString)
    End Sub


    '-----------------------------
	'  Relationship Methods
    '-----------------------------
	' Get collection Address list by parent Region
	Public Function GetAddresses(biz As Region) As ArrayList
        ' Build the sql statement with the soures and search criteria.
		Dim sql As StringBuilder = New StringBuilder
		sql.Append("SELECT * FROM [Addresses] ")
		sql.Append(" WHERE ")
		sql.Append(" [Addresses].[RegionID]=" & biz.RegionID.ToString)


        ' get data from the database
        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString)
		Dim row As DataRow

		' Create Business object collection to hold objects
		Dim objCol As ArrayList = New ArrayList()

		Dim i As Integer = 0
		' fill business object list with database records
		Do While i <= dt.Rows.Count -1
			row = dt.Rows(i)
			Dim AddressID as Integer = CType(dbUtility.NullToZero(row("AddressID")),Integer)
			Dim Address1 as String = dbUtility.NullToString(row("Address1"))
			Dim Address2 as String = dbUtility.NullToString(row("Address2"))
			Dim Address3 as String = dbUtility.NullToString(row("Address3"))
			Dim City as String = dbUtility.NullToString(row("City"))
			Dim Fax1 as String = dbUtility.NullToString(row("Fax1"))
			Dim Fax2 as String = dbUtility.NullToString(row("Fax2"))
			Dim Phone1 as String = dbUtility.NullToString(row("Phone1"))
			Dim Phone2 as String = dbUtility.NullToString(row("Phone2"))
			Dim PostalCode as String = dbUtility.NullToString(row("PostalCode"))
            Dim RegionID2 As Integer = CType(dbUtility.NullToZero(row("RegionID")), Integer)
			objCol.Add(New Address(AddressID,Address1,Address2,Address3,City,Fax1,Fax2,Phone1,Phone2,PostalCode,RegionID2))
			i+=1
		Loop
		Return objCol
	End Function

End Class
End Namespace
