' Wraps one Region as EventArgs for RegionEventHandler subscribers; the constructor and the setter
' write the same field the getter reads.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub RegionEventHandler(ByVal sender As Object, ByVal e As RegionEventArgs)
Public Class RegionEventArgs
    Inherits EventArgs

    Private m_Region As Region

    ''' <summary>
    ''' Leaves Region as Nothing until it is assigned.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As Region)

        m_Region = biz

    End Sub

    Public Property Region() As Region
        Get
            Return m_Region
        End Get
        Set(ByVal value As Region)
            m_Region = value
        End Set
    End Property

End Class
End Namespace
