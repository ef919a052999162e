Imports System.Text
Imports LorreRen.Common.Business
Imports LorreRen.Database.Access

Namespace Database.Access
    ''' <summary>
    ''' Follows the same pattern as UserInRoleDAO for the [Visitors] table: SQL strings are built by
    ''' hand and run through AccessDb, and rows are mapped field by field with a dbUtility
    ''' conversion chosen per column type.
    ''' </summary>
    Public Class VisitorDAO

#Region "Constructor"
        Public Sub New()
            InitializeClass()
        End Sub
        Private Sub InitializeClass()

        End Sub
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Returns Nothing when the key is absent; otherwise only the first row is mapped. Nulls
        ''' are converted by NullToZero, NullToDate, NullToString or NullToBool according to the
        ''' column.
        ''' </summary>
        Public Function GetByPrimaryKey(ByVal VisitorID As Integer) As Visitor

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [Visitors] WHERE ")
            sql.Append(" [VisitorID]=" & VisitorID.ToString)
            Dim _table As DataTable = AccessDb.GetDataTable(sql.ToString)
            Dim _row As DataRow = Nothing

            If _table.Rows.Count = 0 Then Return Nothing
            _row = _table.Rows(0)

            Dim _newVisitor As New Visitor
            _newVisitor.VisitorID = dbUtility.NullToZero(_row("VisitorID"))
            _newVisitor.AddressID = dbUtility.NullToZero(_row("AddressID"))
            _newVisitor.DateStamp = dbUtility.NullToDate(_row("DateStamp"))
            _newVisitor.Email = dbUtility.NullToString(_row("Email"))
            _newVisitor.IsActive = dbUtility.NullToBool(_row("IsActive"))
            _newVisitor.Name = dbUtility.NullToString(_row("Name"))
            _newVisitor.Number = dbUtility.NullToString(_row("Number"))
            Return _newVisitor
        End Function
        ''' <summary>
        ''' WhereSQL is appended as-is, so "[IsActive]=True" gives "SELECT * FROM [Visitors] WHERE
        ''' [IsActive]=True". When no rows match, the result is an empty array.
        ''' </summary>
        Public Function GetVisitorsWhere(ByVal WhereSQL As String) As Visitor()

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [Visitors] WHERE ")
            sql.Append(WhereSQL)

            Dim _table As DataTable = AccessDb.GetDataTable(sql.ToString)
            Dim _row As DataRow = Nothing
            Dim _array As New ArrayList

            Dim _index As Integer = 0
            Do While _index <= _table.Rows.Count - 1
                _row = _table.Rows(_index)
                Dim _newVisitor As New Visitor
                _newVisitor.VisitorID = dbUtility.NullToZero(_row("VisitorID"))
                _newVisitor.AddressID = dbUtility.NullToZero(_row("AddressID"))
                _newVisitor.DateStamp = dbUtility.NullToDate(_row("DateStamp"))
                _newVisitor.Email = dbUtility.NullToString(_row("Email"))
                _newVisitor.IsActive = dbUtility.NullToBool(_row("IsActive"))
                _newVisitor.Name = dbUtility.NullToString(_row("Name"))
                _newVisitor.Number = dbUtility.NullToString(_row("Number"))
                _array.Add(_newVisitor)
                _index = _index + 1
            Loop

            Return CType(_array.ToArray(GetType(Visitor)), Visitor())
        End Function
        ''' <summary>
        ''' Returns the unmapped table, renamed to "Visitors".
        ''' </summary>
        Public Function GetVisitorsTableWhere(ByVal WhereSQL As String) As DataTable

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [Visitors] WHERE ")
            sql.Append(WhereSQL)

            Dim _dt As DataTable = AccessDb.GetDataTable(sql.ToString)
            _dt.TableName = "Visitors"
            Return _dt

        End Function
        ''' <summary>
        ''' Uses the same mapping as GetVisitorsWhere with no filter, collected into a List.
        ''' </summary>
        Public Function GetAllVisitors() As List(Of Visitor)

            Dim sql As New StringBuilder
            sql.Append("SELECT * FROM [Visitors]")

            Dim _table As DataTable = AccessDb.GetDataTable(sql.ToString)
            Dim _row As DataRow = Nothing
            Dim _list As New List(Of Visitor)

            Dim _index As Integer = 0
            Do While _index <= _table.Rows.Count - 1
                _row = _table.Rows(_index)
                Dim _newVisitor As New Visitor
                _newVisitor.VisitorID = dbUtility.NullToZero(_row("VisitorID"))
                _newVisitor.AddressID = dbUtility.NullToZero(_row("AddressID"))
                _newVisitor.DateStamp = dbUtility.NullToDate(_row("DateStamp"))
                _newVisitor.Email = dbUtility.NullToString(_row("Email"))
                _newVisitor.IsActive = dbUtility.NullToBool(_row("IsActive"))
                _newVisitor.Name = dbUtility.NullToString(_row("Name"))
                _newVisitor.Number = dbUtility.NullToString(_row("Number"))
                _list.Add(_newVisitor)
                _index = _index + 1
            Loop

            Return _list
        End Function
        ''' <summary>
        ''' VisitorID is omitted from the columns. The values follow the same order as the column
        ''' list, so adding a column means editing both lists in step.
        ''' </summary>
        Public Function Insert(ByVal biz As Visitor) As Integer

            Dim sql As New StringBuilder
            sql.Append("INSERT INTO [Visitors] ( ")

            sql.Append("[AddressID], ")
            sql.Append("[DateStamp], ")
            sql.Append("[Email], ")
            sql.Append("[IsActive], ")
            sql.Append("[Name], ")
            sql.Append("[Number] ")
            sql.Append(") VALUES ( ")

            ' AddressID is written as quoted text, the same way UserInRoleDAO writes its IDs.
            sql.Append("'" & biz.AddressID.ToString & "'")
            sql.Append(", ")
            ' A fixed pattern and the invariant culture keep the date text independent of regional
            ' settings: always year-month-day with a 24-hour clock and colon separators.
            sql.Append("'" & biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'")
            sql.Append(", ")
            ' Text values are wrapped in double quotes, with each embedded double quote doubled,
            ' so a name Ann "A" is written as "Ann ""A""".
            sql.Append("""" & biz.Email.ToString.Replace("""", """""") & """")
            sql.Append(", ")
            ' Boolean.ToString gives True or False, which is written without quotes.
            sql.Append("" & biz.IsActive.ToString & "")
            sql.Append(", ")
            sql.Append("""" & biz.Name.ToString.Replace("""", """""") & """")
            sql.Append(", ")
            sql.Append("""" & biz.Number.ToString.Replace("""", """""") & """")
            sql.Append(")")

            Return AccessDb.Insert(sql.ToString, True)
        End Function
        ''' <summary>
        ''' Rewrites all six non-key columns of the row matched by VisitorID, using the same quoting
        ''' and date format as Insert.
        ''' </summary>
        Public Sub Update(ByVal biz As Visitor)

            Dim sql As New StringBuilder
            sql.Append("UPDATE [Visitors] ")
            sql.Append(" SET ")
            sql.Append(" [AddressID]='" & biz.AddressID.ToString & "', ")
            sql.Append(" [DateStamp]='" & biz.DateStamp.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', ")
            sql.Append(" [Email]=""" & biz.Email.ToString.Replace("""", """""") & """, ")
            sql.Append(" [IsActive]=" & biz.IsActive.ToString & ", ")
            sql.Append(" [Name]=""" & biz.Name.ToString.Replace("""", """""") & """, ")
            sql.Append(" [Number]=""" & biz.Number.ToString.Replace("""", """""") & """ ")
            sql.Append(" WHERE [VisitorID]=" & biz.VisitorID.ToString)

            AccessDb.Update(sql.ToString)
        End Sub
        Public Sub Delete(ByVal VisitorID As Integer)

            Dim sql As New StringBuilder
            ' Uses the Access "DELETE *" form and runs the statement through AccessDb.Update.
            sql.Append("DELETE * FROM [Visitors] WHERE ")
            sql.Append(" [VisitorID]=" & VisitorID.ToString)

            AccessDb.Update(sql.ToString)

        End Sub
        ''' <summary>
        ''' WhereSQL is appended unchanged, so it alone decides which visitor rows are removed.
        ''' </summary>
        Public Sub DeleteWhere(ByVal WhereSQL As String)

            Dim sql As New StringBuilder
            sql.Append("DELETE * FROM [Visitors] WHERE ")
            sql.Append(WhereSQL)

            AccessDb.Update(sql.ToString)

        End Sub
#End Region

    End Class
End Namespace
