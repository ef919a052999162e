' Sends each Visitor operation to a single Access.VisitorDAO owned by the facade, so callers
' depend on this class rather than on the DAO; results and exceptions come from the DAO unchanged,
' since nothing here catches them.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class VisitorFacade

    ''' <summary>
    ''' This is an instance field, so each VisitorFacade builds its own VisitorDAO when constructed.
    ''' </summary>
    Private m_VisitorDAO As New Access.VisitorDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    Public Function GetVisitor(ByVal VisitorID As Integer) As Business.Visitor

        GetVisitor = m_VisitorDAO.GetByPrimaryKey(VisitorID)

    End Function

	Public Function GetVisitorArrayWhere(ByVal sql As String) As Business.Visitor()

        Return m_VisitorDAO.GetVisitorsWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetVisitorTableWhere(ByVal sql As String) As DataTable

        Return m_VisitorDAO.GetVisitorsTableWhere(sql)

    End Function

    Public Function InsertVisitor(ByVal biz As Business.Visitor) As Integer

        Return m_VisitorDAO.Insert(biz)

    End Function

    Public Sub UpdateVisitor(ByVal biz As Business.Visitor)

        m_VisitorDAO.Update(biz)

    End Sub

    ''' <summary>
    ''' Deletes by ID alone; the facade does not check whether the Visitor exists first.
    ''' </summary>
    Public Sub DeleteVisitor(ByVal ID As Integer)

        m_VisitorDAO.Delete(ID)

    End Sub

    ''' <summary>
    ''' Returns the Generic.List from GetAllVisitors as the DAO built it.
    ''' </summary>
    Public Function GetAllVisitors() As Generic.List(Of Business.Visitor)

        GetAllVisitors = m_VisitorDAO.GetAllVisitors()

    End Function

#End Region

End Class
End Namespace
