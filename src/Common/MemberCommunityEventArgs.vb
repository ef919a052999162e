' Holds one MemberCommunity for handlers of MemberCommunityEventHandler; because the property has
' a public setter, a handler can replace the stored object, and code reading the property
' afterwards sees the replacement.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub MemberCommunityEventHandler(ByVal sender As Object, ByVal e As MemberCommunityEventArgs)
Public Class MemberCommunityEventArgs
    Inherits EventArgs

    Private m_MemberCommunity As MemberCommunity

    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As MemberCommunity)

        m_MemberCommunity = biz

    End Sub

    Public Property MemberCommunity() As MemberCommunity
        Get
            Return m_MemberCommunity
        End Get
        Set(ByVal value As MemberCommunity)
            m_MemberCommunity = value
        End Set
    End Property

End Class
End Namespace
