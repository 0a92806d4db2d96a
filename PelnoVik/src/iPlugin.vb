' Identifies the remote agent plugin to the LabTech host and accepts every lifecycle call.
' Install, IsCompatible, both IsLicensed overloads and Remove all return True without touching the
' host, so none of them can block loading, licensing or removal.
Imports LabTech.Interfaces

Public Class iPlugin
    Implements LabTech.Interfaces.IPlugin

    ''' <summary>
    ''' Backing fields that only store whatever filename and hash the host assigns through the
    ''' Filename and hMD5 properties.
    ''' </summary>
    Private mMD5 As String
    Private mFilename As String

    Public ReadOnly Property About As String Implements LabTech.Interfaces.IPlugin.About
        Get
            Return "Ixrotix BridaTix Integration - Remote Agent"
        End Get
    End Property

    Public ReadOnly Property Author As String Implements LabTech.Interfaces.IPlugin.Author
        Get
            Return "Ixrotix"
        End Get
    End Property

    Public Property Filename As String Implements LabTech.Interfaces.IPlugin.Filename
        Get
            Return mFilename
        End Get
        Set(value As String)
            mFilename = value
        End Set
    End Property

    Public Property hMD5 As String Implements LabTech.Interfaces.IPlugin.hMD5
        Get
            Return mMD5
        End Get
        Set(value As String)
            mMD5 = value
        End Set
    End Property

    ''' <summary>
    ''' Returning True reports a successful install although no setup work happens.
    ''' </summary>
    Public Function Install(ByVal Objhost As IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.Install
        Return True
    End Function

    Public Function IsCompatible(ByVal Objhost As IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.IsCompatible
        Return True
    End Function

    Public Function IsLicensed() As Boolean Implements LabTech.Interfaces.IPlugin.IsLicensed
        Return True
    End Function

    Public Function IsLicensed(ByVal Objhost As IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.IsLicensed
        Return True
    End Function

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.IPlugin.Name
        Get
            Return "Ixrotix BridaTix Remote Agent"
        End Get
    End Property

    Public Function Remove(ByVal Objhost As IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.Remove
        Return True
    End Function

    Public ReadOnly Property Version As Integer Implements LabTech.Interfaces.IPlugin.Version
        Get
            ' Fixed plugin version reported to the host.
            Return 1
        End Get
    End Property

End Class
