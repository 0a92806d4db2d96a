' Hosts a settings screen for either a client or a location, chosen by the constructor's display
' argument. Display 1 takes ID as a client ID, while display 2 looks up the location and takes its
' location and client IDs. On load it hides tab headers, shows the assembly version, sets
' navigation items for the screen type and fetches API values from the host. ShowTab switches
' pages by caption after checking for unsaved changes.
Imports System.Reflection
Imports DevExpress.XtraTab
Imports LabTech.Interfaces

Partial Public Class ucClientLocation
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

    Private Property objHost As IControlCenter6

    Private Property ScreenSource As Int32
    ''' <summary>
    ''' Both IDs stay 0 unless the constructor's display case sets them, so a client screen keeps
    ''' LocationID at 0.
    ''' </summary>
    Private Property ClientID As Int32 = 0
    Private Property LocationID As Int32 = 0

    ''' <summary>
    ''' ShowTab prompts only while this holds entries, and clears it when the user proceeds.
    ''' </summary>
    Private changeList As New ArrayList

#End Region

#Region "Routines"



    Public Sub New(ByRef host As IControlCenter, ID As Int32, display As Int32)

        'This call is required by the designer.
        InitializeComponent()

        Me.ScreenSource = display
        Me.objHost = host

        ' A display other than 1 or 2 leaves both IDs at 0.
        Select Case display
            Case 1  'clients
                Me.ClientID = ID
                Me.BBI_DeploymentSettings.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            Case 2  'locations
                Dim li As LocationInfo = Me.objHost.GetLocation(ID)
                Me.LocationID = li.LocationID
                Me.ClientID = li.ClientID
                Me.BBI_DeploymentSettings.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

        End Select

    End Sub



    Private Sub ucClientLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'make sure tabs are not visible
        XTC.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

        'set the version in the footer
        Dim ver As New Version(Assembly.GetExecutingAssembly.GetName.Version.ToString)
        Me.BSI_InstalledVersion.Caption = "Ixrotix BridaTix Integration Version " & ver.ToString

        ' loadSettings reads ScreenSource, so it relies on the constructor having set it.
        Me.loadSettings()

        'get the api key
        Me._APIKEY = _getAPIKEY(objHost)
        Me._ACCESSURL = _getAPIACCESSURL(objHost)

        Me.XTP_Deployment.Focus()

        Me.NBG_Deployment.SelectedLinkIndex = 0
    End Sub

    Private Sub ShowTab(caption As String)

        'check if there are any un-saved changes and deal with them accordingly
        If Me.changeList.Count > 0 Then
            ' Answering No exits before any selection changes, so the current page and its changes
            ' remain.
            If MsgBox("You have unsaved changes on this screen, if you proceed these changes will be lost" & vbNewLine & vbNewLine &
                      "Would you like to proceed?", vbQuestion Or vbYesNo, "Ixrotix BridaTix") = vbNo Then Exit Sub
            Me.changeList.Clear()
        End If

        For Each grp As DevExpress.XtraNavBar.NavBarGroup In NBC.Groups

            For Each item As DevExpress.XtraNavBar.NavBarItemLink In grp.ItemLinks

                If item.Caption = caption Then

                    grp.SelectedLink = item

                End If

            Next

        Next

        'show only the tab matching the caption
        For Each TP As DevExpress.XtraTab.XtraTabPage In XTC.TabPages
            ' Pages without a Tag are left as they are, and a caption that matches no Tag hides
            ' every tagged page.
            If TP IsNot Nothing AndAlso TP.Tag IsNot Nothing Then TP.PageVisible = (TP.Tag.ToString = caption)
        Next

    End Sub

    Private Sub loadSettings()

        Select Case Me.ScreenSource

            Case 1  'clients
                Me.NBI_Quarantine.Visible = True
            Case 2  'locations

                Me.NBI_Quarantine.Visible = False

        End Select

    End Sub

    Private Sub saveSettings()

    End Sub

#End Region


End Class
