Namespace edokadb
''' <summary>
''' Base of the data classes: the connection provider they read over.
''' </summary>
Public Class clsDBInteractionBase
    Private m_cpMainConnectionProvider As clsConnectionProvider

    Public Property cpMainConnectionProvider() As clsConnectionProvider
        Get
            Return m_cpMainConnectionProvider
        End Get
        Set(ByVal Value As clsConnectionProvider)
            m_cpMainConnectionProvider = Value
        End Set
    End Property
End Class
End Namespace
