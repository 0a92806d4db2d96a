' Uninstall parameters: the inherited GZParams strings plus one Boolean,
' isEndpointManagementRegistrationActive, stored as given and False until set.
Imports LabTech.Interfaces

Public Class GZUninstallParams : Inherits GZParams

    Property isEndpointManagementRegistrationActive() As Boolean
        Get
            Return m_isEndpointManagementRegistrationActive
        End Get
        Set(ByVal value As Boolean)
            m_isEndpointManagementRegistrationActive = value
        End Set
    End Property
    Private m_isEndpointManagementRegistrationActive As Boolean

End Class
