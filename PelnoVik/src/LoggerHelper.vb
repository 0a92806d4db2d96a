Imports System.Collections.Specialized
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

''' <summary>
''' Sends a log payload (a detect result or a ReturnValue/Exception dictionary) as JSON under
''' LOGRESULT to gather number 2008181732, which SysaNex's iGatherProcess_LogResult forwards as is.
''' </summary>
Public Module LoggerHelper
    Public Sub SendLogData(host As IServiceHost5, data As Object)
        Try
            Dim content As String = New JavaScriptSerializer().Serialize(data)
            LogEvent("DEBUG-ALL: Sending log data: " & content, False)
            host.IGatherProcessSendData(New NameValueCollection From {{"LOGRESULT", content}}, iGatherConfigurationNumbers.LOGRESULT)
        Catch ex As Exception
            LogEvent("DEBUG: Sending log data failed: " & ex.Message, False)
        End Try
    End Sub
End Module
