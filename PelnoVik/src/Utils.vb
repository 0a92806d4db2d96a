Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Checks of download servers before anything is fetched from them.
''' </summary>
Public Module Utils
    ''' <summary>
    ''' True when the URL's server presents, over TLS 1.2, a certificate the machine trusts for that
    ''' host, whose common name or one of its DNS names is exactly expectedSubject (a wildcard name
    ''' such as "*.cloud.vendor.example" is compared as text). False on any error.
    ''' </summary>
    Public Function ValidateUrlCertificate(url As String, expectedSubject As String) As Boolean
        Try
            Dim target As New Uri(url)
            Dim serverCert As X509Certificate2 = Nothing
            Dim policyErrors As SslPolicyErrors = SslPolicyErrors.RemoteCertificateNotAvailable
            Using client As New TcpClient(target.Host, target.Port)
                Using ssl As New SslStream(client.GetStream(), False, Function(sender, cert, chain, errors)
                                                                         serverCert = New X509Certificate2(cert)
                                                                         policyErrors = errors
                                                                         Return True
                                                                     End Function)
                    ssl.AuthenticateAsClient(target.Host, Nothing, SslProtocols.Tls12, False)
                End Using
            End Using
            If policyErrors <> SslPolicyErrors.None Then
                LogEvent($"DEBUG: Certificate of {target.Host} is not trusted: {policyErrors}", False)
                Return False
            End If
            Dim names As New List(Of String) From {serverCert.GetNameInfo(X509NameType.SimpleName, False)}
            For Each ext As X509Extension In serverCert.Extensions
                If ext.Oid.Value = "2.5.29.17" Then
                    For Each part In ext.Format(False).Split(","c)
                        If part.Contains("=") Then names.Add(part.Substring(part.IndexOf("="c) + 1).Trim())
                    Next
                End If
            Next
            If names.Any(Function(n) String.Equals(n, expectedSubject, StringComparison.OrdinalIgnoreCase)) Then Return True
            LogEvent($"DEBUG: Certificate of {target.Host} ({String.Join(", ", names)}) does not match {expectedSubject}", False)
        Catch ex As Exception
            LogEvent("DEBUG: Certificate check of " & url & " failed: " & ex.Message, False)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The body of a small text file such as latest.dat, trimmed so it can be parsed as a version;
    ''' Nothing when it can't be fetched.
    ''' </summary>
    Public Function GetFileContentFromUrl(url As String) As String
        Try
            If Not ServicePointManager.SecurityProtocol.HasFlag(SecurityProtocolType.Tls12) Then
                ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
            End If
            Using wc As New WebClient()
                wc.Proxy = WebRequest.GetSystemWebProxy()
                Return wc.DownloadString(url).Trim()
            End Using
        Catch ex As Exception
            LogEvent("DEBUG: Fetching " & url & " failed: " & ex.Message, False)
            Return Nothing
        End Try
    End Function
End Module
