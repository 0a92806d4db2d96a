Option Explicit On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Data
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Resources
Imports SysaNex.CWLogger
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports SysaNex.IntegrationStatusService

Partial Module Functions

#Region "Encrypt/Decrypt/UnixDates/GenerateString"

    ''' <summary>
    ''' Encrypts input with Rijndael in ECB mode under a key read from the settings row
    ''' 'pluginHash', Base64-decoded and then hashed, and returns the ciphertext as Base64.
    ''' AesDecrypt reverses it using the same key derivation, so the two must stay in step.
    ''' _getAPIKEY, _getAPIACCESSURL, _getDEFAULTPACKAGE, _getCLIENTPACKAGE and _getAPIValidated
    ''' depend on that pairing.
    ''' </summary>
    Public Function AesEncrypt(ByVal DBHost As LabTech.Interfaces.IControlCenter, input As String) As String
        Try
            Using myRijndael As New RijndaelManaged
                Using md5 As New MD5CryptoServiceProvider
                    Dim sKey As String
                    ' The key material is re-read from the database on every call, so a changed
                    ' 'pluginHash' row takes effect at once and makes values encrypted under the
                    ' old one unreadable through this path.
                    sKey = DecodeBase64(CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'pluginHash'", Nothing)))
                    Dim encrypted As String = ""
                    ' The 32-byte key gives a 256-bit Rijndael key; the block size stays at the
                    ' class default.
                    Dim Key() As Byte = New Byte(31) {}
                    ' MD5 yields 16 bytes, which are spread across the 32-byte key by the two
                    ' copies below.
                    Dim TempKey() As Byte = md5.ComputeHash(Encoding.ASCII.GetBytes(sKey))
                    Array.Copy(TempKey, 0, Key, 0, 16)
                    ' This copy starts at offset 15, so it overwrites byte 15 and fills bytes 15
                    ' to 30. The result is key bytes 0-14 = hash bytes 0-14, key bytes 15-30 =
                    ' hash bytes 0-15, and byte 31 left at its initial zero. AesDecrypt must build
                    ' the key identically.
                    Array.Copy(TempKey, 0, Key, 15, 16)
                    myRijndael.Key = Key
                    myRijndael.Mode = CipherMode.ECB
                    Using encryptor As ICryptoTransform = myRijndael.CreateEncryptor()
                        ' ASCII encoding turns any non-ASCII character into '?', so such
                        ' characters do not survive a round trip through AesDecrypt.
                        Dim PlainText() As Byte = Encoding.ASCII.GetBytes(input)
                        encrypted = Convert.ToBase64String(encryptor.TransformFinalBlock(PlainText, 0, PlainText.Length))
                    End Using
                    Return encrypted
                End Using
            End Using
        Catch ex As Exception
            ' Any failure in the primary path, such as a missing settings row or a bad Base64
            ' value, falls back to EncryptString with fixed arguments. If that also throws, the
            ' caller gets Nothing.
            Try
                Return EncryptString("YOUR_ENCRYPTION_KEY", input, False)
            Catch ex2 As Exception
                Return Nothing
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Decrypts a Base64 string produced by AesEncrypt, rebuilding the same 32-byte key from the
    ''' 'pluginHash' setting. It returns the plaintext decoded as ASCII.
    ''' </summary>
    Public Function AesDecrypt(ByVal DBHost As LabTech.Interfaces.IControlCenter, input As String) As String
        Try
            Using myRijndael As New RijndaelManaged
                Using md5 As New MD5CryptoServiceProvider
                    Dim sKey As String
                    sKey = DecodeBase64(CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'pluginHash'", Nothing)))
                    Dim decrypted As String = ""
                    Dim Key() As Byte = New Byte(31) {}
                    Dim TempKey() As Byte = md5.ComputeHash(Encoding.ASCII.GetBytes(sKey))
                    Array.Copy(TempKey, 0, Key, 0, 16)
                    Array.Copy(TempKey, 0, Key, 15, 16)
                    myRijndael.Key = Key
                    myRijndael.Mode = CipherMode.ECB
                    Using decryptor As ICryptoTransform = myRijndael.CreateDecryptor()
                        ' Input that is not valid Base64, or that was not made with this key,
                        ' throws here or in TransformFinalBlock and goes to the fallback.
                        Dim CypherText() As Byte = Convert.FromBase64String(input)
                        decrypted = Encoding.ASCII.GetString(decryptor.TransformFinalBlock(CypherText, 0, CypherText.Length))
                    End Using
                    Return decrypted
                End Using
            End Using
        Catch ex As Exception
            ' The fallback uses DecryptString with fixed arguments. When both paths fail, the
            ' result is Nothing, which callers such as _getAPIValidated then compare or pass on.
            Try
                Return DecryptString("", input, False)
            Catch ex2 As Exception
                Return Nothing
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Treats the timestamp as seconds after the 1970-01-01 midnight origin, so fractional seconds
    ''' are kept. The origin has an unspecified DateTimeKind.
    ''' </summary>
    Public Function ConvertFromUnixTimestamp(ByVal timestamp As Double) As DateTime
        Dim origin As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Return origin.AddSeconds(timestamp)
    End Function

    ''' <summary>
    ''' Subtracts the same origin and returns the total seconds as a Double, so
    ''' ConvertFromUnixTimestamp(ConvertToUnixTimestamp(d)) gives back d's clock time. The
    ''' timestamp's Kind is not converted first.
    ''' </summary>
    Public Function ConvertToUnixTimestamp(ByVal timestamp As DateTime) As Double
        Dim origin As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0)
        Dim diff As TimeSpan = timestamp - origin
        Return diff.TotalSeconds
    End Function

    ''' <summary>
    ''' Builds a string of iLength characters, each drawn with a cryptographic RNG from the
    ''' uppercase letters and digits listed below. An iLength of 0 or less returns an empty string.
    ''' </summary>
    Public Function GenerateRandomString(Optional ByRef iLength As Integer = 6) As String
        Dim allowChrs() As Char = "ABCDEFGHIJKLOMNOPQRSTUVWXYZ0123456789".ToCharArray()
        Dim sResult As String = String.Empty
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            Dim randomBytes(3) As Byte
            For i As Integer = 0 To iLength - 1
                ' Each character draws 4 fresh bytes. These are read as an unsigned 32-bit value
                ' and reduced modulo the alphabet length to pick an index, so the index always
                ' stays in range.
                rng.GetBytes(randomBytes)
                sResult += allowChrs(CInt(BitConverter.ToUInt32(randomBytes, 0) Mod CUInt(allowChrs.Length)))
            Next
        End Using
        Return sResult
    End Function

    ''' <summary>
    ''' Returns False at the first rule not met: minimum length, then the minimum counts of
    ''' uppercase, lowercase, digits and special characters. For example, "Abc1!x" has length 6, one
    ''' uppercase, three lowercase, one digit and one special character, so it passes the defaults.
    ''' </summary>
    Public Function ValidatePassword(pwd As String, Optional minLength As Integer = 6, Optional numUpper As Integer = 1, Optional numLower As Integer = 1, Optional numNumbers As Integer = 1, Optional numSpecial As Integer = 1) As Boolean
        Dim upper As Regex = New Regex("[A-Z]")
        Dim lower As Regex = New Regex("[a-z]")
        Dim number As Regex = New Regex("[0-9]")
        ' Anything that is not an ASCII letter or digit counts as special, including spaces and
        ' accented letters.
        Dim special As Regex = New Regex("[^a-zA-Z0-9]")
        If Len(pwd) < minLength Then
            Return False
        End If
        If upper.Matches(pwd).Count < numUpper Then
            Return False
        End If
        If lower.Matches(pwd).Count < numLower Then
            Return False
        End If
        If number.Matches(pwd).Count < numNumbers Then
            Return False
        End If
        If special.Matches(pwd).Count < numSpecial Then
            Return False
        End If
        Return True
    End Function

    Public Function validateAccessURL(URL As String) As Boolean
        Dim myRegEx = New Regex("^(https://)([\w-]+\.)+[\w-]+.*(/api)$", RegexOptions.IgnoreCase)
        Dim isValid As Boolean = myRegEx.Match(URL).Success
        If Not isValid Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Removes matches of JsonNullRegEx and JsonNullArrayRegEx from the JSON text. Both patterns
    ''' are tested against the original input, while the second replacement is applied to the result
    ''' of the first.
    ''' </summary>
    Public Function cleanJson(ByVal jsonStr As String) As String
        Dim cleanedJson = jsonStr

        Try
            LogEvent("DEBUG-ALL: Processing JSON to remove null Objects and Arrays", False, Nothing)
            Dim nullObjMatch = Regex.Match(jsonStr, JsonNullRegEx)
            If nullObjMatch.Success Then
                LogEvent("DEBUG-ALL: Removing null object from JSON", False, Nothing)
                cleanedJson = Regex.Replace(jsonStr, JsonNullRegEx, String.Empty)
            End If

            Dim nullArrMatch = Regex.Match(jsonStr, JsonNullArrayRegEx)
            If nullArrMatch.Success Then
                LogEvent("DEBUG-ALL: Removing null array object from JSON", False, Nothing)
                cleanedJson = Regex.Replace(cleanedJson, JsonNullArrayRegEx, String.Empty)
            End If

            Return cleanedJson

        Catch ex As Exception
            ' Exceptions are rethrown unchanged, so callers see regex or logging failures
            ' directly.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A disabled checkbox is left as it is. Because Checked is also true for the Indeterminate
    ''' state, an indeterminate box becomes Unchecked.
    ''' </summary>
    Public Sub ToggleCheckboxState(checkbox As CheckBox)
        If Not checkbox.Enabled Then Return

        If checkbox.Checked Then
            checkbox.CheckState = CheckState.Unchecked
        Else
            checkbox.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Sets Enabled to checkCompare on every control whose Tag matches tag, ignoring case. A
    ''' matching GroupControl or XtraPanel is not changed itself; instead its children are searched
    ''' with the same tag. Children of non-matching controls are never visited.
    ''' </summary>
    Public Sub SetEnabledState(controlsCollection As Control.ControlCollection, tag As String, Optional checkCompare As Boolean = True)
        For Each ctrl As Control In controlsCollection
            If String.Compare(CStr(ctrl.Tag), tag, StringComparison.OrdinalIgnoreCase) = 0 Then
                If TypeOf ctrl Is GroupControl OrElse TypeOf ctrl Is XtraPanel Then
                    SetEnabledState(ctrl.Controls, tag, checkCompare)
                Else
                    ctrl.Enabled = checkCompare
                End If
            End If
        Next
    End Sub

#End Region

    Public Function _getEnableLinux(ByVal DBHost As LabTech.Interfaces.IControlCenter) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The integration counts as enabled when the registration id setting exists and is not empty.
    ''' </summary>
    Public Function _isManageIntegrationEnabled(ByVal DBHost As LabTech.Interfaces.IControlCenter) As Boolean
        Return Not String.IsNullOrEmpty(CStr(_getManageRegistrationId(DBHost)))
    End Function

    ''' <summary>
    ''' Returns the raw setting value as a String, typed as Object. It is Nothing when the row is
    ''' missing.
    ''' </summary>
    Public Function _getManageRegistrationId(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Return CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'MANAGE_REGISTRATIONID'", Nothing))
    End Function

    ''' <summary>
    ''' The stored API key is encrypted, so it goes through AesDecrypt; _getAPIACCESSURL below works
    ''' the same way for the access URL.
    ''' </summary>
    Public Function _getAPIKEY(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Return AesDecrypt(DBHost, CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'APIKEY'", Nothing)))
    End Function

    Public Function _getAPIACCESSURL(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Return AesDecrypt(DBHost, CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'APIACCESSURL'", Nothing)))
    End Function

    Public Function _getAuthServerUrl(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Return CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'AuthServiceUrl'", Nothing))
    End Function

    Public Function _getCWStubUrl(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Return CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'CWStubUrl'", Nothing))
    End Function

    Public Function _getCWManageStubUrl(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Return CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'CWManageStubUrl'", Nothing))
    End Function

    ''' <summary>
    ''' Strips the exact, case-sensitive callback page path from the stored callback URL to leave
    ''' the server base address.
    ''' </summary>
    Public Function _getServerAddress(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Dim callbackUrl As String = CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'CallbackUrl'", Nothing)).Replace("/Labtech/callback.aspx", String.Empty)
        Return callbackUrl
    End Function

    Public Function GetFQDN(ByVal objHost As LabTech.Interfaces.IControlCenter) As String
        Dim strFQDN As String = CStr(Database.getSQLValue(objHost, "SELECT `RedirHostName` FROM `Config`", Nothing))

        Dim myRegEx As New Regex("^(https://)([\w-]+\.)+[\w-]+.*", RegexOptions.IgnoreCase)

        If Not myRegEx.Match(strFQDN).Success Then
            strFQDN = "https://" & strFQDN
        End If

        ' The pattern is checked again after prefixing. A value with no dotted host part still
        ' fails and throws here.
        If Not myRegEx.Match(strFQDN).Success Then Throw New Exception("Could not find a valid FQDN")


        Return strFQDN
    End Function

    ''' <summary>
    ''' Returns the stored default package JSON after decryption. When no row exists, it serializes
    ''' a fresh template with a fixed name, description and en_US language. That template is not
    ''' saved.
    ''' </summary>
    Public Function _getDEFAULTPACKAGE(ByVal DBHost As LabTech.Interfaces.IControlCenter)
        Dim strDefPack As String = CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'defaultPackage'", Nothing))

        If strDefPack IsNot Nothing Then
            LogEvent("DEBUG-ALL: Found Package Default Values", False, Nothing)
            Return AesDecrypt(DBHost, strDefPack)
        Else
            LogEvent("DEBUG-ALL: Making new Package Defaults", False, Nothing)
            Dim serializer = New JavaScriptSerializer()
            Dim createPackageDetails As PackageDetails.Create = New PackageDetails.Create()
            createPackageDetails.packageName = "New Package Template"
            createPackageDetails.description = "Template for new Packages"
            createPackageDetails.language = "en_US"
            Return serializer.Serialize(BridaTix_API.sanitizeParams(createPackageDetails))
        End If

    End Function

    ''' <summary>
    ''' A client's own encrypted package settings take precedence. A client without a mapping value
    ''' falls back to _getDEFAULTPACKAGE, which may itself return the built-in template.
    ''' </summary>
    Public Function _getCLIENTPACKAGE(ByVal DBHost As LabTech.Interfaces.IControlCenter, ByVal clientId As Integer)
        Dim params As New List(Of LabTech.Interfaces.IQueryParameter)

        params.Add(New LabTech.Interfaces.QueryParameter("@clientID", CStr(clientId)))
        Dim strClientPack As String = CStr(Database.getSQLValue(DBHost, "SELECT `PackageSettings` FROM  `plugin_ixrotix_gz_clientmapping` WHERE `ClientID` = @clientID", params))

        If strClientPack IsNot Nothing Then
            LogEvent("DEBUG-ALL: Found Default Client Package Settings.", False, Nothing)
            Return AesDecrypt(DBHost, strClientPack)
        Else
            LogEvent("DEBUG-ALL: Client Package Settings not defined, using defaults.", False, Nothing)
            Return _getDEFAULTPACKAGE(DBHost)
        End If

    End Function

    ''' <summary>
    ''' Only the exact decrypted text "True" counts as validated. A missing row, a failed decryption
    ''' or any exception gives False.
    ''' </summary>
    Public Function _getAPIValidated(ByVal DBHost As LabTech.Interfaces.IControlCenter) As Boolean
        Try
            Dim getPluginRegistered As String = CStr(Database.getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'APIVALIDATED'", Nothing))
            If AesDecrypt(DBHost, getPluginRegistered) = "True" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Config Variable Functions"

    Public Function addUserVar(ByVal key As String, ByVal value As String, ByRef ht As Hashtable, Optional computerID As Integer = 0)
        Try
            If key.First() = "@" Then
                key = key.Remove(0, 1)
            End If
            If key.Last() = "@" Then
                key = key.Remove(key.Length - 1, 1)
            End If
            Dim originalkey As String = key
            Dim newValue As String = value
            key = "@" & key.ToLower & "@"
            If ht.ContainsKey(key) = True Then
                ht(key) = value
                ' The log line shows the key with its original case, while the table stores it
                ' lowercased.
                LogEvent(String.Format("DEBUG: @{0}@ = {1} | (UPDATE)", originalkey, newValue), False, Nothing)
            Else
                ht.Add(key, value)
                LogEvent(String.Format("DEBUG: @{0}@ = {1} | (ADD)", originalkey, newValue), False, Nothing)
            End If

            Return True
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Return False
        End Try
    End Function

#End Region
    '----------- Company Mapping Functions -----------
#Region "Company Mapping"

    ''' <summary>
    ''' Client 0 returns Nothing without a lookup. Otherwise the company id comes from the
    ''' association service when unification registration is active, or else from the client mapping
    ''' table.
    ''' </summary>
    Public Function _getGZCompanyIDByCWAClientID(ByVal objHost As LabTech.Interfaces.IDatabaseAccess, ByVal ClientID As Integer) As String
        If ClientID = 0 Then Return Nothing

        Dim gzCompanyId As String = ""
        If IsRmmUnificationRegistrationActive(objHost) Then
            Dim companyAssociationsService As CompanyAssociationsService = New CompanyAssociationsService(objHost)
            LogEvent("DEBUG-ALL: Getting Gz Id by CW ID - " & ClientID.ToString(), False, Nothing)
            gzCompanyId = companyAssociationsService.GetBridaTixCompanyIdByAssociation(ClientID.ToString())
            LogEvent("DEBUG-ALL: Gz company Id received: " & gzCompanyId, False, Nothing)
        Else
            Dim params As New List(Of LabTech.Interfaces.IQueryParameter)

            params.Add(New LabTech.Interfaces.QueryParameter("@ClientID", CStr(ClientID)))
            gzCompanyId = CStr(Database.getSQLValue(objHost, "SELECT `GZCustomerID` FROM  `plugin_ixrotix_gz_clientmapping` WHERE `ClientID` = @ClientID", params))
        End If

        ' A missing mapping becomes "-1", which uninstallSysaNex tests to skip unmapped clients.
        ' An empty string from the service is returned unchanged.
        If gzCompanyId Is Nothing Then
            gzCompanyId = "-1"
        End If

        Return gzCompanyId

    End Function

    ''' <summary>
    ''' This is the reverse of _getGZCompanyIDByCWAClientID, using the same registration check to
    ''' choose the source. Unlike that function, it has no "-1" default, so an unknown id returns
    ''' Nothing.
    ''' </summary>
    Public Function _getCWAClientIDbyGZCompanyID(ByVal objHost As LabTech.Interfaces.IDatabaseAccess, ByVal GZCompanyID As String) As String
        Dim CWAClientId As String = ""
        If IsRmmUnificationRegistrationActive(objHost) Then
            Dim companyAssociationsService As CompanyAssociationsService = New CompanyAssociationsService(objHost)
            LogEvent("DEBUG: Getting CW Id by GZ ID - " & GZCompanyID, False, Nothing)
            CWAClientId = companyAssociationsService.GetRmmCompanyIdByAssociation(GZCompanyID)
        Else
            Dim params As New List(Of LabTech.Interfaces.IQueryParameter)

            params.Add(New LabTech.Interfaces.QueryParameter("@GZCompanyID", GZCompanyID))
            CWAClientId = CStr(Database.getSQLValue(objHost, "SELECT `ClientID` FROM  `plugin_ixrotix_gz_clientmapping` WHERE `GZCustomerID` = @GZCompanyID", params))
        End If


        Return CWAClientId
    End Function

    ''' <summary>
    ''' Trims the prefix and limits it to 20 characters. A longer value keeps its first 17
    ''' characters plus "...", so a 25-character prefix becomes 20 characters.
    ''' </summary>
    Public Function ValidatePrefix(prefix As String)
        Dim prefixTrim As String = prefix.Trim()
        If prefixTrim.Length > 20 Then
            prefixTrim = prefixTrim.Substring(0, 20 - 3) + "..."
        End If
        Return prefixTrim
    End Function

#End Region
    '----------- Computer Mapping Functions -----------
#Region "Computer Mapping"

    ''' <summary>
    ''' The source depends on endpoint-management registration: the association service when it is
    ''' active, or else the endpointId column of the computers table. No match leaves Nothing, which
    ''' is also logged.
    ''' </summary>
    Public Function _getCWAComputerIDbyGZComputerID(ByVal DBHost As LabTech.Interfaces.IDatabaseAccess, gzComputerId As String) As String
        Dim ComputerID As String

        If IsEndpointManagementRegistrationActive(DBHost) Then
            Dim computerAssociationsService As ComputerAssociationsService = New ComputerAssociationsService(DBHost)
            ComputerID = computerAssociationsService.GetRmmComputerIdFromAssociation(gzComputerId)
        Else
            Dim params As New List(Of LabTech.Interfaces.IQueryParameter)
            params.Add(New LabTech.Interfaces.QueryParameter("@GZComputerID", gzComputerId))
            ComputerID = CStr(Database.getSQLValue(DBHost, "SELECT `ComputerID` FROM `plugin_ixrotix_gz_computers` WHERE `endpointId` = @GZComputerID", params))
        End If

        LogEvent(String.Format("DEBUG-ALL: Found computer id {0} for GZ computer id {1}", ComputerID, gzComputerId), False, Nothing)

        Return ComputerID
    End Function

    ''' <summary>
    ''' Returns "-1" when no id is stored or when any exception occurs. The Finally block logs the
    ''' value that is being returned.
    ''' </summary>
    Public Function _getGZComputerIDByCWAComputerID(ByVal DBHost As LabTech.Interfaces.IDatabaseAccess, computerId As Integer) As String
        LogEvent("DEBUG-ALL: START - _getGZComputerIDByCWAComputerID", False, Nothing)
        Dim gzComputerId As String = "-1"
        Try


            If IsEndpointManagementRegistrationActive(DBHost) Then
                Dim computerAssociationsService As ComputerAssociationsService = New ComputerAssociationsService(DBHost)
                gzComputerId = computerAssociationsService.GetBridaTixComputerIdFromAssociation(CStr(computerId))
                Return gzComputerId
            Else
                Dim params As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter("@ComputerID", CStr(computerId))
                }
                gzComputerId = If(CStr(Database.getSQLValue(DBHost, "SELECT `endpointId` FROM  `plugin_ixrotix_gz_computers` WHERE `computerId` = @ComputerID", params)), gzComputerId) ' none stored: "-1", as the callers test
                Return gzComputerId
            End If


        Catch ex As Exception
            gzComputerId = "-1"
            Return gzComputerId
        Finally
            LogEvent(String.Format("DEBUG-ALL: Found GZ computer id {0} for computer id {1}", gzComputerId, computerId), False, Nothing)
            LogEvent("DEBUG-ALL: END - _getGZComputerIDByCWAComputerID", False, Nothing)

        End Try
    End Function

    ''' <summary>
    ''' Always reads the stored customerId directly, whatever the registration state. isRogueAgent
    ''' compares this value with the mapped company id as a string.
    ''' </summary>
    Public Function _getGZCustomerIdByCWAComputerID(ByVal DBHost As LabTech.Interfaces.IDatabaseAccess, ComputerID As Integer) As String
        Dim params As New List(Of LabTech.Interfaces.IQueryParameter) From {
            New LabTech.Interfaces.QueryParameter("@ComputerID", CStr(ComputerID))
        }
        Dim CWACustomerID As String = CStr(Database.getSQLValue(DBHost, "SELECT `customerId` FROM  `plugin_ixrotix_gz_computers` WHERE `computerId` = @ComputerID", params))
        Return CWACustomerID
    End Function

    ''' <summary>
    ''' Returns the CreateGroups column for the client as text, or Nothing when the client has no
    ''' mapping row.
    ''' </summary>
    Public Function _getCreateLocationGroups(ByVal DBHost As LabTech.Interfaces.IDatabaseAccess, ClientID As Integer) As String
        Dim createLocationGroups As String

        Dim params As New List(Of LabTech.Interfaces.IQueryParameter)
        Dim clientIDParam As New LabTech.Interfaces.QueryParameter() With {
                .Name = "@ClientID",
                .Data = CStr(ClientID)
            }
        params.Add(clientIDParam)
        createLocationGroups = CStr(Database.getSQLValue(DBHost, "SELECT `CreateGroups` FROM `plugin_ixrotix_gz_clientmapping` cm WHERE `ClientID` = @ClientID", params))
        Return createLocationGroups
    End Function

    ''' <summary>
    ''' Asks the API for the company details and returns its name. An API error, a missing result or
    ''' any exception returns Nothing instead of throwing, and the Finally log always runs.
    ''' </summary>
    Public Function _getGZCompanyNameByGZCompanyID(ByVal _ACCESSURL As Object, ByVal _APIKEY As Object, ByVal GZCompanyId As Object) As String
        Dim gzCompanyName As String

        Try
            LogEvent("DEBUG-ALL: START - _getGZCompanyNameByGZCompanyID", False, Nothing)
            LogEvent(CStr("DEBUG: Getting Company Name by Company ID - " & GZCompanyId), False, Nothing)

            Dim getCompanyDetailsParams As getCompanyDetails_Params = New getCompanyDetails_Params With {
                            .companyId = CStr(GZCompanyId)
                        }
            Dim GetCompanyDetailsResponse As BridaTix_API_Response_getCompanyDetails = BridaTix_API.getCompanyDetails(CStr(_ACCESSURL), CStr(_APIKEY), getCompanyDetailsParams)
            If checkPropertyExists(GetCompanyDetailsResponse, "error") Then
                LogEvent("DEBUG: Failed getting Company details with error - " & GetCompanyDetailsResponse.error.data.details, False, Nothing)
                Return Nothing
            Else
                If GetCompanyDetailsResponse.result IsNot Nothing Then
                    gzCompanyName = GetCompanyDetailsResponse.result.name
                    Return gzCompanyName
                End If
            End If
            Return Nothing

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: END - _getGZCompanyNameByGZCompanyID", False, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Lists the custom groups under the customer and returns the id of the first group named
    ''' exactly "Computers and Groups". It returns Nothing when there is no match, the list is
    ''' empty, or the API reports an error.
    ''' </summary>
    Public Function _getComputersAndGroupsIDByGZCustomerID(ByVal DBHost As LabTech.Interfaces.IDatabaseAccess, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal GZCustomerID As String) As String
        Try
            LogEvent("DEBUG-ALL: START - _getComputersAndGroupsIDByGZCustomerID", False, Nothing)
            LogEvent("DEBUG: Fetching Group ID of 'Computers and Groups' for GZCustomerID - " & GZCustomerID, False, Nothing)

            Dim getCustomGroupsListParams As getCustomGroupsList_Params = New getCustomGroupsList_Params With {
                    .parentId = GZCustomerID
             }
            Dim getCustomGroupsListResponse As bridaTix_API_Response_getCustomGroupsList = BridaTix_API.getCustomGroupsList(_ACCESSURL, _APIKEY, getCustomGroupsListParams)
            If checkPropertyExists(getCustomGroupsListResponse, "error") Then
                LogEvent("DEBUG: Failed getting Custom Groups List with error - " & getCustomGroupsListResponse.error.data.details, False, Nothing)
                Return Nothing
            Else
                If getCustomGroupsListResponse.result.Count > 0 Then
                    For Each company As getCustomGroupsList_Result In getCustomGroupsListResponse.result
                        If company.name = "Computers and Groups" Then
                            LogEvent("DEBUG: Returning ID - " & company.id, False, Nothing)
                            Return company.id
                        End If
                    Next
                Else
                    Return Nothing
                End If
            End If
            Return Nothing

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Dim objComputerCommandService As ComputerCommandService = New ComputerCommandService(DBHost)
            objComputerCommandService.SendErrorMessageWithoutComputer(ex.Message.ToString())
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: END - _getComputersAndGroupsIDByGZCustomerID", False, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as _getComputersAndGroupsIDByGZCustomerID but matches the caller's Name
    ''' under ParentID. When several groups share the name, the first in API order wins.
    ''' </summary>
    Public Function _getCustomGroupIDByParentIDandName(ByVal DBHost As LabTech.Interfaces.IDatabaseAccess, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal ParentID As String, Name As String) As String
        Try
            LogEvent("DEBUG-ALL: START - _getCustomGroupIDByParentIDandName", False, Nothing)
            LogEvent("DEBUG: Fetching Group ID for Group Name - " & Name, False, Nothing)

            Dim getCustomGroupsListParams As getCustomGroupsList_Params = New getCustomGroupsList_Params With {
                    .parentId = ParentID
             }
            Dim getCustomGroupsListResponse As bridaTix_API_Response_getCustomGroupsList = BridaTix_API.getCustomGroupsList(_ACCESSURL, _APIKEY, getCustomGroupsListParams)
            If checkPropertyExists(getCustomGroupsListResponse, "error") Then
                LogEvent("DEBUG: Failed getting Custom Groups List with error - " & getCustomGroupsListResponse.error.data.details, False, Nothing)
                Return Nothing
            Else
                If getCustomGroupsListResponse.result.Count > 0 Then
                    For Each company As getCustomGroupsList_Result In getCustomGroupsListResponse.result
                        If company.name = Name Then
                            LogEvent("DEBUG: Returning ID - " & company.id, False, Nothing)
                            Return company.id
                        End If
                    Next
                Else
                    Return Nothing
                End If
            End If
            Return Nothing

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Dim objComputerCommandService As ComputerCommandService = New ComputerCommandService(DBHost)
            objComputerCommandService.SendErrorMessageWithoutComputer(ex.Message.ToString())
            Return Nothing
        Finally
            LogEvent("DEBUG-ALL: END - _getCustomGroupIDByParentIDandName", False, Nothing)
        End Try
    End Function

#End Region

End Module
