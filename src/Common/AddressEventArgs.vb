' Wraps one Address in an EventArgs object so an event raised through AddressEventHandler can hand
' it to subscribers.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub AddressEventHandler(ByVal sender As Object, ByVal e As AddressEventArgs)
Public Class AddressEventArgs
    Inherits EventArgs

    Private m_Address As Address

    ''' <summary>
    ''' Leaves Address as Nothing until the property is set.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As Address)

        m_Address = biz

    End Sub

    Public Property Address() As Address
        Get
            Return m_Address
        End Get
        Set(ByVal value As Address)
            m_Address = value
        End Set
    End Property

End Class
End Namespace
