Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Data
Imports System.Collections.Generic

Imports LorreRen.Common.Business

Namespace Database.Access
''' <summary>
''' Maps rows of the Members table to Member business objects and back by building SQL text and
''' handing it to AccessDb. Read methods run a SELECT, then copy each of the 22 columns into a new
''' Member through the NullToZero, NullToString, NullToDate or NullToBool helper, with the same
''' column-to-property pairing in all three mapping loops. Write methods build INSERT, UPDATE or
''' DELETE text: strings go through SqlText and are wrapped in double quotes, numbers go in single
''' quotes, dates use an invariant pattern and booleans are bare. The class keeps no fields, so its
''' calls depend on no order and one instance can serve any number of them. GetMemberCommunities
''' reads the linked MemberCommunities rows for one member.
''' </summary>
Public Class MemberDAO


    ''' <summary>
    ''' New only calls InitializeClass, which has no statements, so construction sets up nothing and
    ''' never touches the database.
    ''' </summary>
    Public Sub New()

        InitializeClass()

    End Sub
    Private Sub InitializeClass()

    End Sub

    ' Doubles the quote character so a value stays inside its SQL text literal
    Private Function SqlText(ByVal value As String) As String

        ' Example: He said "hi" becomes He said ""hi"", and the caller wraps it as "He said
        ' ""hi""" so the inner quotes do not end the literal. Single quotes pass through
        ' unchanged. Calling with Nothing fails at Replace, so callers must pass a String
        ' instance.
        Return value.Replace("""", """""")

    End Function

    '  ***********************************************************
    '   Function Name: GetByPrimaryKey
    '  Parameters: MemberID
    '   Returns: Member class, or Nothing when no record has that key
    '
    '   Description: Returns an instance of the Member Business class
    '  using the supplied primary key.
    '
    '  ************************************************************

    Public Function GetByPrimaryKey(ByVal MemberID As Integer) As Member

        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [Members] WHERE ")
        ' For MemberID 42 the text is SELECT * FROM [Members] WHERE  [MemberID]=42. The integer
        ' comes from ToString, so it needs no quoting.
        sql.Append(" [MemberID]=" + MemberID.ToString)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        Dim row As DataRow = Nothing
        ' An empty result returns Nothing rather than an empty Member, so callers must test for
        ' Nothing. When several rows come back, only the first is mapped.
        If dt.Rows.Count = 0 Then Return Nothing
        row = dt.Rows(0)

        Dim biz As New Member
        ' Each column is read by name, so a renamed or missing column throws here. The helper
        ' chosen for each column matches the property type: integer, string, date or boolean.
        biz.MemberID = NullToZero(row("MemberID"))
        biz.AddressID = NullToZero(row("AddressID"))
        biz.Answer = NullToString(row("Answer"))
        biz.Biography = NullToString(row("Biography"))
        biz.BirthDate = NullToDate(row("BirthDate"))
        biz.Comment = NullToString(row("Comment"))
        biz.DateStamp = NullToDate(row("DateStamp"))
        biz.Email = NullToString(row("Email"))
        biz.Extension = NullToZero(row("Extension"))
        biz.IsActive = NullToBool(row("IsActive"))
        biz.IsApproved = NullToBool(row("IsApproved"))
        biz.IsLocked = NullToBool(row("IsLocked"))
        biz.LastLoginDate = NullToDate(row("LastLoginDate"))
        biz.Name = NullToString(row("Name"))
        biz.Notes = NullToString(row("Notes"))
        biz.Number = NullToString(row("Number"))
        biz.Password = NullToString(row("Password"))
        biz.Phone = NullToString(row("Phone"))
        biz.PictureURL = NullToString(row("PictureURL"))
        biz.Question = NullToString(row("Question"))
        biz.Title = NullToString(row("Title"))
        biz.UserID = NullToZero(row("UserID"))

        Return biz

    End Function

    '  ***********************************************************
    '   Function Name: GetMembersWhere
    '  Parameters: String WhereSQL ( WHERE clause sql to execute )
    '   Returns: Array of Member classes
    '
    '   Description: Returns an array of Member Business 
    '  classes filtered by the WhereSQL clause ( all sql syntax )
    '  ************************************************************

    Public Function GetMembersWhere(ByVal WhereSQL As String) As Member()

        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [Members] WHERE ")
        ' WhereSQL is appended verbatim after WHERE, so it must be a complete condition in the
        ' database's SQL syntax, such as [IsActive]=True. An empty WhereSQL leaves the text ending
        ' at WHERE with no condition.
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        Dim row As DataRow = Nothing
        Dim arr As New ArrayList

        'There may be more than 1 row returned
        Dim i As Integer = 0
        ' The loop runs while i is at most Count - 1. With 3 rows, i takes 0, 1 and 2 and stops at
        ' 3. With 0 rows, the test 0 > -1 is already true, so the body never runs and an empty
        ' array is returned.
        Do Until (i > (dt.Rows.Count - 1))
            row = dt.Rows(i)
            Dim biz As New Member
            biz.MemberID = NullToZero(row("MemberID"))
            biz.AddressID = NullToZero(row("AddressID"))
            biz.Answer = NullToString(row("Answer"))
            biz.Biography = NullToString(row("Biography"))
            biz.BirthDate = NullToDate(row("BirthDate"))
            biz.Comment = NullToString(row("Comment"))
            biz.DateStamp = NullToDate(row("DateStamp"))
            biz.Email = NullToString(row("Email"))
            biz.Extension = NullToZero(row("Extension"))
            biz.IsActive = NullToBool(row("IsActive"))
            biz.IsApproved = NullToBool(row("IsApproved"))
            biz.IsLocked = NullToBool(row("IsLocked"))
            biz.LastLoginDate = NullToDate(row("LastLoginDate"))
            biz.Name = NullToString(row("Name"))
            biz.Notes = NullToString(row("Notes"))
            biz.Number = NullToString(row("Number"))
            biz.Password = NullToString(row("Password"))
            biz.Phone = NullToString(row("Phone"))
            biz.PictureURL = NullToString(row("PictureURL"))
            biz.Question = NullToString(row("Question"))
            biz.Title = NullToString(row("Title"))
            biz.UserID = NullToZero(row("UserID"))
            arr.Add(biz)

            i += 1
        Loop

        ' ToArray with GetType(Member) copies the ArrayList into an array typed as Member rather
        ' than Object, keeping the order the rows came back in.
        Return arr.ToArray(GetType(Member))

    End Function

    '  ***********************************************************
    '   Function Name: GetMembersTableWhere
    '  Parameters: String WhereSQL ( WHERE clause sql to execute )
    '   Returns: DataTable
    '   Description: Returns an DataTable 
    '  ************************************************************

    Public Function GetMembersTableWhere(ByVal WhereSQL As String) As DataTable

        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [Members] WHERE ")
        ' The same verbatim WhereSQL rule as in GetMembersWhere applies. Here the rows are not
        ' mapped, so callers receive every column as stored, nulls included.
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        ' Naming the table Members gives the returned DataTable a fixed name, whatever name
        ' GetDataTable gave it.
        dt.TableName = "Members"

        Return dt

    End Function


    '  *******************************************************
    '   Function Name: GetAllMembers
    '  Parameters: none
    '   Returns: List of Member classes
    '
    '  Description: Returns all records
    '  as a list of Member Business classes.
    '  ******************************************************** 

    Public Function GetAllMembers() As List(Of Member)

        Dim sql As New StringBuilder
        ' There is no WHERE clause, so every row of Members is loaded and mapped in one pass. The
        ' list is empty when the table has no rows.
        sql.Append("SELECT * FROM [Members]")

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        Dim row As DataRow = Nothing
        Dim arr As New List(Of Member)

        'There may be more than 1 row returned
        Dim i As Integer = 0
        ' The bounds are the same as in GetMembersWhere, but results go straight into a typed
        ' List(Of Member), so no array copy is needed at the end.
        Do Until (i > (dt.Rows.Count - 1))
            row = dt.Rows(i)
            Dim biz As New Member
            biz.MemberID = NullToZero(row("MemberID"))
            biz.AddressID = NullToZero(row("AddressID"))
            biz.Answer = NullToString(row("Answer"))
            biz.Biography = NullToString(row("Biography"))
            biz.BirthDate = NullToDate(row("BirthDate"))
            biz.Comment = NullToString(row("Comment"))
            biz.DateStamp = NullToDate(row("DateStamp"))
            biz.Email = NullToString(row("Email"))
            biz.Extension = NullToZero(row("Extension"))
            biz.IsActive = NullToBool(row("IsActive"))
            biz.IsApproved = NullToBool(row("IsApproved"))
            biz.IsLocked = NullToBool(row("IsLocked"))
            biz.LastLoginDate = NullToDate(row("LastLoginDate"))
            biz.Name = NullToString(row("Name"))
            biz.Notes = NullToString(row("Notes"))
            biz.Number = NullToString(row("Number"))
            biz.Password = NullToString(row("Password"))
            biz.Phone = NullToString(row("Phone"))
            biz.PictureURL = NullToString(row("PictureURL"))
            biz.Question = NullToString(row("Question"))
            biz.Title = NullToString(row("Title"))
            biz.UserID = NullToZero(row("UserID"))
            arr.Add(biz)

            i += 1
        Loop

        Return arr

    End Function

    '  ***********************************************************
    '   Function Name: Insert
    '  Parameters: Member class
    '   Returns: int
    '
    '  Description: Inserts a record and returns the new DB Identity value
    '
    '  ***********************************************************

    Public Function Insert(ByVal biz As Member) As Integer

        Dim sql As New StringBuilder
        ' MemberID is not in the column list, so the new row's key is left to the database. The 21
        ' columns here must stay in the same order as the 21 values appended below, because VALUES
        ' pairs them by position.
        sql.Append("INSERT INTO [Members] ( ")
        sql.Append("[AddressID], ")
        sql.Append("[Answer], ")
        sql.Append("[Biography], ")
        sql.Append("[BirthDate], ")
        sql.Append("[Comment], ")
        sql.Append("[DateStamp], ")
        sql.Append("[Email], ")
        sql.Append("[Extension], ")
        sql.Append("[IsActive], ")
        sql.Append("[IsApproved], ")
        sql.Append("[IsLocked], ")
        sql.Append("[LastLoginDate], ")
        sql.Append("[Name], ")
        sql.Append("[Notes], ")
        sql.Append("[Number], ")
        sql.Append("[Password], ")
        sql.Append("[Phone], ")
        sql.Append("[PictureURL], ")
        sql.Append("[Question], ")
        sql.Append("[Title], ")
        sql.Append("[UserID] ")
        sql.Append(") VALUES ( ")
        ' Numeric properties are written as quoted text, so AddressID 7 becomes '7', and the
        ' conversion to the column type is left to the database.
        sql.Append("'" + biz.AddressID.ToString + "'")
        sql.Append(", ")
        ' Each string property has ToString called on it and goes through SqlText before being
        ' wrapped in double quotes, so none of them may be Nothing when Insert is called.
        sql.Append("""" + SqlText(biz.Answer.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Biography.ToString) + """")
        sql.Append(", ")
        ' The fixed pattern and InvariantCulture make the date text independent of the current
        ' regional settings. A time of midnight still prints as 00:00:00.
        sql.Append("'" + biz.BirthDate.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) + "'")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Comment.ToString) + """")
        sql.Append(", ")
        sql.Append("'" + biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) + "'")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Email.ToString) + """")
        sql.Append(", ")
        sql.Append("'" + biz.Extension.ToString + "'")
        sql.Append(", ")
        ' Boolean.ToString yields True or False, appended unquoted, unlike the numbers and strings
        ' around it. The surrounding empty strings add nothing.
        sql.Append("" & biz.IsActive.ToString & "")
        sql.Append(", ")
        sql.Append("" & biz.IsApproved.ToString & "")
        sql.Append(", ")
        sql.Append("" & biz.IsLocked.ToString & "")
        sql.Append(", ")
        sql.Append("'" + biz.LastLoginDate.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) + "'")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Name.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Notes.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Number.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Password.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Phone.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.PictureURL.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Question.ToString) + """")
        sql.Append(", ")
        sql.Append("""" + SqlText(biz.Title.ToString) + """")
        sql.Append(", ")
        sql.Append("'" + biz.UserID.ToString + "'")
        sql.Append(")")

        ' The True argument and the returned integer are both interpreted by AccessDb.Insert; this
        ' method adds no handling of its own.
        Return AccessDb.Insert(sql.ToString(), True)

    End Function

    '  ***********************************************************
    '   Function Name: Update
    '  Parameters: Member class
    '   Returns: void
    '
    '  Description: Saves the Member class data to
    '  the database.  Assumes the record already exists.
    '  ***********************************************************

    Public Sub Update(ByVal biz As Member)

        Dim sql As New StringBuilder
        sql.Append("UPDATE [Members] ")
        sql.Append(" SET ")
        ' The SET list follows the same quoting rules as Insert. Every column except MemberID is
        ' overwritten, so a Member loaded with GetByPrimaryKey should be changed and passed back
        ' whole, not built with only some properties set.
        sql.Append(" [AddressID]='" + biz.AddressID.ToString + "', ")
        sql.Append(" [Answer]=""" + SqlText(biz.Answer.ToString) + """, ")
        sql.Append(" [Biography]=""" + SqlText(biz.Biography.ToString) + """, ")
        sql.Append(" [BirthDate]='" + biz.BirthDate.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) + "', ")
        sql.Append(" [Comment]=""" + SqlText(biz.Comment.ToString) + """, ")
        sql.Append(" [DateStamp]='" + biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) + "', ")
        sql.Append(" [Email]=""" + SqlText(biz.Email.ToString) + """, ")
        sql.Append(" [Extension]='" + biz.Extension.ToString + "', ")
        sql.Append(" [IsActive]=" + biz.IsActive.ToString + ", ")
        sql.Append(" [IsApproved]=" + biz.IsApproved.ToString + ", ")
        sql.Append(" [IsLocked]=" + biz.IsLocked.ToString + ", ")
        sql.Append(" [LastLoginDate]='" + biz.LastLoginDate.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) + "', ")
        sql.Append(" [Name]=""" + SqlText(biz.Name.ToString) + """, ")
        sql.Append(" [Notes]=""" + SqlText(biz.Notes.ToString) + """, ")
        sql.Append(" [Number]=""" + SqlText(biz.Number.ToString) + """, ")
        sql.Append(" [Password]=""" + SqlText(biz.Password.ToString) + """, ")
        sql.Append(" [Phone]=""" + SqlText(biz.Phone.ToString) + """, ")
        sql.Append(" [PictureURL]=""" + SqlText(biz.PictureURL.ToString) + """, ")
        sql.Append(" [Question]=""" + SqlText(biz.Question.ToString) + """, ")
        sql.Append(" [Title]=""" + SqlText(biz.Title.ToString) + """, ")
        sql.Append(" [UserID]='" + biz.UserID.ToString + "' ")
        ' MemberID only selects the row and is never written. A MemberID that matches no record,
        ' such as 0 for a Member never inserted, changes nothing.
        sql.Append(" WHERE [MemberID]=" + biz.MemberID.ToString)

        AccessDb.Update(sql.ToString)

    End Sub

    '  ***********************************************************
    '   Function Name: Delete
    '  Parameters: MemberID
    '   Returns: void
    '
    '  Description: Deletes the Member record by 
    '  the supplied primary key
    '  ***********************************************************

    Public Sub Delete(ByVal MemberID As Integer)

        Dim sql As New StringBuilder
        ' With MemberID 42 the text ends WHERE  [MemberID]=42. Delete and DeleteWhere both send
        ' their text through AccessDb.Update, the same call Update uses.
        sql.Append("DELETE * FROM [Members] WHERE ")
        sql.Append(" [MemberID]=" + MemberID.ToString)

        AccessDb.Update(sql.ToString())

    End Sub

    '  ***********************************************************
    '   Function Name: DeleteWhere
    '  Parameters: String WhereSQL ( WHERE clause sql to execute )
    '   Returns: void
    '
    '   Description: Deletes the Member record by 
    '  the supplied Where Clause
    '  ***********************************************************

    Public Sub DeleteWhere(ByVal WhereSQL As String)

        Dim sql As New StringBuilder
        sql.Append("DELETE * FROM [Members] WHERE ")
        ' WhereSQL is appended verbatim, so every row matching the condition is removed in one
        ' statement. An empty WhereSQL leaves WHERE with no condition after it.
        sql.Append(WhereSQL)

        AccessDb.Update(sql.ToString())

    End Sub

    ''' <summary>
    ''' Only biz.MemberID is read, so a Member carrying just its key is enough. The result is an
    ''' untyped ArrayList holding one MemberCommunity per matching row, and it is empty when none
    ''' match.
    ''' </summary>
    Public Function GetMemberCommunities(ByVal biz As Member) As ArrayList

        'Get associated data from the DB for this record
        Dim dt As DataTable
        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [MemberCommunities] ")
        sql.Append(" WHERE ")
        ' The column is qualified with the table name; for MemberID 42 the condition reads
        ' [MemberCommunities].[MemberID]=42.
        sql.Append(" [MemberCommunities].[MemberID]=" + biz.MemberID.ToString)

        dt = AccessDb.GetDataTable(sql.ToString())

        'Loop through the data and create Business objects with the data
        Dim arr As New ArrayList
        Dim i As Integer = 0
        Do Until (i > (dt.Rows.Count - 1))
            Dim row As DataRow = dt.Rows(i)

            'In this loop you must instantiate and load the busines objects
            Dim MemberCommunityID As Integer = NullToZero(row("MemberCommunityID"))
            Dim CommunityID As Integer = NullToZero(row("CommunityID"))
            Dim IsLeader As Boolean = NullToBool(row("IsLeader"))
            Dim MemberID As Integer = NullToZero(row("MemberID"))

            ' The four values are passed by position, so their order must match the
            ' MemberCommunity constructor: MemberCommunityID, CommunityID, IsLeader, MemberID.
            arr.Add(New MemberCommunity(MemberCommunityID, CommunityID, IsLeader, MemberID))

            i += 1
        Loop

        Return arr

    End Function


End Class
End Namespace
