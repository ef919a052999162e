' Carries a single Community to handlers of a CommunityEventHandler event, set either through the
' constructor or afterwards through the property.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub CommunityEventHandler(ByVal sender As Object, ByVal e As CommunityEventArgs)
Public Class CommunityEventArgs
    Inherits EventArgs

    Private m_Community As Community

    ''' <summary>
    ''' With this constructor, Community stays Nothing until it is assigned.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As Community)

        m_Community = biz

    End Sub

    Public Property Community() As Community
        Get
            Return m_Community
        End Get
        Set(ByVal value As Community)
            m_Community = value
        End Set
    End Property

End Class
End Namespace
