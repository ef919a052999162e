Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Data
Imports System.Collections.Generic

Imports LorreRen.Common.Business

Namespace Database.Access
Public Class MemberCommunityDAO


    Public Sub New()

        InitializeClass()

    End Sub
    Private Sub InitializeClass()

    End Sub
    '  ***********************************************************
    '   Function Name: GetByPrimaryKey
    '  Parameters: MemberCommunityID
    '   Returns: MemberCommunity class, or Nothing when no record has that key
    '
    '   Description: Returns an instance of the MemberCommunity Business class
    '  using the supplied primary key.
    '
    '  ************************************************************

    Public Function GetByPrimaryKey(ByVal MemberCommunityID As Integer) As MemberCommunity

        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [MemberCommunities] WHERE ")
        sql.Append(" [MemberCommunityID]=" + MemberCommunityID.ToString)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        Dim row As DataRow = Nothing
        If dt.Rows.Count = 0 Then Return Nothing
        row = dt.Rows(0)

        Dim biz As New MemberCommunity
        biz.MemberCommunityID = NullToZero(row("MemberCommunityID"))
        biz.CommunityID = NullToZero(row("CommunityID"))
        biz.IsLeader = NullToBool(row("IsLeader"))
        biz.MemberID = NullToZero(row("MemberID"))

        Return biz

    End Function

    '  ***********************************************************
    '   Function Name: GetMemberCommunitiesWhere
    '  Parameters: String WhereSQL ( WHERE clause sql to execute )
    '   Returns: Array of MemberCommunity classes
    '
    '   Description: Returns an array of MemberCommunity Business 
    '  classes filtered by the WhereSQL clause ( all sql syntax )
    '  ************************************************************

    Public Function GetMemberCommunitiesWhere(ByVal WhereSQL As String) As MemberCommunity()

        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [MemberCommunities] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        Dim row As DataRow = Nothing
        Dim arr As New ArrayList

        'There may be more than 1 row returned
        Dim i As Integer = 0
        Do Until (i > (dt.Rows.Count - 1))
            row = dt.Rows(i)
            Dim biz As New MemberCommunity
            biz.MemberCommunityID = NullToZero(row("MemberCommunityID"))
            biz.CommunityID = NullToZero(row("CommunityID"))
            biz.IsLeader = NullToBool(row("IsLeader"))
            biz.MemberID = NullToZero(row("MemberID"))
            arr.Add(biz)

            i += 1
        Loop

        Return arr.ToArray(GetType(MemberCommunity))

    End Function

    '  ***********************************************************
    '   Function Name: GetMemberCommunitiesTableWhere
    '  Parameters: String WhereSQL ( WHERE clause sql to execute )
    '   Returns: DataTable
    '   Description: Returns an DataTable 
    '  ************************************************************

    Public Function GetMemberCommunitiesTableWhere(ByVal WhereSQL As String) As DataTable

        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [MemberCommunities] WHERE ")
        sql.Append(WhereSQL)

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        dt.TableName = "MemberCommunities"

        Return dt

    End Function


    '  *******************************************************
    '   Function Name: GetAllMemberCommunities
    '  Parameters: none
    '   Returns: List of MemberCommunity classes
    '
    '  Description: Returns all records
    '  as a list of MemberCommunity Business classes.
    '  ******************************************************** 

    Public Function GetAllMemberCommunities() As List(Of MemberCommunity)

        Dim sql As New StringBuilder
        sql.Append("SELECT * FROM [MemberCommunities]")

        Dim dt As DataTable = AccessDb.GetDataTable(sql.ToString())

        Dim row As DataRow = Nothing
        Dim arr As New List(Of MemberCommunity)

        'There may be more than 1 row returned
        Dim i As Integer = 0
        Do Until (i > (dt.Rows.Count - 1))
            row = dt.Rows(i)
            Dim biz As New MemberCommunity
            biz.MemberCommunityID = NullToZero(row("MemberCommunityID"))
            biz.CommunityID = NullToZero(row("CommunityID"))
            biz.IsLeader = NullToBool(row("IsLeader"))
            biz.MemberID = NullToZero(row("MemberID"))
            arr.Add(biz)

            i += 1
        Loop

        Return arr

    End Function

    '  ***********************************************************
    '   Function Name: Insert
    '  Parameters: MemberCommunity class
    '   Returns: int
    '
    '  Description: Inserts a record and returns the new DB Identity value
    '
    '  ***********************************************************

    Public Function Insert(ByVal biz As MemberCommunity) As Integer

        Dim sql As New StringBuilder
        sql.Append("INSERT INTO [MemberCommunities] ( ")
        sql.Append("[CommunityID], ")
        sql.Append("[IsLeader], ")
        sql.Append("[MemberID] ")
        sql.Append(") VALUES ( ")
        sql.Append("'" + biz.CommunityID.ToString + "'")
        sql.Append(", ")
        sql.Append("" & biz.IsLeader.ToString & "")
        sql.Append(", ")
        sql.Append("'" + biz.MemberID.ToString + "'")
        sql.Append(")")

        Return AccessDb.Insert(sql.ToString(), True)

    End Function

    '  ***********************************************************
    '   Function Name: Update
    '  Parameters: MemberCommunity class
    '   Returns: void
    '
    '  Description: Saves the MemberCommunity class data to
    '  the database.  Assumes the record already exists.
    '  ***********************************************************

    Public Sub Update(ByVal biz As MemberCommunity)

        Dim sql As New StringBuilder
        sql.Append("UPDATE [MemberCommunities] ")
        sql.Append(" SET ")
        sql.Append(" [CommunityID]='" + biz.CommunityID.ToString + "', ")
        sql.Append(" [IsLeader]=" + biz.IsLeader.ToString + ", ")
        sql.Append(" [MemberID]='" + biz.MemberID.ToString + "' ")
        sql.Append(" WHERE [MemberCommunityID]=" + biz.MemberCommunityID.ToString)

        AccessDb.Update(sql.ToString)

    End Sub

    '  ***********************************************************
    '   Function Name: Delete
    '  Parameters: MemberCommunityID
    '   Returns: void
    '
    '  Description: Deletes the MemberCommunity record by 
    '  the supplied primary key
    '  ***********************************************************

    Public Sub Delete(ByVal MemberCommunityID As Integer)

        Dim sql As New StringBuilder
        sql.Append("DELETE * FROM [MemberCommunities] WHERE ")
        sql.Append(" [MemberCommunityID]=" + MemberCommunityID.ToString)

        AccessDb.Update(sql.ToString())

    End Sub

    '  ***********************************************************
    '   Function Name: DeleteWhere
    '  Parameters: String WhereSQL ( WHERE clause sql to execute )
    '   Returns: void
    '
    '   Description: Deletes the MemberCommunity record by 
    '  the supplied Where Clause
    '  ***********************************************************

    Public Sub DeleteWhere(ByVal WhereSQL As String)

        Dim sql As New StringBuilder
        sql.Append("DELETE * FROM [MemberCommunities] WHERE ")
        sql.Append(WhereSQL)

        AccessDb.Update(sql.ToString())

    End Sub


End Class
End Namespace
