''' <summary>
''' Holds a script's text, license data, parameters, folder placement and flags. The constructor
''' sets strings to empty and booleans to False, so text fields never start as Nothing.
''' </summary>
Public Class Script
    ''' <summary>
    ''' ID, GUID, FolderGUID and Flags are left at their default values.
    ''' </summary>
    Public Sub New()
        Name = ""
        Notes = ""
        Data = ""
        LicenseData = ""
        FolderID = 0
        FunctionScript = False
        MaintenanceScript = False
        OfflineComputerScript = False
        IsolatedScript = False
        Parameters = ""
    End Sub
    Public Property ID As Int32
    Public Property GUID As Guid
    Public Property Name As String
    Public Property Notes As String
    Public Property Data As String
    Public Property LicenseData As String
    Public Property FolderID As Int32
    Public Property FolderGUID As Guid
    Public Property Flags As Int32
    Public Property FunctionScript As Boolean
    Public Property MaintenanceScript As Boolean
    Public Property OfflineComputerScript As Boolean
    Public Property IsolatedScript As Boolean
    Public Property Parameters As String
End Class
