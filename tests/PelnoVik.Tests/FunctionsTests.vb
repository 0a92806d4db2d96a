Imports PelnoVik

' Every command the server side queues for the agent carries Base64 of JSON.
Public Class FunctionsTests
    <Fact>
    Public Sub Base64_RoundTripsUnicodePayload()
        Dim json = "{""CompanyId"":""c-1"",""Name"":""Société ÄÖ""}"
        Dim encoded = Functions.EncodeBase64(json)
        Assert.Equal("eyJDb21wYW55SWQiOiJjLTEiLCJOYW1lIjoiU29jacOpdMOpIMOEw5YifQ==", encoded)
        Assert.Equal(json, Functions.DecodeBase64(encoded))
    End Sub
End Class
