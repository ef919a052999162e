' Fronts Access.AddressDAO so callers work with Business.Address objects, IDs and query strings
' without touching the data-access class; every public method makes one call on the same DAO
' instance and returns its result unchanged.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class AddressFacade

    ''' <summary>
    ''' One DAO per facade, created along with it; because the class is marked Serializable, this
    ''' field is serialized with the facade, so the DAO type must be serializable too.
    ''' </summary>
    Private m_AddressDAO As New Access.AddressDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    Public Function GetAddress(ByVal AddressID As Integer) As Business.Address

        GetAddress = m_AddressDAO.GetByPrimaryKey(AddressID)

    End Function

	Public Function GetAddressArrayWhere(ByVal sql As String) As Business.Address()

        Return m_AddressDAO.GetAddressesWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetAddressTableWhere(ByVal sql As String) As DataTable

        Return m_AddressDAO.GetAddressesTableWhere(sql)

    End Function

    Public Function InsertAddress(ByVal biz As Business.Address) As Integer

        Return m_AddressDAO.Insert(biz)

    End Function

    Public Sub UpdateAddress(ByVal biz As Business.Address)

        m_AddressDAO.Update(biz)

    End Sub

    Public Sub DeleteAddress(ByVal ID As Integer)

        m_AddressDAO.Delete(ID)

    End Sub

    Public Function GetAllAddresses() As Generic.List(Of Business.Address)

        GetAllAddresses = m_AddressDAO.GetAllAddresses()

    End Function

#End Region

End Class
End Namespace
