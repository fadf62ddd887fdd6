Imports HelpersObnorelPublic.Enums

'The jobs of ~/editor/phone_params/scheme.aspx, run through the page on the site.
Public Class SchemeTests
    Private Const Page As String = "/editor/phone_params/scheme.aspx"
    Private Const ReadRight As String = "EDITOR_BUILDER_TABLES_PHONE_PARAMS_SCHEME=READ_ONLY"
    Private ReadOnly B As New Browser

    Private Shared Function NewScheme() As String
        Dim sid As String = Browser.NewGuid()
        Browser.Site.Sql("INSERT INTO Phones (GUID, phoneId, Description) VALUES (@p0, @p0, @p1)", sid, "Scheme " & sid)
        Return sid
    End Function

    <Fact>
    Public Sub StoredSchemeOpensForASignedInAgentOnly()
        Browser.Site.License(True, True, True, True)
        Dim sid As String = NewScheme()
        Dim agent As String = Browser.NewAgent(AgentType.EDITOR, ReadRight, "")
        Assert.Contains("value=""Scheme " & sid & """", B.SignIn(agent, Page & "?sid=" & sid).Body)

        Dim anonymous As Reply = New Browser().Get(Page & "?sid=" & sid)
        Assert.Equal(302, anonymous.Status)
        Assert.Equal("/editor/builder/error.aspx", anonymous.Location)
    End Sub
End Class
