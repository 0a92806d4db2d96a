' Besides sanitizeParams, each function here wraps one remote JSON-RPC method of the BridaTix web
' API and posts it to a URL path group: companies, licensing, network, packages, push, policies,
' quarantine or incidents. Callers pass the base url and API key on every call, and nothing is
' kept between calls, because each function builds its own request object and deserializer. Most
' functions first run their params through sanitizeParams, which turns blank strings into Nothing;
' the request serializer ignores null members, so those fields are left out of the JSON. The
' remaining functions send their params object exactly as given. Some functions declare a response
' type, while others return Object and need a cast.
Imports System.Web.Script.Serialization
Imports System
Imports System.IO

Imports Newtonsoft.Json

''' <summary>
''' Every call builds a ListDictionary with "method" and "params" and posts it through
''' BridaTix_API_Request, which adds "id" and "jsonrpc". It then deserializes the reply. postData
''' returns Nothing on failure, and JavaScriptSerializer.Deserialize throws ArgumentNullException
''' for a null input, so transport failures reach callers as exceptions.
''' </summary>
Module BridaTix_API

    ''' <summary>
    ''' Params is optional. When it is Nothing, sanitizeParams also returns Nothing, and the
    ''' "params" entry is still added with a null value; getLicenseInfo instead leaves the key out.
    ''' </summary>
    Public Function getCompanyDetails(url As String, key As String, Optional Params As getCompanyDetails_Params = Nothing) As BridaTix_API_Response_getCompanyDetails
        ' ListDictionary keeps insertion order, so the serialized body lists method and params
        ' before the id and jsonrpc entries that postData appends.
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getCompanyDetails")
        postParams.Add("params", sanitizeParams(Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/companies", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        ' Each new JavaScriptSerializer keeps its default MaxJsonLength of 2097152 characters, so
        ' a longer reply throws rather than being read, and text that is not valid JSON also
        ' throws.
        Dim _bridaTix_API_Response_getCompanyDetails = ser.Deserialize(Of BridaTix_API_Response_getCompanyDetails)(ret)

        Return _bridaTix_API_Response_getCompanyDetails
    End Function

    Public Function getLicenseInfo(url As String, key As String, Optional getLicenseInfo_Params As getLicenseInfo_Params = Nothing) As BridaTix_API_Response_getLicenseInfo
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getLicenseInfo")
        ' The "params" key is added only when params are supplied, so a call without them sends
        ' just method, id and jsonrpc.
        If Not getLicenseInfo_Params Is Nothing Then
            postParams.Add("params", sanitizeParams(getLicenseInfo_Params))
        End If

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/licensing", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        ' A non-404 HTTP error makes postData return the error body, and that body deserializes
        ' into this same type. Its error member fills the error property, so check error before
        ' reading result.
        Dim _BridaTix_API_Response_getLicenseInfo = ser.Deserialize(Of BridaTix_API_Response_getLicenseInfo)(ret)

        Return _BridaTix_API_Response_getLicenseInfo
    End Function

    ''' <summary>
    ''' There is no As clause, so the result is typed Object and callers must cast it to
    ''' BridaTix_API_Response_setMonthlySubscription.
    ''' </summary>
    Public Function setMonthlySubscription(url As String, key As String, params As setMonthlySubscription_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "setMonthlySubscription")
        ' Here params is required. A Nothing argument is sanitized to Nothing and sent as a null
        ' "params" entry.
        postParams.Add("params", sanitizeParams(params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/licensing", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getBridaTix_API_Response_setMonthlySubscription = ser.Deserialize(Of BridaTix_API_Response_setMonthlySubscription)(ret)

        Return _getBridaTix_API_Response_setMonthlySubscription
    End Function

    ''' <summary>
    ''' The function name differs from the remote method it calls, getCompanyFoldersList, and the
    ''' reply type follows the remote spelling.
    ''' </summary>
    Public Function getCompanyFolderList(url As String, key As String, Optional getCompanyFoldersList_Params As getCompanyFoldersList_Params = Nothing) As BridaTix_API_Response_getCompanyFoldersList
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getCompanyFoldersList")
        postParams.Add("params", sanitizeParams(getCompanyFoldersList_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getCompanyFoldersList = ser.Deserialize(Of BridaTix_API_Response_getCompanyFoldersList)(ret)

        Return _getCompanyFoldersList
    End Function

    ''' <summary>
    ''' Like getCompanyFolderList, this goes to the network path. With no params, the null "params"
    ''' entry is still sent.
    ''' </summary>
    Public Function getCompaniesList(url As String, key As String, Optional getCompaniesList_Params As getCompaniesList_Params = Nothing) As BridaTix_API_Response_getCompaniesList
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getCompaniesList")
        postParams.Add("params", sanitizeParams(getCompaniesList_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getCompaniesList = ser.Deserialize(Of BridaTix_API_Response_getCompaniesList)(ret)

        Return _getCompaniesList
    End Function

    ''' <summary>
    ''' VB identifiers are case-insensitive, so the lower-case bridaTix_ and bridatix_ response
    ''' names here and below refer to the same types as any BridaTix_ spelling.
    ''' </summary>
    Public Function getCustomGroupsList(url As String, key As String, getCustomGroupsList_Params As getCustomGroupsList_Params) As bridaTix_API_Response_getCustomGroupsList
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getCustomGroupsList")
        postParams.Add("params", sanitizeParams(getCustomGroupsList_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getCustomGroupsList = ser.Deserialize(Of bridaTix_API_Response_getCustomGroupsList)(ret)

        Return _getCustomGroupsList
    End Function

    ''' <summary>
    ''' There is no As clause, so the reply comes back as Object. These params skip sanitizeParams,
    ''' so blank strings are posted as "" instead of being dropped.
    ''' </summary>
    Public Function getPackagesList(url As String, key As String, getPackagesList_Params As getPackagesList_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getPackagesList")
        postParams.Add("params", getPackagesList_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/packages", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _BridaTix_API_Response_getPackagesList = ser.Deserialize(Of BridaTix_API_Response_getPackagesList)(ret)

        Return _BridaTix_API_Response_getPackagesList
    End Function

    ''' <summary>
    ''' The params are sanitized, so a blank string field is left out of the request rather than
    ''' sent empty. The reply is returned as Object.
    ''' </summary>
    Public Function deletePackage(url As String, key As String, deletePackage_Params As deletePackageParams)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "deletePackage")
        postParams.Add("params", sanitizeParams(deletePackage_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/packages", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getBridaTix_API_Response_deletePackage = ser.Deserialize(Of bridaTix_API_Response_deletePackage)(ret)

        Return _getBridaTix_API_Response_deletePackage
    End Function

    ''' <summary>
    ''' Returns Object holding the deserialized reply, and callers cast it to the endpoints response
    ''' type.
    ''' </summary>
    Public Function getEndpointsList(url As String, key As String, getEndpointsList_Params As getEndpointsList_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getEndpointsList")
        postParams.Add("params", sanitizeParams(getEndpointsList_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getEndpointsList = ser.Deserialize(Of bridaTix_API_Response_getEndpointsList)(ret)

        Return _getEndpointsList
    End Function

    Public Function getManagedEndpointDetails(url As String, key As String, getManagedEndpointDetails_Params As getManagedEndpointDetails_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getManagedEndpointDetails")
        postParams.Add("params", sanitizeParams(getManagedEndpointDetails_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getManagedEndpointDetails = ser.Deserialize(Of bridaTix_API_Response_getManagedEndpointDetails)(ret)

        Return _getManagedEndpointDetails
    End Function

    ''' <summary>
    ''' Uses the same network path and sanitize step as getEndpointsList; only the remote method and
    ''' the response type differ.
    ''' </summary>
    Public Function getNetworkInventoryItems(url As String, key As String, getNetworkInventoryItems_Params As getNetworkInventoryItems_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getNetworkInventoryItems")
        postParams.Add("params", sanitizeParams(getNetworkInventoryItems_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getNetworkInventoryItems = ser.Deserialize(Of bridaTix_API_Response_getNetworkInventoryItems)(ret)

        Return _getNetworkInventoryItems
    End Function

    ''' <summary>
    ''' Returns Object. Params are sanitized, unlike getPackagesList and getInstallationLinks, which
    ''' post to the same packages path.
    ''' </summary>
    Public Function getPackageDetails(url As String, key As String, packageDetails_Params As getPackageDetails_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getPackageDetails")
        postParams.Add("params", sanitizeParams(packageDetails_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/packages", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _bridaTix_API_Response_getPackageDetails = ser.Deserialize(Of bridaTix_API_Response_getPackageDetails)(ret)

        Return _bridaTix_API_Response_getPackageDetails
    End Function

    Public Function getInstallationLinks(url As String, key As String, getinstallationLinks_Params As getInstallationLinks_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getInstallationLinks")
        ' This one is not sanitized. Fields set to "" are posted as empty strings, while fields
        ' left as Nothing are still dropped by the request serializer.
        postParams.Add("params", getinstallationLinks_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/packages", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _bridaTix_API_Response_getInstallationLinks = ser.Deserialize(Of bridaTix_API_Response_getInstallationLinks)(ret)

        Return _bridaTix_API_Response_getInstallationLinks
    End Function

    ''' <summary>
    ''' There is no As clause, so this returns an Object holding a
    ''' BridaTix_API_Response_getPushEventSettings.
    ''' </summary>
    Public Function getPushEventSettings(url As String, key As String)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        ' No params entry is added, so the body carries only method, id and jsonrpc.
        postParams.Add("method", "getPushEventSettings")

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/push", postParams)

        ' This reply is read with Newtonsoft's JsonSerializer rather than JavaScriptSerializer, so
        ' property mapping follows Newtonsoft rules and the MaxJsonLength limit does not apply. A
        ' Nothing reply makes the StringReader constructor throw ArgumentNullException.
        Dim stringReader As StringReader = New StringReader(ret)
        Dim reader As JsonReader = New JsonTextReader(stringReader)
        Dim jsonSerializer As JsonSerializer = New JsonSerializer
        Return jsonSerializer.Deserialize(Of BridaTix_API_Response_getPushEventSettings)(reader)
    End Function

    Public Function createScanTask(url As String, key As String, createScanTask_Params As createScanTask_Params)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createScanTask")
        ' Unlike most network calls in this module, this one skips sanitizeParams.
        postParams.Add("params", createScanTask_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _createScanTask = ser.Deserialize(Of bridatix_API_Response_createScanTask)(ret)

        Return _createScanTask
    End Function

    ''' <summary>
    ''' The service argument picks the quarantine sub-path and is appended as given. The default
    ''' "computers" gives "/v1.0/jsonrpc/quarantine/computers", and the three quarantine task
    ''' functions below build their paths the same way.
    ''' </summary>
    Public Function getQuarantineItemsList(url As String, key As String, getQuarantineItemsList_Params As getQuarantineItemsList_Params, Optional service As String = "computers")
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getQuarantineItemsList")
        ' Params go out unsanitized, as in every quarantine function here.
        postParams.Add("params", getQuarantineItemsList_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/quarantine/" & service, postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getQuarantineItemsList = ser.Deserialize(Of bridatix_API_Response_getQuarantineItemsList)(ret)

        Return _getQuarantineItemsList
    End Function

    ''' <summary>
    ''' A Nothing service concatenates as an empty string, giving a path that ends in "quarantine/".
    ''' </summary>
    Public Function createEmptyQuarantineTask(url As String, key As String, createEmptyQuarantineTask_Params As createEmptyQuarantineTask_Params, Optional service As String = "computers")
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createEmptyQuarantineTask")
        postParams.Add("params", createEmptyQuarantineTask_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/quarantine/" & service, postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _createEmptyQuarantineTask = ser.Deserialize(Of bridatix_API_Response_createEmptyQuarantineTask)(ret)

        Return _createEmptyQuarantineTask
    End Function

    ''' <summary>
    ''' Uses the same route and request shape as createEmptyQuarantineTask; only the remote method
    ''' and the response type change.
    ''' </summary>
    Public Function createRemoveQuarantineItemTask(url As String, key As String, createRemoveQuarantineItemTask_Params As createRemoveQuarantineItemTask_Params, Optional service As String = "computers")
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createRemoveQuarantineItemTask")
        postParams.Add("params", createRemoveQuarantineItemTask_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/quarantine/" & service, postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _createRemoveQuarantineItemTask = ser.Deserialize(Of bridatix_API_Response_createRemoveQuarantineItemTask)(ret)

        Return _createRemoveQuarantineItemTask
    End Function

    ''' <summary>
    ''' Mirrors createRemoveQuarantineItemTask, but calls the restore method.
    ''' </summary>
    Public Function createRestoreQuarantineItemTask(url As String, key As String, createRestoreQuarantineItemTask_Params As createRestoreQuarantineItemTask_Params, Optional service As String = "computers")
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createRestoreQuarantineItemTask")
        postParams.Add("params", createRestoreQuarantineItemTask_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/quarantine/" & service, postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _createRestoreQuarantineItemTask = ser.Deserialize(Of bridatix_API_Response_createRestoreQuarantineItemTask)(ret)

        Return _createRestoreQuarantineItemTask
    End Function

    '**********************************************************************************************
    'Sets
    '**********************************************************************************************
    Public Function setPushEventSettings(url As String, key As String, pushEventSettings As setPushEventSettings_Params)
        ' Posts to the push path like getPushEventSettings, but reads the reply with
        ' JavaScriptSerializer rather than Newtonsoft.
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "setPushEventSettings")
        postParams.Add("params", sanitizeParams(pushEventSettings))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/push", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getBridaTix_API_Response_setPushEventSettings = ser.Deserialize(Of BridaTix_API_Response_setPushEventSettings)(ret)

        Return _getBridaTix_API_Response_setPushEventSettings
    End Function

    '**********************************************************************************************
    'Create
    '**********************************************************************************************
    Public Function createCompany(url As String, key As String, companyDetails As createCompany_CompanyDetails) As BridaTix_API_Response_createCompany
        ' companyDetails are sanitized, so blank string fields are omitted from the request, and
        ' the reply is returned as a typed response with no cast needed.
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createCompany")
        postParams.Add("params", sanitizeParams(companyDetails))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/companies", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getBridaTix_API_Response_createCompany = ser.Deserialize(Of BridaTix_API_Response_createCompany)(ret)

        Return _getBridaTix_API_Response_createCompany
    End Function

    Public Function createCustomGroup(url As String, key As String, groupDetails As createCustomGroup_Details) As BridaTix_API_Response_createCustomGroup
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createCustomGroup")
        ' groupDetails skip sanitizeParams, so empty strings are posted as "" rather than dropped.
        postParams.Add("params", groupDetails)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getBridaTix_API_Response_createCustomGroup = ser.Deserialize(Of BridaTix_API_Response_createCustomGroup)(ret)

        Return _getBridaTix_API_Response_createCustomGroup
    End Function

    ''' <summary>
    ''' packageDetails is sanitized recursively, so blank strings inside any nested objects are
    ''' dropped as well. Elements inside arrays are not visited.
    ''' </summary>
    Public Function createPackage(url As String, key As String, packageDetails As PackageDetails.Create) As BridaTix_API_Response_createPackage
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createPackage")
        postParams.Add("params", sanitizeParams(packageDetails))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/packages", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _createPackage = ser.Deserialize(Of BridaTix_API_Response_createPackage)(ret)

        Return _createPackage
    End Function

    '**********************************************************************************************
    'Delete
    '**********************************************************************************************
    Public Function deleteEndpoint(url As String, key As String, deleteEndpoint_Params As deleteEndpoint_Params) As BridaTix_API_Response_deleteEndpoint
        ' Sanitized params go to the network path, and the typed reply needs no cast.
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "deleteEndpoint")
        postParams.Add("params", sanitizeParams(deleteEndpoint_Params))

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/network", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _deleteEndpoint = ser.Deserialize(Of BridaTix_API_Response_deleteEndpoint)(ret)

        Return _deleteEndpoint
    End Function

    '**********************************************************************************************
    'Get
    '**********************************************************************************************

    Public Function getPolicyDetails(url As String, key As String, Params As getPolicyDetails_Params) As BridaTix_API_Response_getPolicyDetails
        ' Params are required and sanitized here, whereas getPolicyList below sends no params at
        ' all.
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getPolicyDetails")
        postParams.Add("params", sanitizeParams(Params))
        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/policies", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getPolicyDetails = ser.Deserialize(Of BridaTix_API_Response_getPolicyDetails)(ret)

        Return _getPolicyDetails
    End Function

    ''' <summary>
    ''' Calls the remote method getPoliciesList without a "params" key and returns the reply as
    ''' Object.
    ''' </summary>
    Public Function getPolicyList(url As String, key As String)
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getPoliciesList")
        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/policies", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getPoliciesList = ser.Deserialize(Of bridaTix_API_Response_getPoliciesList)(ret)

        Return _getPoliciesList
    End Function

    ''' <summary>
    ''' This walks the properties of o and sets String and Integer values whose text is "" to
    ''' Nothing. It recurses into every other non-null value that is not an array or value type.
    ''' The object is changed in place and also returned, and Nothing in gives Nothing out.
    ''' </summary>
    Public Function sanitizeParams(o As Object)
        ' Any exception inside the walk lands in the Catch, which logs it and returns Nothing.
        ' This includes an exception from a property getter or from setting a property that has no
        ' setter.
        Try

            'Remove empty or nothing properties
            If o Is Nothing Then Return Nothing

            ' Only properties are walked, never fields. The walk keeps no record of visited
            ' objects, so a params graph that refers back to itself recurses without end.
            For Each x As Reflection.PropertyInfo In o.GetType().GetProperties
                Dim n As String = x.Name
                Dim v As Object = x.GetValue(o, Nothing)
                If Not IsNothing(v) Then
                    ' The runtime type of the value is used rather than the declared type, so a
                    ' property declared as Object that holds a String is handled as a String.
                    Dim t As Type = x.GetValue(o, Nothing).GetType()
                    Select Case t
                        Case GetType(String), GetType(Integer)
                            ' For a getLicenseInfo_Params with companyId = "", companyId becomes
                            ' Nothing and the request serializer omits it, so the posted params
                            ' object is {}.
                            If v.ToString = "" Then
                                x.SetValue(o, Nothing)
                            End If
                        ' Other value types, such as Boolean, Double, enums and structures, keep
                        ' their values. Arrays are left whole and their elements are never
                        ' visited, while every other object is walked recursively and changed in
                        ' place. The recursive call's return value is discarded, so a failure
                        ' inside a nested object is logged by that call while the outer walk
                        ' carries on.
                        Case Else
                            'Enumerate further
                            If Not t.IsValueType AndAlso Not t.IsArray Then sanitizeParams(v)
                    End Select
                End If
            Next

            'Done
            Return o

        Catch ex As Exception
            ' When this happens at the top level, the caller adds Nothing as "params", so none of
            ' the original fields reach the server, even though the object may already be partly
            ' changed in place.
            Functions.LogEvent("DEBUG: Exception in Functions.sanitizeParams" & ex.Message)
            Return Nothing
        Finally

            ' Finally runs on every invocation, including each recursive call and the early return
            ' on Nothing, so sanitizing one object with nested objects logs several FINISH lines.
            Functions.LogEvent("DEBUG-ALL: FINISH sanitizeParams")

        End Try

    End Function

    '**********************************************************************************************
    'Custom Rules
    '**********************************************************************************************
    Public Function getCustomRulesList(url As String, key As String, getCustomRulesList_Params As getCustomRulesList_Params) As Bridatix_API_Response_getCustomRulesList
        ' Custom rules live on the incidents path, and these params are sent unsanitized.
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "getCustomRulesList")
        postParams.Add("params", getCustomRulesList_Params)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/incidents", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _getCustomRulesList = ser.Deserialize(Of Bridatix_API_Response_getCustomRulesList)(ret)

        Return _getCustomRulesList
    End Function

    ''' <summary>
    ''' Because customRule is typed Object, any object is accepted. It is serialized by its public
    ''' members, with null ones omitted and no sanitizing.
    ''' </summary>
    Public Function createCustomRule(url As String, key As String, customRule As Object) As Bridatix_API_Response_createCustomRule
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "createCustomRule")
        postParams.Add("params", customRule)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/incidents", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _createCustomRule = ser.Deserialize(Of Bridatix_API_Response_createCustomRule)(ret)

        Return _createCustomRule
    End Function

    ''' <summary>
    ''' The deleteCustomRulesList_Params argument is posted as given, and the typed deleteCustomRule
    ''' reply is returned.
    ''' </summary>
    Public Function deleteCustomRule(url As String, key As String, deleteCustomRuleParams As deleteCustomRulesList_Params) As BridaTix_API_Response_deleteCustomRule
        Dim postParams As New System.Collections.Specialized.ListDictionary
        postParams.Add("method", "deleteCustomRule")
        postParams.Add("params", deleteCustomRuleParams)

        Dim api_request As New BridaTix_API_Request(url, False)

        'Post Request
        Dim ret As String = api_request.postData(key, "/v1.0/jsonrpc/incidents", postParams)

        'Handle Response
        Dim ser = New JavaScriptSerializer()
        Dim _deleteCustomRuleResponse = ser.Deserialize(Of BridaTix_API_Response_deleteCustomRule)(ret)

        Return _deleteCustomRuleResponse
    End Function

End Module
