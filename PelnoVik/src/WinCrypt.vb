' Declares Win32 entry points and native structure layouts for Authenticode checks through
' WinVerifyTrust and its provider helpers, plus FILETIME-to-Date conversion. Under the WinTrust
' protocol, a caller marshals WINTRUST_FILE_INFO and WINTRUST_DATA, then calls WinVerifyTrust with
' the verify state action. The state handle it returns goes to WTHelperProvDataFromStateData, and
' the caller walks the signer and certificate records with the two chain helpers. A second call
' with the close action frees that state. The native side reads and writes every structure here,
' so field order and sizes must match the Windows definitions exactly.
Imports System.Runtime.InteropServices

Public Class WinCrypt
    ''' <summary>
    ''' Values mirror the WinTrust constants of the same names and are written into WINTRUST_DATA
    ''' and WINTRUST_SIGNATURE_SETTINGS fields, so they must not be renumbered.
    ''' </summary>
    Public Const _sGNR_TYPE_TIMESTAMP As Integer = &H10
    Public Const _wTD_UI_NONE As Integer = 2
    Public Const _wTD_CHOICE_FILE As Integer = 1
    Public Const _wTD_REVOKE_NONE As Integer = 0
    Public Const _wTD_REVOKE_WHOLECHAIN As Integer = 1
    ''' <summary>
    ''' Verify keeps provider state alive in _hWVTStateData for the helper functions; close must
    ''' follow to free it.
    ''' </summary>
    Public Const _wTD_STATEACTION_IGNORE As Integer = &H0
    Public Const _wTD_STATEACTION_VERIFY As Integer = &H1
    Public Const _wTD_STATEACTION_CLOSE As Integer = &H2
    Public Const _wTD_REVOCATION_CHECK_NONE As Integer = &H10
    Public Const _wTD_REVOCATION_CHECK_CHAIN As Integer = &H40
    Public Const _wTD_UICONTEXT_EXECUTE As Integer = &H0
    Public Const _wSS_VERIFY_SPECIFIC As Integer = &H1
    Public Const _wSS_GET_SECONDARY_SIG_COUNT As Integer = &H2

    ''' <summary>
    ''' Returns zero when the signature verifies and an error code otherwise; pWVTData points to a
    ''' marshaled WINTRUST_DATA.
    ''' </summary>
    <DllImport("Wintrust.dll")>
    Public Shared Function WinVerifyTrust(
        ByVal hWind As IntPtr,
        ByVal pgActionID As IntPtr,
        ByVal pWVTData As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Converts the handle left in _hWVTStateData after a verify action into a CRYPT_PROVIDER_DATA
    ''' pointer, valid only until the close action.
    ''' </summary>
    <DllImport("Wintrust.dll")>
    Public Shared Function WTHelperProvDataFromStateData(
        ByVal hStateData As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Returns the CRYPT_PROVIDER_SGNR at idxSigner, or one of its counter-signers when
    ''' fCounterSigner is True.
    ''' </summary>
    <DllImport("Wintrust.dll")>
    Public Shared Function WTHelperGetProvSignerFromChain(
        ByVal pProvData As IntPtr,
        ByVal idxSigner As Integer,
        ByVal fCounterSigner As Boolean,
        ByVal idxCounterSigner As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Returns the CRYPT_PROVIDER_CERT at idxCert in a signer's chain; index 0 is the signing
    ''' certificate.
    ''' </summary>
    <DllImport("Wintrust.dll")>
    Public Shared Function WTHelperGetProvCertFromChain(
        ByVal pSgnr As IntPtr,
        ByVal idxCert As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Converts FILETIME ticks into a broken-down SYSTEMTIME, returning False on failure;
    ''' SystemTimeToVariantTime then turns that into a Date.
    ''' </summary>
    <DllImport("Kernel32.dll")>
    Public Shared Function FileTimeToSystemTime(
        ByRef lpFileTime As ComTypes.FILETIME,
        ByRef lpSystemTime As SYSTEMTIME) As Boolean
    End Function

    <DllImport("oleaut32.dll")>
    Public Shared Function SystemTimeToVariantTime _
        (<[In]> ByRef lpSystemTime As SYSTEMTIME,
         <Out> ByRef vtime As Date) As Long
    End Function

    ''' <summary>
    ''' Sequential layout keeps declaration order with native alignment, so reordering or inserting
    ''' fields shifts every later offset the native code reads.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure WINTRUST_FILE_INFO
        ' The size, in bytes, of this structure.
        Friend _cbStruct As Int32

        ' The file path of the file to be verified.
        Friend _pcwszFilePath As IntPtr

        ' An optional handle to the already opened file.
        Friend _hFile As IntPtr

        ' Pointer to the known subject GUID.
        Friend _pgKnownSubject As IntPtr

        Private _fileName As String
        Private _empty As Guid

        Public Sub New(ByVal fileName As String, ByVal empty As System.Guid)
            Me._fileName = fileName
            Me._empty = empty
        End Sub
    End Structure


    ''' <summary>
    ''' Target of CRYPT_PROVIDER_SGNR._psSigner; its blobs point into memory owned by the WinTrust
    ''' state, readable only before the close action.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure CMSG_SIGNER_INFO
        Friend _dwVersion As Int32
        Friend _issuer As CRYPT_INTEGER_BLOB
        Friend _serialNumber As CRYPT_INTEGER_BLOB
        Friend _hashAlgorithm As CRYPT_ALGORITHM_IDENTIFIER
        Friend _hashEncryptionAlgorithm As CRYPT_ALGORITHM_IDENTIFIER
        Friend _encryptedHash As CRYPT_INTEGER_BLOB
        Friend _authAttrs As CRYPT_ATTRIBUTES
        Friend _unauthAttrs As CRYPT_ATTRIBUTES
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure CRYPT_ALGORITHM_IDENTIFIER
        Friend _pszObjId As IntPtr
        Friend _parameters As CRYPT_INTEGER_BLOB
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure CRYPT_ATTRIBUTES
        Friend _cAttr As Int32
        Friend _rgAttr As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure CRYPT_INTEGER_BLOB
        Friend _cbData As Int32
        Friend _pbData As IntPtr
    End Structure

    ''' <summary>
    ''' Each flag is marshaled as a 4-byte Win32 BOOL so the offsets after it stay correct.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure CRYPT_PROVIDER_CERT
        Friend _cbStruct As Int32
        Friend _pCert As IntPtr

        <MarshalAs(UnmanagedType.Bool)> Friend _fCommercial As Boolean

        <MarshalAs(UnmanagedType.Bool)> Friend _fTrustedRoot As Boolean

        <MarshalAs(UnmanagedType.Bool)> Friend _fSelfSigned As Boolean

        <MarshalAs(UnmanagedType.Bool)> Friend _fTestCert As Boolean

        Friend _dwRevokedReason As Int32
        Friend _dwConfidence As Int32
        Friend _dwError As Int32
        Friend _pTrustListContext As IntPtr

        <MarshalAs(UnmanagedType.Bool)> Friend _fTrustListSignerCert As Boolean

        Friend _pCtlContext As IntPtr
        Friend _dwCtlError As Int32

        <MarshalAs(UnmanagedType.Bool)> Friend _fIsCyclic As Boolean

        Friend _pChainElement As IntPtr
    End Structure

    ''' <summary>
    ''' _csSigners bounds the idxSigner values accepted by WTHelperGetProvSignerFromChain.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure CRYPT_PROVIDER_DATA
        Friend _cbStruct As Int32
        Friend _pWintrustData As IntPtr

        <MarshalAs(UnmanagedType.Bool)> Friend _fOpenedFile As Boolean

        Friend _hWndParent As IntPtr
        Friend _pgActionID As IntPtr
        Friend _hProv As IntPtr
        Friend _dwError As Int32
        Friend _dwRegSecuritySettings As Int32
        Friend _dwRegPolicySettings As Int32
        Friend _psPfns As IntPtr
        Friend _cdwTrustStepErrors As Int32
        Friend _padwTrustStepErrors As IntPtr
        Friend _chStores As Int32
        Friend _pahStores As IntPtr
        Friend _dwEncoding As Int32
        Friend _hMsg As IntPtr
        Friend _csSigners As Int32
        Friend _pasSigners As IntPtr
        Friend _csProvPrivData As Int32
        Friend _pasProvPrivData As IntPtr
        Friend _dwSubjectChoice As Int32
        Friend _pPDSip As IntPtr
        Friend _pszUsageOID As IntPtr

        <MarshalAs(UnmanagedType.Bool)> Friend _fRecallWithState As Boolean

        Friend _sftSystemTime As ComTypes.FILETIME
        Friend _pszCTLSignerUsageOID As IntPtr
        Friend _dwProvFlags As Int32
        Friend _dwFinalError As Int32
        Friend _pRequestUsage As IntPtr
        Friend _dwTrustPubSettings As Int32
        Friend _dwUIStateFlags As Int32
    End Structure

    ''' <summary>
    ''' _csCertChain bounds idxCert for WTHelperGetProvCertFromChain; _sftVerifyAsOf can go through
    ''' FileTimeToSystemTime.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure CRYPT_PROVIDER_SGNR
        Friend _cbStruct As Int32
        Friend _sftVerifyAsOf As ComTypes.FILETIME
        Friend _csCertChain As Int32
        Friend _pasCertChain As IntPtr
        Friend _dwSignerType As Int32
        Friend _psSigner As IntPtr
        Friend _dwError As Int32
        Friend _csCounterSigners As Int32
        Friend _pasCounterSigners As IntPtr
        Friend _pChainContext As IntPtr
    End Structure


    ''' <summary>
    ''' Int16 matches the native 16-bit WORD width that both conversion functions expect.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure SYSTEMTIME
        Friend _wYear As Int16
        Friend _wMonth As Int16
        Friend _wDayOfWeek As Int16
        Friend _wDay As Int16
        Friend _wHour As Int16
        Friend _wMinute As Int16
        Friend _wSecond As Int16
        Friend _wMilliseconds As Int16
    End Structure

    ''' <summary>
    ''' _dwUnionChoice selects what _pFile points to, and _hWVTStateData receives the verify handle
    ''' that the close action must pass back.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure WINTRUST_DATA
        Friend _cbStruct As Int32
        Friend _pPolicyCallbackData As IntPtr
        Friend _pSIPClientData As IntPtr
        Friend _dwUIChoice As Int32
        Friend _fdwRevocationChecks As Int32
        Friend _dwUnionChoice As Int32
        Friend _pFile As IntPtr
        Friend _dwStateAction As Int32
        Friend _hWVTStateData As IntPtr
        Friend _pwszURLReference As IntPtr
        Friend _dwProvFlags As Int32
        Friend _dwUIContext As Int32
        Friend _pSignatureSettings As IntPtr
    End Structure

    ''' <summary>
    ''' Reached through _pSignatureSettings; _dwFlags takes the _wSS constants.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure WINTRUST_SIGNATURE_SETTINGS
        Friend _cbStruct As Int32
        Friend _dwIndex As Int32
        Friend _dwFlags As Int32
        Friend _cSecondarySigs As Int32
        Friend _dwVerifiedSigIndex As Int32
        Friend _pCryptoPolicy As IntPtr
    End Structure
End Class
