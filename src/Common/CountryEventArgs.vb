' Wraps one Country in EventArgs for events typed by CountryEventHandler; the getter returns
' whatever was last stored by the constructor or the setter.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub CountryEventHandler(ByVal sender As Object, ByVal e As CountryEventArgs)
Public Class CountryEventArgs
    Inherits EventArgs

    Private m_Country As Country

    ''' <summary>
    ''' Country is Nothing until the setter runs when this constructor is used.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As Country)

        m_Country = biz

    End Sub

    Public Property Country() As Country
        Get
            Return m_Country
        End Get
        Set(ByVal value As Country)
            m_Country = value
        End Set
    End Property

End Class
End Namespace
