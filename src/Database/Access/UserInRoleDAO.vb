Imports System.Text
Imports LorreRen.Common.Business
Imports LorreRen.Database.Access

Namespace Database.Access
    ''' <summary>
    ''' Maps rows of the [UserInRoles] table to UserInRole objects by building SQL text and running
    ''' it through AccessDb. Every read method fills the same three fields with
    ''' dbUtility.NullToZero, so a database null comes back as 0.
    ''' </summary>
    Public Class UserInRoleDAO

#Region "Constructor"
        Public Sub New()
            InitializeClass()
        End Sub
        Private Sub InitializeClass()

        End Sub
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Returns Nothing when no row has this key; otherwise only the first row is mapped.
        ''' </summary>
        Public Function GetByPrimaryKey(ByVal UserInRoleID As Integer) As UserInRole

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [UserInRoles] WHERE ")
            sql.Append(" [UserInRoleID]=" & UserInRoleID.ToString)
            Dim _table As DataTable = AccessDb.GetDataTable(sql.ToString)
            Dim _row As DataRow = Nothing

            If _table.Rows.Count = 0 Then Return Nothing
            _row = _table.Rows(0)

            Dim _newUserInRole As New UserInRole
            _newUserInRole.UserInRoleID = dbUtility.NullToZero(_row("UserInRoleID"))
            _newUserInRole.RoleID = dbUtility.NullToZero(_row("RoleID"))
            _newUserInRole.UserID = dbUtility.NullToZero(_row("UserID"))
            Return _newUserInRole
        End Function
        ''' <summary>
        ''' WhereSQL is appended verbatim after "WHERE ", so it must be a complete condition in the
        ''' database's syntax. For example, "[UserID]=5" gives "SELECT * FROM [UserInRoles] WHERE
        ''' [UserID]=5".
        ''' </summary>
        Public Function GetUserInRolesWhere(ByVal WhereSQL As String) As UserInRole()

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [UserInRoles] WHERE ")
            sql.Append(WhereSQL)

            Dim _table As DataTable = AccessDb.GetDataTable(sql.ToString)
            Dim _row As DataRow = Nothing
            ' Rows are collected in an untyped ArrayList and converted to a UserInRole array at
            ' the end. When no rows match, the result is an empty array, not Nothing.
            Dim _array As New ArrayList

            Dim _index As Integer = 0
            Do While _index <= _table.Rows.Count - 1
                _row = _table.Rows(_index)
                Dim _newUserInRole As New UserInRole
                _newUserInRole.UserInRoleID = dbUtility.NullToZero(_row("UserInRoleID"))
                _newUserInRole.RoleID = dbUtility.NullToZero(_row("RoleID"))
                _newUserInRole.UserID = dbUtility.NullToZero(_row("UserID"))
                _array.Add(_newUserInRole)
                _index = _index + 1
            Loop

            Return CType(_array.ToArray(GetType(UserInRole)), UserInRole())
        End Function
        ''' <summary>
        ''' Returns the raw table instead of objects, renamed to "UserInRoles" before it is handed
        ''' back.
        ''' </summary>
        Public Function GetUserInRolesTableWhere(ByVal WhereSQL As String) As DataTable

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [UserInRoles] WHERE ")
            sql.Append(WhereSQL)

            Dim _dt As DataTable = AccessDb.GetDataTable(sql.ToString)
            _dt.TableName = "UserInRoles"
            Return _dt

        End Function
        ''' <summary>
        ''' Uses the same field mapping as GetUserInRolesWhere, but with no filter, and returns a
        ''' List instead of an array.
        ''' </summary>
        Public Function GetAllUserInRoles() As List(Of UserInRole)

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [UserInRoles]")

            Dim _table As DataTable = AccessDb.GetDataTable(sql.ToString)
            Dim _row As DataRow = Nothing
            Dim _list As New List(Of UserInRole)

            Dim _index As Integer = 0
            Do While _index <= _table.Rows.Count - 1
                _row = _table.Rows(_index)
                Dim _newUserInRole As New UserInRole
                _newUserInRole.UserInRoleID = dbUtility.NullToZero(_row("UserInRoleID"))
                _newUserInRole.RoleID = dbUtility.NullToZero(_row("RoleID"))
                _newUserInRole.UserID = dbUtility.NullToZero(_row("UserID"))
                _list.Add(_newUserInRole)
                _index = _index + 1
            Loop

            Return _list
        End Function
        ''' <summary>
        ''' UserInRoleID is left out of the column list, and RoleID and UserID are written as quoted
        ''' text. For example, RoleID 3 and UserID 5 give "VALUES ( '3', '5')". The result is
        ''' whatever AccessDb.Insert returns for this statement with True.
        ''' </summary>
        Public Function Insert(ByVal biz As UserInRole) As Integer

            Dim sql As New StringBuilder
            sql.Append("INSERT INTO [UserInRoles] ( ")

            sql.Append("[RoleID], ")
            sql.Append("[UserID] ")
            sql.Append(") VALUES ( ")

            sql.Append("'" & biz.RoleID.ToString & "'")
            sql.Append(", ")
            sql.Append("'" & biz.UserID.ToString & "'")
            sql.Append(")")

            Return AccessDb.Insert(sql.ToString, True)
        End Function
        ''' <summary>
        ''' Rewrites both columns of the row whose UserInRoleID matches. The ID itself appears only
        ''' in the WHERE clause, so this method cannot change it.
        ''' </summary>
        Public Sub Update(ByVal biz As UserInRole)

            Dim sql As New StringBuilder
            sql.Append("UPDATE [UserInRoles] ")
            sql.Append(" SET ")
            sql.Append(" [RoleID]='" & biz.RoleID.ToString & "', ")
            sql.Append(" [UserID]='" & biz.UserID.ToString & "' ")
            sql.Append(" WHERE [UserInRoleID]=" & biz.UserInRoleID.ToString)

            AccessDb.Update(sql.ToString)
        End Sub
        Public Sub Delete(ByVal UserInRoleID As Integer)

            Dim sql As New StringBuilder
            ' "DELETE * FROM" is the Access form of DELETE. The statement runs through
            ' AccessDb.Update, the same call used for UPDATE.
            sql.Append("DELETE * FROM [UserInRoles] WHERE ")
            sql.Append(" [UserInRoleID]=" & UserInRoleID.ToString)

            AccessDb.Update(sql.ToString)

        End Sub
        ''' <summary>
        ''' As in GetUserInRolesWhere, WhereSQL is appended unchanged, so it alone decides which
        ''' rows are removed.
        ''' </summary>
        Public Sub DeleteWhere(ByVal WhereSQL As String)

            Dim sql As New StringBuilder
            sql.Append("DELETE * FROM [UserInRoles] WHERE ")
            sql.Append(WhereSQL)

            AccessDb.Update(sql.ToString)

        End Sub
#End Region

    End Class
End Namespace
