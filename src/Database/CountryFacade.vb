' Works like the other facades: one private Access.CountryDAO does the work, and each public
' method passes its arguments straight to it and hands back what it returns.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class CountryFacade

    Private m_CountryDAO As New Access.CountryDAO()

    ''' <summary>
    ''' Field initializers run before this body, so m_CountryDAO already exists when InitializeClass
    ''' is called.
    ''' </summary>
    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    Public Function GetCountry(ByVal CountryID As Integer) As Business.Country

        GetCountry = m_CountryDAO.GetByPrimaryKey(CountryID)

    End Function

	Public Function GetCountryArrayWhere(ByVal sql As String) As Business.Country()

        Return m_CountryDAO.GetCountriesWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetCountryTableWhere(ByVal sql As String) As DataTable

        Return m_CountryDAO.GetCountriesTableWhere(sql)

    End Function

    Public Function InsertCountry(ByVal biz As Business.Country) As Integer

        Return m_CountryDAO.Insert(biz)

    End Function

    Public Sub UpdateCountry(ByVal biz As Business.Country)

        m_CountryDAO.Update(biz)

    End Sub

    ''' <summary>
    ''' Passes the ID straight through; what happens when no row has that ID is up to
    ''' CountryDAO.Delete.
    ''' </summary>
    Public Sub DeleteCountry(ByVal ID As Integer)

        m_CountryDAO.Delete(ID)

    End Sub

    Public Function GetAllCountries() As Generic.List(Of Business.Country)

        GetAllCountries = m_CountryDAO.GetAllCountries()

    End Function

#End Region

End Class
End Namespace
