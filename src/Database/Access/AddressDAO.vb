Imports LorreRen.Common.Business
Imports System.Text


Namespace Database.Access
''' <summary>
''' Reads and writes the Addresses table by building SQL text and passing it to AccessDb. The class
''' holds no fields, so one instance can serve any number of calls in any order. Every read method
''' maps row columns onto Address or related objects by column name.
''' </summary>
Public Class AddressDAO
	''' <summary>
	''' The constructor only calls InitializeClass, which has an empty body, so creating an instance
	''' opens no connection and runs no query.
	''' </summary>
	Public Sub New()
		InitializeClass()
	End Sub
	Private Sub InitializeClass()
			
	End Sub

    ''' <summary>
    ''' Doubles each double-quote character so the value can sit inside a double-quoted SQL string
    ''' literal, for example 5"B becomes 5""B. Calling Replace on Nothing throws, so callers must
    ''' pass a string.
    ''' </summary>
    Private Function Escape(ByVal value As String) As String
        Return value.Replace("""", """""")
    End Function
	
	
    ''' <summary>
    ''' Returns the Address whose AddressID equals the given key. It returns Nothing when no row
    ''' matches, and it uses only the first row if several match.
    ''' </summary>
    Public Function GetByPrimaryKey(ByVal AddressID As Integer) As Address
        ' Compose the SQL statement
        Dim SQL As New StringBuilder
        SQL.Append("SELECT * FROM [Addresses] WHERE ")
        ' The key is an Integer, so ToString yields only digits and an optional minus sign; for
        ' example 42 gives "WHERE  [AddressID]=42".
        SQL.Append(" [AddressID]=" + AddressID.ToString())
        Dim dt As DataTable = AccessDb.GetDataTable(SQL.ToString())
        Dim dr As DataRow = Nothing
        ' Callers must check for Nothing here, because a missing key does not raise an error.
        If dt.Rows.Count = 0 Then Return Nothing
        dr = dt.Rows(0)
		Dim biz As New Address()

        ' Each property is read by column name, so the order of assignments does not matter. The
        ' table must have all eleven columns, or the DataRow indexer throws.
        biz.AddressID = CInt(dbUtility.NullToZero(dr("AddressID")))
        biz.Address1 = dbUtility.NullToString(dr("Address1"))
        biz.Address2 = dbUtility.NullToString(dr("Address2"))
        biz.Address3 = dbUtility.NullToString(dr("Address3"))
        biz.City = dbUtility.NullToString(dr("City"))
        biz.Fax1 = dbUtility.NullToString(dr("Fax1"))
        biz.Fax2 = dbUtility.NullToString(dr("Fax2"))
        biz.Phone1 = dbUtility.NullToString(dr("Phone1"))
        biz.Phone2 = dbUtility.NullToString(dr("Phone2"))
        biz.PostalCode = dbUtility.NullToString(dr("PostalCode"))
        biz.RegionID = CInt(dbUtility.NullToZero(dr("RegionID")))

        Return biz
    End Function
	
    ''' <summary>
    ''' Appends WhereSQL unchanged after "WHERE ", so the caller supplies a complete condition
    ''' without the keyword. For example, [City]="Paris" gives SELECT * FROM [Addresses] WHERE
    ''' [City]="Paris". String values inside the condition are not passed through Escape.
    ''' </summary>
    Public Function GetAddressesWhere(ByVal WhereSQL As String) As Address()
        ' Compose the SQL statement
        Dim SQL As New StringBuilder
        SQL.Append("SELECT * FROM [Addresses] WHERE ")
        SQL.Append(WhereSQL)
        Dim dt As DataTable = AccessDb.GetDataTable(SQL.ToString())
        Dim dr As DataRow = Nothing
        Dim i As Integer = 0
        Dim biz As Address
        ' Rows are gathered in an untyped ArrayList, and ToArray(GetType(Address)) turns them into
        ' a typed array at the end. Zero rows give an empty array rather than Nothing.
        Dim list As New ArrayList
        ' The loop runs for indexes 0 to Count-1. With zero rows the bound is -1, so the body
        ' never runs.
        While (i <= dt.Rows.Count - 1)
            dr = dt.Rows(i)
            biz = New Address()

            biz.AddressID = CInt(dbUtility.NullToZero(dr("AddressID")))
            biz.Address1 = dbUtility.NullToString(dr("Address1"))
            biz.Address2 = dbUtility.NullToString(dr("Address2"))
            biz.Address3 = dbUtility.NullToString(dr("Address3"))
            biz.City = dbUtility.NullToString(dr("City"))
            biz.Fax1 = dbUtility.NullToString(dr("Fax1"))
            biz.Fax2 = dbUtility.NullToString(dr("Fax2"))
            biz.Phone1 = dbUtility.NullToString(dr("Phone1"))
            biz.Phone2 = dbUtility.NullToString(dr("Phone2"))
            biz.PostalCode = dbUtility.NullToString(dr("PostalCode"))
            biz.RegionID = CInt(dbUtility.NullToZero(dr("RegionID")))

            list.Add(biz)
            i += 1
        End While
        Return CType(list.ToArray(GetType(Address)), Address())
    End Function

    ''' <summary>
    ''' Returns the query result as a raw DataTable without mapping it to Address objects. WhereSQL
    ''' is appended as in GetAddressesWhere.
    ''' </summary>
    Public Function GetAddressesTableWhere(ByVal WhereSQL As String) As DataTable
        ' Compose the SQL statement
        Dim SQL As New StringBuilder
        SQL.Append("SELECT * FROM [Addresses] WHERE ")
        SQL.Append(WhereSQL)
        Dim dt As DataTable = AccessDb.GetDataTable(SQL.ToString())
        ' Naming the table lets a DataSet or DataTable.WriteXml refer to it as "Addresses".
        ' WriteXml throws when a DataTable has no name.
        dt.TableName = "Addresses"
        Return dt
    End Function

	''' <summary>
	''' Reads every row with no filter and uses the same column mapping as the other readers. It
	''' returns a generic List(Of Address) instead of an array.
	''' </summary>
	Public Function GetAllAddresses() As List(Of Address)
		' Compose the SQL statement
		Dim SQL As New StringBuilder
		SQL.Append("SELECT * FROM [Addresses]")
		Dim dt As DataTable = AccessDb.GetDataTable(SQL.ToString())
		Dim dr As DataRow = Nothing
		Dim i As Integer = 0
		Dim biz As Address
		Dim list As New List(Of Address)
		While (i <= dt.Rows.Count - 1)
			dr = dt.Rows(i)
			biz = New Address()

        biz.AddressID = CInt(dbUtility.NullToZero(dr("AddressID")))
        biz.Address1 = dbUtility.NullToString(dr("Address1"))
        biz.Address2 = dbUtility.NullToString(dr("Address2"))
        biz.Address3 = dbUtility.NullToString(dr("Address3"))
        biz.City = dbUtility.NullToString(dr("City"))
        biz.Fax1 = dbUtility.NullToString(dr("Fax1"))
        biz.Fax2 = dbUtility.NullToString(dr("Fax2"))
        biz.Phone1 = dbUtility.NullToString(dr("Phone1"))
        biz.Phone2 = dbUtility.NullToString(dr("Phone2"))
        biz.PostalCode = dbUtility.NullToString(dr("PostalCode"))
        biz.RegionID = CInt(dbUtility.NullToZero(dr("RegionID")))

			list.Add(biz)
			i += 1
		End While
		Return list
	End Function

    ''' <summary>
    ''' AddressID is left out of the column list, so the database supplies the key for the new row.
    ''' The method returns whatever AccessDb.Insert gives for the statement when called with True.
    ''' </summary>
    Public Function Insert(ByVal biz As Address) As Integer
        ' Compose the SQL statement
        Dim SQL As New StringBuilder
        SQL.Append("INSERT INTO [Addresses] ( ")
        SQL.Append("[Address1], ")
        SQL.Append("[Address2], ")
        SQL.Append("[Address3], ")
        SQL.Append("[City], ")
        SQL.Append("[Fax1], ")
        SQL.Append("[Fax2], ")
        SQL.Append("[Phone1], ")
        SQL.Append("[Phone2], ")
        SQL.Append("[PostalCode], ")
        SQL.Append("[RegionID] ")
        SQL.Append(") VALUES ( ")
        ' Each text value is passed through Escape and wrapped in double quotes. Calling ToString
        ' on a property that is Nothing throws, so all nine text properties must be set; empty
        ' strings are allowed.
        SQL.Append("""" + Escape(biz.Address1.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.Address2.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.Address3.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.City.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.Fax1.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.Fax2.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.Phone1.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.Phone2.ToString()) + """")
        SQL.Append(", ")
        SQL.Append("""" + Escape(biz.PostalCode.ToString()) + """")
        SQL.Append(", ")
        ' RegionID is written inside single quotes, so a RegionID of 7 is sent as '7'.
        SQL.Append("'" + biz.RegionID.ToString() + "'")
        SQL.Append(")")
        Return AccessDb.Insert(SQL.ToString(), True)
    End Function

    ''' <summary>
    ''' Overwrites every column except AddressID on the row whose key matches biz.AddressID. Each
    ''' text property must be non-Nothing, as in Insert.
    ''' </summary>
    Public Sub Update(ByVal biz As Address)
        Dim SQL As New StringBuilder
        SQL.Append("UPDATE [Addresses] ")
        SQL.Append(" SET ")
        SQL.Append(" [Address1]=""" + Escape(biz.Address1.ToString()) + """, ")
        SQL.Append(" [Address2]=""" + Escape(biz.Address2.ToString()) + """, ")
        SQL.Append(" [Address3]=""" + Escape(biz.Address3.ToString()) + """, ")
        SQL.Append(" [City]=""" + Escape(biz.City.ToString()) + """, ")
        SQL.Append(" [Fax1]=""" + Escape(biz.Fax1.ToString()) + """, ")
        SQL.Append(" [Fax2]=""" + Escape(biz.Fax2.ToString()) + """, ")
        SQL.Append(" [Phone1]=""" + Escape(biz.Phone1.ToString()) + """, ")
        SQL.Append(" [Phone2]=""" + Escape(biz.Phone2.ToString()) + """, ")
        SQL.Append(" [PostalCode]=""" + Escape(biz.PostalCode.ToString()) + """, ")
        SQL.Append(" [RegionID]='" + biz.RegionID.ToString() + "' ")
        ' The object must carry the key of an existing row, such as one returned by
        ' GetByPrimaryKey. An object built by hand with AddressID 0 matches a row only if the
        ' table has a row with key 0.
        SQL.Append(" WHERE [AddressID]=" + biz.AddressID.ToString())
        AccessDb.Update(SQL.ToString())
    End Sub

    ''' <summary>
    ''' Deletes the row with the given key by sending "DELETE * FROM" through AccessDb.Update, which
    ''' is the same call Update uses.
    ''' </summary>
    Public Sub Delete(ByVal AddressID As Integer)
        Dim SQL As New StringBuilder
        SQL.Append("DELETE * FROM [Addresses] WHERE ")
        SQL.Append(" [AddressID]=" + AddressID.ToString())
        AccessDb.Update(SQL.ToString())
    End Sub

    ''' <summary>
    ''' Deletes every row that matches the caller's condition, which is appended unchanged after
    ''' WHERE as in GetAddressesWhere.
    ''' </summary>
    Public Sub DeleteWhere(ByVal WhereSQL As String)
        Dim SQL As New StringBuilder
        SQL.Append("DELETE * FROM [Addresses] WHERE ")
        SQL.Append(WhereSQL)
        AccessDb.Update(SQL.ToString())
    End Sub


    ''' <summary>
    ''' Returns the Communities rows whose AddressID equals biz.AddressID, each wrapped in a
    ''' Community object. Only the AddressID of the passed object is used. An address with no
    ''' communities yields an empty ArrayList.
    ''' </summary>
    Public Function GetCommunities(ByVal biz As Address) As ArrayList
        Dim SQL As New StringBuilder
        SQL.Append("SELECT * FROM [Communities] ")
        SQL.Append(" WHERE ")
        SQL.Append(" [Communities].[AddressID]=" + biz.AddressID.ToString())
        Dim dt As DataTable = AccessDb.GetDataTable(SQL.ToString())
        Dim list As New ArrayList
        Dim i As Integer = 0
        While (i <= dt.Rows.Count - 1)
            Dim dr As DataRow = dt.Rows(i)
            ' Each column is read into a local variable first, so that the constructor call below
            ' receives the values in a fixed order.
            Dim communityID As Integer = CInt(dbUtility.NullToZero(dr("CommunityID")))
            Dim AddressID As Integer = CInt(dbUtility.NullToZero(dr("AddressID")))
            Dim DateStamp As DateTime = dbUtility.NullToDate(dr("DateStamp"))
            Dim Description As String = dbUtility.NullToString(dr("Description"))
            Dim Email As String = dbUtility.NullToString(dr("Email"))
            Dim Established As DateTime = dbUtility.NullToDate(dr("Established"))
            Dim Extension As Integer = CInt(dbUtility.NullToZero(dr("Extension")))
            Dim History As String = dbUtility.NullToString(dr("History"))
            Dim LogoURL As String = dbUtility.NullToString(dr("LogoURL"))
            Dim Mission As String = dbUtility.NullToString(dr("Mission"))
            Dim Motto As String = dbUtility.NullToString(dr("Motto"))
            Dim Name As String = dbUtility.NullToString(dr("Name"))
            Dim ParentID As Integer = CInt(dbUtility.NullToZero(dr("ParentID")))
            Dim Phone As String = dbUtility.NullToString(dr("Phone"))
            Dim Purpose As String = dbUtility.NullToString(dr("Purpose"))
            Dim Recurrence As String = dbUtility.NullToString(dr("Recurrence"))
            Dim Scripture As String = dbUtility.NullToString(dr("Scripture"))
            Dim WebURL As String = dbUtility.NullToString(dr("WebURL"))
            ' The Community constructor takes its arguments by position. If a parameter is added
            ' to or reordered in that constructor, this call must change to match, or values will
            ' land in the wrong fields without any error.
            list.Add(New Community(communityID, AddressID, DateStamp, Description, Email, Established, Extension, History, LogoURL, Mission, Motto, Name, ParentID, Phone, Purpose, Recurrence, Scripture, WebURL))
            i = i + 1
        End While
        Return list
    End Function

    ''' <summary>
    ''' Returns the Members rows whose AddressID equals biz.AddressID, each wrapped in a Member
    ''' object. It follows the same read-then-construct pattern as GetCommunities.
    ''' </summary>
    Public Function GetMembers(ByVal biz As Address) As ArrayList
        Dim SQL As New StringBuilder
        SQL.Append("SELECT * FROM [Members] ")
        SQL.Append(" WHERE ")
        SQL.Append(" [Members].[AddressID]=" + biz.AddressID.ToString())
        Dim dt As DataTable = AccessDb.GetDataTable(SQL.ToString())
        Dim list As New ArrayList
        Dim i As Integer = 0
        While (i <= dt.Rows.Count - 1)
            Dim dr As DataRow = dt.Rows(i)
            Dim MemberID As Integer = CInt(dbUtility.NullToZero(dr("MemberID")))
            Dim AddressID As Integer = CInt(dbUtility.NullToZero(dr("AddressID")))
            Dim Answer As String = dbUtility.NullToString(dr("Answer"))
            Dim Biography As String = dbUtility.NullToString(dr("Biography"))
            Dim BirthDate As DateTime = dbUtility.NullToDate(dr("BirthDate"))
            Dim Comment As String = dbUtility.NullToString(dr("Comment"))
            Dim DateStamp As DateTime = dbUtility.NullToDate(dr("DateStamp"))
            Dim Email As String = dbUtility.NullToString(dr("Email"))
            Dim Extension As Integer = CInt(dbUtility.NullToZero(dr("Extension")))
            ' The three flags are read with NullToBool, while the other columns use the string,
            ' zero and date helpers, matching the type of each constructor parameter.
            Dim IsActive As Boolean = dbUtility.NullToBool(dr("IsActive"))
            Dim IsApproved As Boolean = dbUtility.NullToBool(dr("IsApproved"))
            Dim IsLocked As Boolean = dbUtility.NullToBool(dr("IsLocked"))
            Dim LastLoginDate As DateTime = dbUtility.NullToDate(dr("LastLoginDate"))
            Dim Name As String = dbUtility.NullToString(dr("Name"))
            Dim Notes As String = dbUtility.NullToString(dr("Notes"))
            Dim Number As String = dbUtility.NullToString(dr("Number"))
            Dim Password As String = dbUtility.NullToString(dr("Password"))
            Dim Phone As String = dbUtility.NullToString(dr("Phone"))
            Dim PictureURL As String = dbUtility.NullToString(dr("PictureURL"))
            Dim Question As String = dbUtility.NullToString(dr("Question"))
            Dim Title As String = dbUtility.NullToString(dr("Title"))
            Dim UserID As Integer = CInt(dbUtility.NullToZero(dr("UserID")))
            ' The twenty-two values are passed to Member by position in the order read above. Any
            ' change to the order of the Member constructor's parameters must be repeated here.
            list.Add(New Member(MemberID, AddressID, Answer, Biography, BirthDate, Comment, DateStamp, Email, Extension, IsActive, IsApproved, IsLocked, LastLoginDate, Name, Notes, Number, Password, Phone, PictureURL, Question, Title, UserID))
            i = i + 1
        End While
        Return list
    End Function


End Class
End Namespace
