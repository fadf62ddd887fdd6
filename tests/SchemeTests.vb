Imports System.IO
Imports System.Text.RegularExpressions
Imports HelpersObnorelPublic.Enums

'The jobs of ~/editor/phone_params/scheme.aspx, run through the page on the site.
Public Class SchemeTests
    ''' <summary>
    ''' Every test opens this path, with ?sid= and a scheme GUID for a stored scheme or bare for a
    ''' new one, and posts back to the bare path, where the posted form identifies the scheme.
    ''' </summary>
    Private Const Page As String = "/editor/phone_params/scheme.aspx"
    Private Const ReadRight As String = "EDITOR_BUILDER_TABLES_PHONE_PARAMS_SCHEME=READ_ONLY"
    Private ReadOnly B As New Browser

    ''' <summary>
    ''' Only four columns are inserted; the rest get whatever the table gives unlisted columns. The
    ''' GUID doubles as phone ID, and the description is "Scheme " plus the GUID, so both differ
    ''' from call to call and the page's duplicate checks pass.
    ''' </summary>
    Private Shared Function NewScheme(Optional alternativeTemplate As String = "") As String
        Dim sid As String = Browser.NewGuid()
        Browser.Site.Sql("INSERT INTO Phones (GUID, phoneId, Description, AlternativeSetupTemplate) VALUES (@p0, @p0, @p1, @p2)", sid, "Scheme " & sid, alternativeTemplate)
        Return sid
    End Function

    ''' <summary>
    ''' Site.Sql turns every value into text with Convert.ToString, so bit columns read back as
    ''' "True" or "False". Single throws unless exactly one row has the GUID.
    ''' </summary>
    Private Shared Function Stored(sid As String, column As String) As String
        Return Browser.Site.Sql("SELECT " & column & " FROM Phones WHERE GUID=@p0", sid).Single()
    End Function

    ''' <summary>
    ''' Returns the whole input tag so that attributes such as readonly, which Browser.Form drops,
    ''' can be checked. With no such tag the result is an empty string.
    ''' </summary>
    Private Shared Function MaxLicencesInput(body As String) As String
        Return Regex.Match(body, "<input[^>]*\$tbox_maxLicences""[^>]*>").Value
    End Function

    'the value of a variable that the page's last script block sets: the one the page's script goes by
    Private Shared Function LastScriptValue(body As String, pattern As String) As String
        ' Takes group 1 of the last match, and Last throws when nothing matches. For a body
        ' holding savedBrandID=1; and later savedBrandID=2;, the pattern savedBrandID=(\d+); gives
        ' "2".
        Return Regex.Matches(body, pattern).Cast(Of Match).Last().Groups(1).Value
    End Function

    <Fact>
    Public Sub StoredSchemeOpensForASignedInAgentOnly()
        ' The host and its application state last for the whole run, so each test puts its own
        ' licence in place first. With all four switches on, every licensed part of the page
        ' renders.
        Browser.Site.License(True, True, True, True)
        Dim sid As String = NewScheme()
        Dim agent As String = Browser.NewAgent(AgentType.EDITOR, ReadRight, "")
        Assert.Contains("value=""Scheme " & sid & """", B.SignIn(agent, Page & "?sid=" & sid).Body)

        ' A new Browser has no session cookie, so the same URL redirects to the builder's error
        ' page instead of rendering.
        Dim anonymous As Reply = New Browser().Get(Page & "?sid=" & sid)
        Assert.Equal(302, anonymous.Status)
        Assert.Equal("/editor/builder/error.aspx", anonymous.Location)
    End Sub

    <Fact>
    Public Sub AgentWithoutReadRightIsRefused()
        Browser.Site.License(True, True, True, True)
        ' An agent with an empty page-rights string still signs in, but the body is only the
        ' refusal text.
        Dim reply As Reply = B.SignIn(Browser.NewAgent(AgentType.EDITOR, "", ""), Page & "?sid=" & NewScheme())
        Assert.Equal("You are not allowed to see this page!", reply.Body)
    End Sub

    <Fact>
    Public Sub StoredSchemeShowsItsStoredValues()
        Browser.Site.License(True, True, True, True)
        Dim sid As String = Browser.NewGuid()
        ' Every column of Phones is given by position, so the values must follow the table's
        ' column order. The phone ID is the GUID with its first character replaced by P, so the
        ' two differ.
        Browser.Site.Sql("INSERT INTO Phones VALUES (@p0, @p1, @p2, 0, 1, 2, '2.0/7', '', 0, 90, 1, 1, 1, 'acs.test', 25, '2027-03-05', 2, 1, 0, 1, 0)", sid, "P" & sid.Substring(1), "Scheme " & sid)
        Browser.Site.Sql("INSERT INTO SetupTemplates VALUES (2, '2.0', '7')")
        ' The page looks for a setup file named after the scheme GUID. The test assembly is copied
        ' there only to have a file, and its fixed write time shows in the page as day.month.year
        ' hour:minute.
        Dim setup As String = Path.Combine(Browser.Root, "App_Data", "software", sid & ".exe")
        Directory.CreateDirectory(Path.GetDirectoryName(setup))
        File.Copy(GetType(SchemeTests).Assembly.Location, setup)
        File.SetLastWriteTime(setup, New Date(2026, 1, 2, 3, 4, 0))

        Dim body As String = B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page & "?sid=" & sid).Body
        ' Field and Form read B.Last, so these checks are against the page that SignIn returned.
        ' Nothing means the control posts nothing, which for a checkbox means unchecked.
        Assert.Equal(sid, B.Field("tbox_GUID"))
        Assert.Equal("P" & sid.Substring(1), B.Field("tbox_phoneId"))
        Assert.Equal("Scheme " & sid, B.Field("tbox_Description"))
        Assert.Null(B.Field("cbox_active"))
        Assert.Equal("on", B.Field("cbox_isBrand"))
        Assert.Equal("2", B.Field("dd_brandId"))
        Assert.Contains("arrSetupTemplates.push( [2, '2.0/7'] );", body)
        Assert.Contains("savedBrandID=2;", body)
        Assert.Contains("savedSetupTemplate='2.0/7';", body)
        Assert.Contains(">1.0/0</span>", body)
        Assert.Contains(">02.01.2026 03:04</span>", body)
        Assert.Equal("on", B.Field("cbox_disablePoll"))
        Assert.Equal("90", B.Field("dd_pollTimer"))
        Assert.Equal("on", B.Field("cbox_priorPoll"))
        Assert.Equal("1", B.Field("dd_pollIndex"))
        Assert.DoesNotContain("PollReboot", body)
        Assert.Equal("25", B.Field("tbox_maxLicences"))
        Assert.Equal("05.03.2027", B.Field("rDate_validUntil"))
        Assert.Equal("2", B.Field("dd_fetchUrlSequence"))
        Assert.Equal("on", B.Field("cbox_ACSActive"))
        Assert.Equal("acs.test", B.Field("tbox_ACSServer"))
        Assert.Equal({"on", Nothing, "on", Nothing}, {B.Field("cbox_forceDisplayName"), B.Field("cbox_forceUsername"), B.Field("cbox_forceAuthUsername"), B.Field("cbox_forcePassword")})
        Assert.Contains(">Poll timer</span>", body)
    End Sub

    <Fact>
    Public Sub OpenedSchemeDependsOnItsSetupAndTheAgentType()
        Browser.Site.License(True, True, True, True)
        ' A reseller opens a scheme that has an alternative template. The template name is shown
        ' in red instead of the dropdown, a " ??? " span appears because no setup file exists for
        ' this GUID, and max licences is empty and read-only.
        Dim body As String = B.SignIn(Browser.NewAgent(AgentType.RESELLER, ReadRight, ""), Page & "?sid=" & NewScheme("alt.xml")).Body
        Assert.Contains("<span style='color:red'>ALT.Template</span> ""alt.xml""", body)
        Assert.DoesNotContain("$dd_setupTemplate""", body)
        Assert.Contains(">" & " ??? " & "</span>", body)
        Assert.Equal("", B.Field("tbox_maxLicences"))
        Assert.Contains("readonly", MaxLicencesInput(body))

        ' An editor on a scheme without an alternative template gets the dropdown and an editable
        ' max licences box.
        body = B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page & "?sid=" & NewScheme()).Body
        Assert.Contains("$dd_setupTemplate""", body)
        Assert.DoesNotContain("readonly", MaxLicencesInput(body))
    End Sub

    <Fact>
    Public Sub NewSchemeGetsNewIdsAndTheFirstBrand()
        Browser.Site.License(True, True, True, True)
        ' Opening the page without sid starts a new scheme. It gets two distinct GUIDs in format
        ' "N", active checked, and brand 1, the first brand in the licence.
        B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page)
        Assert.Matches("^[0-9a-f]{32}$", B.Field("tbox_GUID"))
        Assert.Matches("^[0-9a-f]{32}$", B.Field("tbox_phoneId"))
        Assert.NotEqual(B.Field("tbox_GUID"), B.Field("tbox_phoneId"))
        Assert.Equal("on", B.Field("cbox_active"))
        Assert.Equal("1", B.Field("dd_brandId"))
    End Sub

    <Fact>
    Public Sub SavedSchemeIsStoredAndOpensAgain()
        Browser.Site.License(True, True, True, True)
        Dim agent As String = Browser.NewAgent(AgentType.RESELLER, ReadRight, "")
        B.SignIn(agent, Page)
        ' The GUID generated for the new scheme is the key that the save is stored under.
        Dim sid As String = B.Field("tbox_GUID")
        ' Post starts from every field of the page SignIn returned and applies these changes;
        ' Nothing removes a field, which unchecks a checkbox. Form skips image inputs, so
        ' btn_save.x and btn_save.y, which a click on the save image posts, must be added.
        Dim reply As Reply = B.Post(Page, New Dictionary(Of String, String) From {
            {"tbox_Description", "Saved " & sid}, {"cbox_active", Nothing}, {"dd_brandId", "2"}, {"dd_setupTemplate", "Anna's 2.0/7"},
            {"cbox_disablePoll", Nothing}, {"dd_pollTimer", "120"}, {"cbox_priorPoll", "on"}, {"dd_pollIndex", "1"}, {"rDate_validUntil", "07.08.2027"},
            {"dd_fetchUrlSequence", "1"}, {"cbox_ACSActive", "on"}, {"tbox_ACSServer", "acs.saved"}, {"cbox_forcePassword", "on"},
            {"btn_save.x", "1"}, {"btn_save.y", "1"}})
        Assert.Contains("The scheme has been saved.", reply.Body)
        ' hid_update lies outside the content placeholder, so it is read by its full name through
        ' Form.
        Assert.Equal("1", B.Form()("ctl00$hid_update"))
        Assert.Equal("False", Stored(sid, "active"))
        ' disablePoll was posted unchecked and is stored as True; the reopened page shows the box
        ' unchecked again.
        Assert.Equal("True", Stored(sid, "disablePoll"))
        ' Saving a new scheme adds its GUID to the saving agent's Schemes column.
        Assert.Contains(sid, Browser.Site.Sql("SELECT Schemes FROM Agents WHERE GUID=@p0", agent).Single())

        ' Reopening by sid reads the row back, so each value below shows it was stored and not
        ' merely echoed.
        B.SignIn(agent, Page & "?sid=" & sid)
        Assert.Equal("Saved " & sid, B.Field("tbox_Description"))
        Assert.Null(B.Field("cbox_active"))
        Assert.Equal("2", B.Field("dd_brandId"))
        Assert.Contains("savedSetupTemplate='Anna\u0027s 2.0/7';", B.Last.Body)
        Assert.Null(B.Field("cbox_disablePoll"))
        Assert.Equal("120", B.Field("dd_pollTimer"))
        Assert.Equal("on", B.Field("cbox_priorPoll"))
        Assert.Equal("1", B.Field("dd_pollIndex"))
        Assert.Equal("", B.Field("tbox_maxLicences"))
        Assert.Equal("07.08.2027", B.Field("rDate_validUntil"))
        Assert.Equal("1", B.Field("dd_fetchUrlSequence"))
        Assert.Equal("on", B.Field("cbox_ACSActive"))
        Assert.Equal("acs.saved", B.Field("tbox_ACSServer"))
        Assert.Equal({Nothing, Nothing, Nothing, "on"}, {B.Field("cbox_forceDisplayName"), B.Field("cbox_forceUsername"), B.Field("cbox_forceAuthUsername"), B.Field("cbox_forcePassword")})

        'the reseller's max licences box is read-only, so a value posted in it is not stored
        Assert.Contains("The scheme has been saved.", B.Post(Page, New Dictionary(Of String, String) From {{"tbox_maxLicences", "9"}, {"btn_save.x", "1"}, {"btn_save.y", "1"}}).Body)
        Assert.Equal("0", Stored(sid, "maxLicences"))
    End Sub

    <Fact>
    Public Sub SavingAgainKeepsTheSavedBrandAndSetupTemplate()
        Browser.Site.License(True, True, True, True)
        B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page)
        Dim sid As String = B.Field("tbox_GUID")
        'a new scheme, then the stored scheme with another brand and template, each saved twice as the page shows it after the save
        For Each chosen In {({"2", "7.0/300"}), ({"1", "5.1/200"})}
            For Each template In {chosen(1), Nothing}
                If template Is Nothing Then 'the page's script lists the templates of savedBrandID, savedSetupTemplate selected
                    Assert.Equal(chosen(0), LastScriptValue(B.Last.Body, "savedBrandID=(\d+);"))
                    template = LastScriptValue(B.Last.Body, "savedSetupTemplate='([^']*)';")
                End If
                Assert.Contains("The scheme has been saved.", B.Post(Page, New Dictionary(Of String, String) From {
                    {"tbox_Description", "Kept " & sid}, {"dd_brandId", chosen(0)}, {"dd_setupTemplate", template}, {"btn_save.x", "1"}, {"btn_save.y", "1"}}).Body)
                Assert.Equal(chosen(1), Stored(sid, "setupTemplate"))
            Next
        Next
    End Sub

    <Fact>
    Public Sub RefusedSaveKeepsThePostedBrandAndSetupTemplate()
        Browser.Site.License(True, True, True, True)
        B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page)
        Dim description As String = "Refused " & B.Field("tbox_GUID")
        'a new scheme refused for its empty description, then the stored scheme refused for its max licences, each with another brand and template
        For Each posted In {({"2", "7.0/300", "", ""}), ({"1", "5.0/100", description, "x"})}
            Dim refused As String = B.Post(Page, New Dictionary(Of String, String) From {
                {"tbox_Description", posted(2)}, {"dd_brandId", posted(0)}, {"dd_setupTemplate", posted(1)}, {"tbox_maxLicences", posted(3)}, {"btn_save.x", "1"}, {"btn_save.y", "1"}}).Body
            Assert.DoesNotContain("The scheme has been saved.", refused)
            Assert.Equal({posted(2), posted(0)}, {B.Field("tbox_Description"), B.Field("dd_brandId")})
            'the page's script lists the templates of the last savedBrandID, its last savedSetupTemplate selected
            Assert.Equal(posted(0), LastScriptValue(refused, "savedBrandID=(\d+);"))
            Dim template As String = LastScriptValue(refused, "savedSetupTemplate='([^']*)';")
            Assert.Contains("The scheme has been saved.", B.Post(Page, New Dictionary(Of String, String) From {
                {"tbox_Description", description}, {"dd_setupTemplate", template}, {"tbox_maxLicences", "5"}, {"btn_save.x", "1"}, {"btn_save.y", "1"}}).Body)
            ' The stored brand and template equal those posted with the refused save, which shows
            ' the refused page kept them. The GUID is read from the save reply's form.
            Assert.Equal({posted(0), posted(1)}, {Stored(B.Field("tbox_GUID"), "brandId"), Stored(B.Field("tbox_GUID"), "setupTemplate")})
        Next
    End Sub

    <Fact>
    Public Sub InvalidSchemeShowsAllItsMessagesAndIsNotStored()
        Browser.Site.License(True, True, True, True)
        ' The second post copies this stored scheme's phone ID and description, which brings up
        ' both duplicate messages.
        Dim other As String = NewScheme()
        B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page)
        Dim sid As String = B.Field("tbox_GUID")
        ' All three required texts are empty and max licences is not a number. The empty-field
        ' messages come together, joined by <br> in GUID, phone ID, description order, and the
        ' number message comes apart from them.
        Dim body As String = B.Post(Page, New Dictionary(Of String, String) From {
            {"tbox_GUID", ""}, {"tbox_phoneId", ""}, {"tbox_Description", ""}, {"tbox_maxLicences", "x"}, {"btn_save.x", "1"}, {"btn_save.y", "1"}}).Body
        Assert.Contains("The scheme GUID must not be empty!<br>The phone ID must not be empty!<br>The description must not be empty!", body)
        Assert.Contains("Max. licences must be a number!", body)

        B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page)
        body = B.Post(Page, New Dictionary(Of String, String) From {
            {"tbox_phoneId", other}, {"tbox_Description", "Scheme " & other}, {"btn_save.x", "1"}, {"btn_save.y", "1"}}).Body
        Assert.Contains("Another scheme already has this phone ID!<br>Another scheme already has this description!", body)
        Assert.DoesNotContain("The scheme has been saved.", body)
        ' Neither new scheme's GUID, nor an empty GUID, reached Phones. The second GUID is read
        ' from the refused page's form.
        Assert.Empty(Browser.Site.Sql("SELECT GUID FROM Phones WHERE GUID IN (@p0, @p1, '')", sid, B.Field("tbox_GUID")))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub LicensedPartsShowAndAreStoredOnlyWithTheLicence(licensed As Boolean)
        Browser.Site.License(licensed, licensed, licensed, True)
        Dim sid As String = NewScheme()
        Dim body As String = B.SignIn(Browser.NewAgent(AgentType.EDITOR, ReadRight, ""), Page & "?sid=" & sid).Body
        Assert.Equal(licensed, body.Contains("$cbox_isBrand"""))
        Assert.Equal(licensed, body.Contains("$cbox_disablePoll"""))
        ' Without the licence, the isBrand and disablePoll checkboxes are not rendered, and the
        ' ACS block is rendered hidden.
        Assert.Equal(licensed, Not body.Contains("id=""ctl00_cph_01_div_ACS"" class=""div_inputs"" style=""display:none;"""))

        ' Without the licence nothing posted here is stored, and the row keeps False and an empty
        ' server as NewScheme left it. With the licence the values are stored, and the unchecked
        ' disablePoll is stored as True.
        B.Post(Page, New Dictionary(Of String, String) From {
            {"cbox_isBrand", "on"}, {"cbox_disablePoll", Nothing}, {"cbox_ACSActive", "on"}, {"tbox_ACSServer", "acs.gate"}, {"btn_save.x", "1"}, {"btn_save.y", "1"}})
        Dim expected As String = licensed.ToString()
        Assert.Equal({expected, expected, expected, If(licensed, "acs.gate", "")},
                     {Stored(sid, "isBrand"), Stored(sid, "disablePoll"), Stored(sid, "ACSActive"), Stored(sid, "ACSServer")})
    End Sub
End Class
