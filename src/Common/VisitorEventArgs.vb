' Wraps a single Visitor in EventArgs so it can travel through a VisitorEventHandler event, set by
' the constructor or the property.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub VisitorEventHandler(ByVal sender As Object, ByVal e As VisitorEventArgs)
Public Class VisitorEventArgs
    Inherits EventArgs

    Private m_Visitor As Visitor

    ''' <summary>
    ''' Visitor is Nothing after this constructor runs.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As Visitor)

        m_Visitor = biz

    End Sub

    Public Property Visitor() As Visitor
        Get
            Return m_Visitor
        End Get
        Set(ByVal value As Visitor)
            m_Visitor = value
        End Set
    End Property

End Class
End Namespace
