' Supplies tabs for the host's client, computer and location screens, each built from a TabPage
' holding one docked user control. Initialize stores the host and must run first, because every
' Init method reads objHost. Each working Init method runs the same gate in order: API validation,
' then DetectPluginIssues, then a company-ID lookup for the record's client. The result picks the
' control that fills the tab: not configured, version mismatch, not mapped, or the data view.
' Every tab built this way attaches OnTabLoad, so it gets its icon once it is parented into a
' TabControl.
Imports LabTech.Interfaces
Imports System.Windows.Forms

Public Class iTabs
    Implements LabTech.Interfaces.ITabs

    ''' <summary>
    ''' Set only by Initialize, cast to IControlCenter6, and passed to every helper and control, so
    ''' it is Nothing until Initialize has run.
    ''' </summary>
    Private Property objHost As IControlCenter6
    ''' <summary>
    ''' Read once in Initialize and read again on each ComputerInit call, so a changed setting
    ''' affects the next computer tab without re-initializing.
    ''' </summary>
    Private Property enableLinux As Boolean
    Private Property InstalledVersionASP As Version
    Private Property InstalledVersionDBA As Version
    Private Property InstalledVersionCC As Version

    ''' <summary>
    ''' Runs on ParentChanged, after the host puts the tab into a TabControl, which is when a parent
    ''' exists to hold the image list. If the parent is not a TabControl, or is Nothing, the
    ''' resulting exception is caught and the tab keeps no icon.
    ''' </summary>
    Private Sub OnTabLoad(sender As Object, e As EventArgs)
        Try
            Dim tPage = DirectCast(sender, TabPage)
            Dim tControl = DirectCast(tPage.Parent, TabControl)

            ' The parent control may have no image list yet, so one is created before the icon is
            ' added to it.
            If tControl.ImageList Is Nothing Then
                tControl.ImageList = New ImageList
            End If

            tControl.ImageList.Images.Add(My.Resources.favicon)
            ' The icon was just appended, so its index is Count - 1; for example, if the list held
            ' 3 images, the new one sits at index 3.
            tPage.ImageIndex = tControl.ImageList.Images.Count - 1
        Catch ex As Exception

        End Try
    End Sub

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.ITabs.Name
        Get
            ' The fixed identifier reported to the host for this tab provider.
            Return "IxrotixGZ-iSync"
        End Get
    End Property

    ''' <summary>
    ''' None of the Close callbacks keep per-record state here, so they have nothing to release.
    ''' </summary>
    Public Sub AlertsClose() Implements LabTech.Interfaces.ITabs.AlertsClose
    End Sub

    Public Sub ClientClose(clientId As Integer) Implements LabTech.Interfaces.ITabs.ClientClose
    End Sub

    Public Sub ComputerClose(computerId As Integer) Implements LabTech.Interfaces.ITabs.ComputerClose
    End Sub

    Public Sub ConfigClose() Implements LabTech.Interfaces.ITabs.ConfigClose
    End Sub

    Public Sub Decommision()
    End Sub

    Public Sub DeviceClose(deviceId As Integer) Implements LabTech.Interfaces.ITabs.DeviceClose
    End Sub

    Public Sub GroupClose(groupId As Integer) Implements LabTech.Interfaces.ITabs.GroupClose
    End Sub

    Public Sub Initialize(host As IControlCenter) Implements LabTech.Interfaces.ITabs.Initialize
        ' DirectCast throws if the host does not implement IControlCenter6, and there is no Catch
        ' here, so the failure reaches the caller.
        objHost = DirectCast(host, IControlCenter6)
        enableLinux = _getEnableLinux(objHost)
    End Sub

    Public Sub LocationClose(locationId As Integer) Implements LabTech.Interfaces.ITabs.LocationClose
    End Sub

    Public Sub MonitorsClose() Implements LabTech.Interfaces.ITabs.MonitorsClose
    End Sub

    Public Sub SearchClose() Implements LabTech.Interfaces.ITabs.SearchClose
    End Sub

    Public Sub TicketClose(ticketId As Integer) Implements LabTech.Interfaces.ITabs.TicketClose
    End Sub

    ''' <summary>
    ''' Returning Nothing from an Init method means no tab is offered for that screen.
    ''' </summary>
    Public Function AlertsInit() As TabPage Implements LabTech.Interfaces.ITabs.AlertsInit
        Return Nothing
    End Function

    Public Function ClientInit(clientId As Integer) As TabPage Implements LabTech.Interfaces.ITabs.ClientInit
        Dim returnTabPage As TabPage
        Try

            ' Checked before anything else, so an unvalidated API always yields the not-configured
            ' tab and the later lookups never run.
            If Not (_getAPIValidated(objHost)) Then
                ' A clientId of 0 or below gets no tab at all, even in the not-configured case.
                If (clientId > 0) Then
                    Dim bdTab As New TabPage("Ixrotix BridaTix")
                    Dim api = New ucApiNotConfigured With {.Dock = DockStyle.Fill}
                    AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                    bdTab.Controls.Add(DirectCast(api, Control))
                    returnTabPage = bdTab
                Else
                    returnTabPage = Nothing
                End If


            Else

                ' Issue detection runs only after validation passes; any reported issue replaces
                ' the data tab with the version-mismatch control.
                Dim hasIssues = DetectPluginIssues(objHost).HasIssues
                If Not hasIssues Then

                    ' Only an ID longer than five characters counts as mapped: a 6-character ID
                    ' shows the data tab, while an empty or 5-character one does not. If the
                    ' lookup returned Nothing, .Length would throw and the Catch would return
                    ' Nothing.
                    Dim gzCompanyID = _getGZCompanyIDByCWAClientID(objHost, clientId)
                    ' only show if there's a clientid link...
                    If (clientId > 0) AndAlso gzCompanyID.Length > 5 Then
                        Dim bdTab As New TabPage("Ixrotix BridaTix")
                        ' The third argument is 1 here, while LocationInit passes 2 together with
                        ' a location id, so the same control learns which kind of id it received.
                        Dim clientTab = New ucClientLocation(objHost, clientId, 1) With {.Dock = DockStyle.Fill}
                        AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                        bdTab.Controls.Add(DirectCast(clientTab, Control))
                        returnTabPage = bdTab

                    Else
                        ' The client is valid but unmapped, so it gets an explanatory tab instead
                        ' of data; a non-positive clientId gets no tab.
                        If clientId > 0 Then

                            Dim bdTab As New TabPage("Ixrotix BridaTix")
                            Dim NotMapped = New ucClientNotMapped With {.Dock = DockStyle.Fill}
                            AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                            bdTab.Controls.Add(DirectCast(NotMapped, Control))
                            returnTabPage = bdTab
                        Else
                            returnTabPage = Nothing
                        End If

                    End If
                ElseIf hasIssues = True Then
                    ' The mismatch control is given the host, while the other non-data controls
                    ' are built without it.
                    Dim bdTab As New TabPage("Ixrotix BridaTix")
                    Dim mismatchuc = New UCVersionMismatch(objHost) With {.Dock = DockStyle.Fill}
                    AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                    bdTab.Controls.Add(DirectCast(mismatchuc, Control))
                    returnTabPage = bdTab
                End If
            End If

        Catch ex As Exception
            ' Any failure in the lookups or in building the controls is shown to the user, and no
            ' tab is returned, so the host screen still opens.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            returnTabPage = Nothing
        End Try
        Return returnTabPage
    End Function

    Public Function ComputerInit(computerId As Integer) As TabPage Implements LabTech.Interfaces.ITabs.ComputerInit
        Dim returnTabPage As TabPage
        Try

            ' Unlike ClientInit, the computerId is not checked, so any unvalidated case gets the
            ' not-configured tab.
            If Not (_getAPIValidated(objHost)) Then

                Dim bdTab As New TabPage("Ixrotix BridaTix")
                Dim api = New ucApiNotConfigured With {.Dock = DockStyle.Fill}
                AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                bdTab.Controls.Add(DirectCast(api, Control))
                returnTabPage = bdTab

            Else

                Dim hasIssues = DetectPluginIssues(objHost).HasIssues
                If Not hasIssues Then

                    ' Re-read here rather than trusting the value cached by Initialize.
                    enableLinux = _getEnableLinux(objHost)
                    Dim computer As ComputerInfo = objHost.GetComputer(computerId)
                    ' Mapping is decided by the computer's owning client, so all computers of one
                    ' client share the same outcome.
                    Dim gzGroupID = _getGZCompanyIDByCWAClientID(objHost, computer.ClientID)
                    Dim computerOsType As OSType
                    computerOsType = getOStype(computer.OS)

                    ' The Linux rule is tested before mapping: with Linux disabled, a Linux
                    ' computer gets no tab even when its client is mapped.
                    If (enableLinux = False) And (computerOsType = OSType.LINUX) Then
                        returnTabPage = Nothing
                    ElseIf (gzGroupID.Length > 5) Then
                        Dim bdTab As New TabPage("Ixrotix BridaTix")
                        Dim compTab = New ucComputer(objHost, computerId) With {.Dock = DockStyle.Fill}
                        AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                        bdTab.Controls.Add(DirectCast(compTab, Control))
                        returnTabPage = bdTab
                    Else
                        ' The client is not mapped, so the user sees why no data is shown rather
                        ' than seeing no tab.
                        Dim bdtab As New TabPage("Ixrotix BridaTix")
                        Dim ClientNotMappedLabel As New ucClientNotMapped
                        ClientNotMappedLabel.Dock = DockStyle.Fill
                        AddHandler bdtab.ParentChanged, AddressOf OnTabLoad
                        bdtab.Controls.Add(ClientNotMappedLabel)
                        returnTabPage = bdtab
                    End If

                ElseIf hasIssues = True Then
                    Dim bdTab As New TabPage("Ixrotix BridaTix")
                    Dim mismatchuc = New UCVersionMismatch(objHost) With {.Dock = DockStyle.Fill}
                    AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                    bdTab.Controls.Add(DirectCast(mismatchuc, Control))
                    returnTabPage = bdTab
                End If
            End If

        Catch ex As Exception
            ' Same handling as ClientInit: show the message and offer no tab.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            returnTabPage = Nothing
        End Try
        Return returnTabPage
    End Function

    Public Function ConfigInit() As TabPage Implements LabTech.Interfaces.ITabs.ConfigInit
        Return Nothing
    End Function

    Public Function DeviceInit(deviceId As Integer) As TabPage Implements LabTech.Interfaces.ITabs.DeviceInit
        Return Nothing
    End Function

    Public Function GroupInit(groupId As Integer) As TabPage Implements LabTech.Interfaces.ITabs.GroupInit
        Return Nothing
    End Function

    Public Function LocationInit(locationId As Integer) As TabPage Implements LabTech.Interfaces.ITabs.LocationInit
        Dim returnTabPage As TabPage
        Try

            If Not (_getAPIValidated(objHost)) Then

                Dim bdTab As New TabPage("Ixrotix BridaTix")
                Dim api = New ucApiNotConfigured With {.Dock = DockStyle.Fill}
                AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                bdTab.Controls.Add(DirectCast(api, Control))
                returnTabPage = bdTab

            Else

                Dim hasIssues = DetectPluginIssues(objHost).HasIssues
                If Not hasIssues Then

                    If locationId > 0 Then
                        ' A location has no mapping of its own; it is resolved to its client, and
                        ' that client's company ID decides which tab appears.
                        Dim clientId As Integer = objHost.GetLocation(locationId).ClientID
                        Dim gzCompanyID = _getGZCompanyIDByCWAClientID(objHost, clientId)
                        ' only show if there's a clientid link...

                        If gzCompanyID.Length > 5 Then
                            Dim bdTab As New TabPage("Ixrotix BridaTix")
                            ' The control receives the location id with mode 2, not the client id
                            ' used for the lookup above.
                            Dim locTab = New ucClientLocation(objHost, locationId, 2) With {.Dock = DockStyle.Fill}
                            AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                            bdTab.Controls.Add(DirectCast(locTab, Control))
                            returnTabPage = bdTab
                        Else
                            If locationId > 0 Then

                                ' A valid location whose client is unmapped gets the explanatory
                                ' not-mapped tab.
                                Dim bdtab As New TabPage("Ixrotix BridaTix")
                                Dim ClientNotMappedLabel As New ucClientNotMapped
                                ClientNotMappedLabel.Dock = DockStyle.Fill
                                AddHandler bdtab.ParentChanged, AddressOf OnTabLoad
                                bdtab.Controls.Add(ClientNotMappedLabel)
                                returnTabPage = bdtab
                            Else
                                returnTabPage = Nothing
                            End If

                        End If
                    Else
                        ' A locationId of 0 or below gets no tab and skips the location lookup
                        ' entirely.
                        returnTabPage = Nothing
                    End If

                ElseIf hasIssues = True Then
                    Dim bdTab As New TabPage("Ixrotix BridaTix")
                    Dim mismatchuc = New UCVersionMismatch(objHost) With {.Dock = DockStyle.Fill}
                    AddHandler bdTab.ParentChanged, AddressOf OnTabLoad
                    bdTab.Controls.Add(DirectCast(mismatchuc, Control))
                    returnTabPage = bdTab
                End If
            End If

        Catch ex As Exception
            ' Errors from GetLocation or the mapping lookup land here as well, so the user sees
            ' the message and no tab is returned.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            returnTabPage = Nothing

        End Try
        Return returnTabPage
    End Function

    Public Function MonitorsInit() As TabPage Implements LabTech.Interfaces.ITabs.MonitorsInit
        Return Nothing
    End Function

    Public Function SearchInit() As TabPage Implements LabTech.Interfaces.ITabs.SearchInit
        Return Nothing
    End Function

    ''' <summary>
    ''' Tickets, like alerts, config, devices, groups, monitors and search, get no tab from this
    ''' provider.
    ''' </summary>
    Public Function TicketInit(ticketId As Integer) As TabPage Implements LabTech.Interfaces.ITabs.TicketInit
        Return Nothing
    End Function
End Class
