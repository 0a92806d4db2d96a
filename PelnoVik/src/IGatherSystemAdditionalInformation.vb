''' <summary>
''' A class, not an interface. It holds two values with no logic or checks.
''' </summary>
Public Class IGatherSystemAdditionalInformation

    Property IsEndpointManagementActive() As Boolean
        Get
            Return m_IsEndpointManagementActive
        End Get
        Set(ByVal value As Boolean)
            m_IsEndpointManagementActive = value
        End Set
    End Property
    Private m_IsEndpointManagementActive As Boolean

    Property EpsRmmDownloadUrl() As String
        Get
            Return m_EpsRmmDownloadUrl
        End Get
        Set(ByVal value As String)
            m_EpsRmmDownloadUrl = value
        End Set
    End Property
    Private m_EpsRmmDownloadUrl As String
End Class
