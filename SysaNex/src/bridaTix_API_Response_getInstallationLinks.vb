''' <summary>
''' Models a request naming a company and a package, and a JSON-RPC reply that lists, for each
''' package, its owning company and download links for each supported platform.
''' </summary>
Public Class bridaTix_API_Response_getInstallationLinks

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As List(Of getInstallationLinks_Result)
    Public Property [error] As SysaNex.[error] = Nothing

End Class

Public Class getInstallationLinks_Params

    Public Property companyId As String
    Public Property packageName As String

End Class

Public Class getInstallationLinks_Result

    Public Property packageName As String
    Public Property companyName As String
    Public Property companyId As String
    ''' <summary>
    ''' There is one link per platform, and the Mac links are split by architecture plus a separate
    ''' downloader.
    ''' </summary>
    Public Property installLinkWindows As String
    Public Property installLinkMac As String
    Public Property installLinkMacArm As String
    Public Property installLinkMacDownloader As String
    Public Property installLinkLinux As String

End Class
