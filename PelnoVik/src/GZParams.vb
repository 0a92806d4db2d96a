' Holds the values shared by the install, uninstall and remove-competitors parameter classes that
' inherit it: DownloadURLRMMTool, AuthToken and Certificate, each a plain string property whose
' backing field starts as Nothing and is not checked here.
Imports LabTech.Interfaces

Public Class GZParams

    Property DownloadURLRMMTool() As String
        Get
            Return m_DownloadURLRMMTool
        End Get
        Set(ByVal value As String)
            m_DownloadURLRMMTool = value
        End Set
    End Property
    Private m_DownloadURLRMMTool As String

    Property AuthToken() As String
        Get
            Return m_AuthToken
        End Get
        Set(ByVal value As String)
            m_AuthToken = value
        End Set
    End Property
    Private m_AuthToken As String

    Property Certificate() As String
        Get
            Return m_Certificate
        End Get
        Set(ByVal value As String)
            m_Certificate = value
        End Set
    End Property
    Private m_Certificate As String

End Class
