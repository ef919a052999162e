' Passes one Member to handlers of a MemberEventHandler event, supplied by the constructor or by
' assigning the property later.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub MemberEventHandler(ByVal sender As Object, ByVal e As MemberEventArgs)
Public Class MemberEventArgs
    Inherits EventArgs

    Private m_Member As Member

    ''' <summary>
    ''' Member stays Nothing after this constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As Member)

        m_Member = biz

    End Sub

    Public Property Member() As Member
        Get
            Return m_Member
        End Get
        Set(ByVal value As Member)
            m_Member = value
        End Set
    End Property

End Class
End Namespace
