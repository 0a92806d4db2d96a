''' <summary>
''' Gives the host the plugin's fixed identity (name, author, description and version) and answers
''' its install, compatibility, licence and removal checks. Filename and hMD5 only hold whatever
''' values the host assigns to them.
''' </summary>
Public Class iPlugin : Implements LabTech.Interfaces.IPlugin
    Private mMD5 As String
    Private mFilename As String

    Public ReadOnly Property About As String Implements LabTech.Interfaces.IPlugin.About
        Get
            Return "Ixrotix BridaTix Integration"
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
    ''' Reports success without doing any work. IsCompatible, both IsLicensed overloads and Remove
    ''' do the same, so none of these checks ever blocks the host.
    ''' </summary>
    Public Function Install(Objhost As LabTech.Interfaces.IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.Install
        Return True
    End Function

    Public Function IsCompatible(Objhost As LabTech.Interfaces.IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.IsCompatible
        Return True
    End Function

    Public Function IsLicensed() As Boolean Implements LabTech.Interfaces.IPlugin.IsLicensed
        Return True
    End Function

    Public Function IsLicensed(Objhost As LabTech.Interfaces.IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.IsLicensed
        Return True
    End Function

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.IPlugin.Name
        Get
            Return "Ixrotix BridaTix"
        End Get
    End Property

    Public Function Remove(Objhost As LabTech.Interfaces.IControlCenter) As Boolean Implements LabTech.Interfaces.IPlugin.Remove
        Return True
    End Function

    ''' <summary>
    ''' A fixed 1, independent of the assembly version, which iSync records separately as the
    ''' DBAGENT setting.
    ''' </summary>
    Public ReadOnly Property Version As Integer Implements LabTech.Interfaces.IPlugin.Version
        Get
            Return 1
        End Get
    End Property
End Class
