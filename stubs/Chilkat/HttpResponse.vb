' Stand-in for the Chilkat HTTP response object (Chilkat.HttpResponse), which no package registry
' serves: the body Http.SynchronousRequest received.
Namespace Chilkat
    Public Class HttpResponse
        Private ReadOnly m_body As String

        Friend Sub New(ByVal body As String)
            m_body = body
        End Sub

        Public ReadOnly Property BodyStr As String
            Get
                Return m_body
            End Get
        End Property
    End Class
End Namespace
