''' <summary>
''' Service command 1077, the recurring and on-demand feature sync: competitor products are removed
''' only when the parameters' RemoveCompetitors is True, then the features are set (-editfeatures
''' -set leaves the tool to apply only the difference).
''' </summary>
Public Class GzFeaturesDiffSyncSvcCommand
    Inherits GzRemoveCompetitorsAndSetFeaturesSvcCommand

    Protected Overrides Function RemovesCompetitors(params As GZFeaturesParams) As Boolean
        Return params.RemoveCompetitors.GetValueOrDefault()
    End Function

    Public Overrides ReadOnly Property CommandNumber As Integer
        Get
            Return remoteCommand_ID.FEATURES_DIFF_SYNC
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Ixrotix BridaTix Remote Agent-iSvcCommand-GZ_FeaturesDiffSync"
        End Get
    End Property
End Class
