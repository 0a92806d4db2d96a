Public Class ucStartCreate
    Dim _existingProductType As ProductTypes
    Dim _licenseInfo As BridaTix_API_Response_getLicenseInfo
    Dim _syncType As FrmCompanySync.SyncTypes
    Dim _existingConfigureType As ConfigureTypes
    ''' <summary>
    ''' Parameters share the field names, so Me. is needed to store them; the rest of the
    ''' constructor reads the parameters directly.
    ''' </summary>
    Sub New(ByVal companiesToCreate As List(Of String), ByVal _licenseInfo As BridaTix_API_Response_getLicenseInfo, ByVal _existingProductType As ProductTypes, ByVal _syncType As FrmCompanySync.SyncTypes, ByVal _existingConfigureType As ConfigureTypes)
        InitializeComponent()
        Me._licenseInfo = _licenseInfo
        Me._existingProductType = _existingProductType
        Me._syncType = _syncType
        Me._existingConfigureType = _existingConfigureType

        ' Each company is appended after a line break, so the list starts with an empty line and
        ' an empty list leaves the label blank.
        lcCompanyList.Text = ""
        If companiesToCreate.Count > 0 Then
            For Each comp In companiesToCreate
                lcCompanyList.Text = lcCompanyList.Text & vbNewLine & comp
            Next
        End If

        ' Only CreateCompany sets the step label; other sync types keep the label's designer text.
        Select Case _syncType
            Case FrmCompanySync.SyncTypes.CreateCompany
                ' Total parts start at six, plus one when manageEventCorrelator is set and one
                ' when there is more than one additional product type; for example, both true
                ' gives Part 1 of 8.
                If _licenseInfo.result.manageEventCorrelator = True Then
                    ' additionalProductTypes is only counted after checkPropertyExists reports it
                    ' on result.
                    If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") = True Then
                        If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                            lcPackageCreateStep.Text = "Part 1 of 8"
                        Else
                            lcPackageCreateStep.Text = "Part 1 of 7"
                        End If
                    Else
                        lcPackageCreateStep.Text = "Part 1 of 7"
                    End If
                Else
                    If checkPropertyExists(_licenseInfo.result, "additionalProductTypes") = True Then
                        If _licenseInfo.result.additionalProductTypes.Count > 1 Then
                            lcPackageCreateStep.Text = "Part 1 of 7"
                        Else
                            lcPackageCreateStep.Text = "Part 1 of 6"
                        End If
                    Else
                        lcPackageCreateStep.Text = "Part 1 of 6"
                    End If
                End If
        End Select
    End Sub
End Class
