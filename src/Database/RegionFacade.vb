' Gives callers Region reads, queries, inserts, updates and deletes through a single
' Access.RegionDAO, with each method a one-line forward that returns the DAO's result as is.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class RegionFacade

    Private m_RegionDAO As New Access.RegionDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    ''' <summary>
    ''' Assigning to the function name sets its return value, the same as Return does in the other
    ''' methods.
    ''' </summary>
    Public Function GetRegion(ByVal RegionID As Integer) As Business.Region

        GetRegion = m_RegionDAO.GetByPrimaryKey(RegionID)

    End Function

	''' <summary>
	''' sql is handed to GetRegionsWhere unchanged, so it must already be in the form that method
	''' expects.
	''' </summary>
	Public Function GetRegionArrayWhere(ByVal sql As String) As Business.Region()

        Return m_RegionDAO.GetRegionsWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetRegionTableWhere(ByVal sql As String) As DataTable

        Return m_RegionDAO.GetRegionsTableWhere(sql)

    End Function

    Public Function InsertRegion(ByVal biz As Business.Region) As Integer

        Return m_RegionDAO.Insert(biz)

    End Function

    Public Sub UpdateRegion(ByVal biz As Business.Region)

        m_RegionDAO.Update(biz)

    End Sub

    Public Sub DeleteRegion(ByVal ID As Integer)

        m_RegionDAO.Delete(ID)

    End Sub

    Public Function GetAllRegions() As Generic.List(Of Business.Region)

        GetAllRegions = m_RegionDAO.GetAllRegions()

    End Function

#End Region

End Class
End Namespace
