''' <summary>
''' Describes an installation package as nested classes whose properties carry defaults, so a new
''' object is already filled in. Definitions groups the module flags, roles, deployment options,
''' settings and scan modes, and Base holds what both package forms share. Get and Create each add
''' their own settings type, and Create also adds companyId. The two settings types hold the same
''' switches in different types: Get uses Boolean and Create uses Integer, and their defaults pair
''' True with 1 and False with 0.
''' </summary>
Public Class PackageDetails
    Class Definitions
        Class Modules
            ''' <summary>
            ''' Most flags default to 1, while firewall, powerUser and integrityMonitoring default
            ''' to 0.
            ''' </summary>
            Property antimalware As Integer = 1
            Property atc As Integer = 1
            Property advancedAntiExploit As Integer = 1
            Property networkAttackDefense As Integer = 1
            Property firewall As Integer = 0
            Property contentControl As Integer = 1
            Property userControl As Integer = 1
            Property antiphishing As Integer = 1
            Property trafficScan As Integer = 1
            Property deviceControl As Integer = 1
            Property powerUser As Integer = 0
            Property integrityMonitoring As Integer = 0
            ''' <summary>
            ''' These three are nullable and left as Nothing, so they carry no value until assigned.
            ''' </summary>
            Property encryption As Integer? = Nothing
            Property edrSensor As Integer? = Nothing
            Property patchManagement As Integer? = Nothing
        End Class

        Class Roles
            Property exchange As Integer = 0
            Property relay As Integer = 0
        End Class

        Class DeploymentOptions
            Property type As DeploymentTypes = DeploymentTypes.IxrotixCloud
            Property relayId As String = Nothing
            ''' <summary>
            ''' Nullable, yet it starts as False rather than Nothing.
            ''' </summary>
            Property useCommunicationProxy As Boolean? = False
            Property proxyServer As String = Nothing
            Property proxyPort As Integer? = Nothing
            Property proxyUsername As String = Nothing
            Property proxyPassword As String = Nothing
        End Class

        Class Settings
            Class Base
                ''' <summary>
                ''' The defaults here are empty strings, not Nothing.
                ''' </summary>
                Property uninstallPassword As String = ""
                Property customGroupId As String = ""
                Property customInstallationPath As String = ""
            End Class

            Class [Get]
                Inherits Base
                Property removeCompetitors As Boolean = True
                Property scanBeforeInstall As Boolean = False
            End Class

            Class [Create]
                Inherits Base
                ''' <summary>
                ''' Integer counterpart of Get's Boolean, where this default of 1 matches Get's
                ''' default of True.
                ''' </summary>
                Property removeCompetitors As Integer = 1
                Property scanBeforeInstall As Integer = 0
            End Class

        End Class

        Class ScanModes
            Class Computers
                Property main As Integer = 3
            End Class

            Class VMs
                Property main As Integer = 3
                Property fallback As Integer = 0
            End Class

            Class EC2
                Property main As Integer = 1
                Property fallback As Integer = 2
            End Class
        End Class

        Class ScanMode
            Property type As Integer = 1
            ''' <summary>
            ''' Each target mode object starts as Nothing and is filled only when a value is
            ''' assigned.
            ''' </summary>
            Property computers As ScanModes.Computers = Nothing
            Property vms As ScanModes.VMs = Nothing
            Property ec2 As ScanModes.EC2 = Nothing
        End Class

    End Class

    Class Base
        Property packageName As String = ""
        Property description As String = ""
        Property language As String = ""
        ''' <summary>
        ''' Each new instance creates its own definition objects, so defaults aren't shared between
        ''' new packages.
        ''' </summary>
        Property modules As Definitions.Modules = New Definitions.Modules
        Property roles As Definitions.Roles = New Definitions.Roles
        Property scanMode As Definitions.ScanMode = New Definitions.ScanMode
        Property deploymentOptions As Definitions.DeploymentOptions = New Definitions.DeploymentOptions
        Property productType As Integer = 0
    End Class

    Class [Get]
        Inherits Base
        Property settings As New Definitions.Settings.[Get]
    End Class

    Class [Create]
        Inherits Base
        ''' <summary>
        ''' Has no initializer, so companyId stays Nothing until it is set.
        ''' </summary>
        Property companyId As String
        Property settings As New Definitions.Settings.[Create]
    End Class
End Class
