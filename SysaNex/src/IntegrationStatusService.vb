' Decides which RMM integration features are enabled from rows of the plugin settings table. Each
' check issues its own single-value query, so the composite checks query the same settings again.
' Endpoint management is layered on RMM unification, which itself needs UseRmmIntegration set to 1
' and a registration status of 1.
Imports LabTech.Interfaces

Public Module IntegrationStatusService
    Public Function ShouldUseRmmIntegration(objHost As IControlCenter) As Boolean
        Dim strSql As String = Database.getSQLValue(objHost, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'UseRmmIntegration'")
        ' Only the exact text 1 counts; a missing row or any other value gives False.
        Return strSql = "1"
    End Function

    Public Function GetRmmUnificationRegistrationStatus(objHost As IControlCenter) As Integer
        Dim strSql As String = Database.getSQLValue(objHost, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'RmmUnificationRegistrationStatus'")
        ' A missing setting maps to -1, which means there is no registration status yet.
        ' Non-numeric text makes ToInt32 throw.
        If strSql Is Nothing Then Return -1

        Return System.Convert.ToInt32(strSql)
    End Function

    Public Function IsRmmUnificationRegistrationActive(objHost As IControlCenter) As Boolean
        Dim registrationStatus = GetRmmUnificationRegistrationStatus(objHost)
        Dim useRmmIntegration = ShouldUseRmmIntegration(objHost)

        Return registrationStatus = 1 AndAlso useRmmIntegration
    End Function

    Public Function ShouldUseEndpointManagement(objHost As IControlCenter) As Boolean
        Dim value = Database.getSQLValue(objHost, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'UseEndpointManagement'")

        Return IsRmmUnificationRegistrationActive(objHost) AndAlso value = "1"
    End Function

    Public Function IsEndpointManagementRegistrationActive(objHost As IControlCenter) As Boolean
        Dim registrationStatus = GetEndpointManagementRegistrationStatus(objHost)
        Dim useEndpointManagement = ShouldUseEndpointManagement(objHost)

        Return IsRmmUnificationRegistrationActive(objHost) AndAlso
            useEndpointManagement AndAlso
            registrationStatus = 1
    End Function

    Public Function GetEndpointManagementRegistrationStatus(objHost As IControlCenter) As Integer
        Dim strSql As String = Database.getSQLValue(objHost, "Select `Value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'EndpointManagementRegistrationStatus'")
        If strSql Is Nothing Then Return -1

        Return System.Convert.ToInt32(strSql)
    End Function

    Public Function ShouldRegisterTenantInEndpointManagement(objHost As IControlCenter) As Integer
        Dim useEndpointManagement = ShouldUseEndpointManagement(objHost)
        Dim isRmmRegistrationActive = IsRmmUnificationRegistrationActive(objHost)
        Dim endpointManagementRegistrationStatus = GetEndpointManagementRegistrationStatus(objHost)

        ' CInt of a VB Boolean gives -1 for True and 0 for False. For example, RMM active,
        ' UseEndpointManagement set to 1 and no status row give a status of -1, so the result is
        ' -1; any other combination gives 0.
        Return CInt((isRmmRegistrationActive AndAlso useEndpointManagement AndAlso endpointManagementRegistrationStatus = -1))
    End Function
End Module
