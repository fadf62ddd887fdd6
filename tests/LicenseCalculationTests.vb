Imports System.Text.RegularExpressions
Imports HelpersObnorelPublic.Enums

'The jobs of ~/editor/licensing/licenseCalculationBIS.aspx, run through the page on the site.
Public Class LicenseCalculationTests
    ''' <summary>
    ''' Every request below targets this page path.
    ''' </summary>
    Private Const Page As String = "/editor/licensing/licenseCalculationBIS.aspx"
    ''' <summary>
    ''' Admin rights as names separated by semicolons, the form the sign-in splits and parses into
    ''' its admin rights list.
    ''' </summary>
    Private Const AdminRights As String = "AdminLicensing_Show;AdminLicensing_Edit"
    ''' <summary>
    ''' xUnit builds a new class instance for each Fact, so each test starts with its own Browser.
    ''' </summary>
    Private ReadOnly B As New Browser

    'a customer and a profile, both in the lists
    Private Shared Function NewPair() As String()
        ' The first GUID is the customer and the second the profile. The profile row uses its GUID
        ' as phoneId too, and the option texts asserted later are built from these GUIDs.
        Dim pair() As String = {Browser.NewGuid(), Browser.NewGuid()}
        Browser.Site.Sql("INSERT INTO IP_TEL_REQ_CUSTOMERS VALUES (@p0, @p1)", pair(0), "Customer " & pair(0))
        Browser.Site.Sql("INSERT INTO Phones (GUID, phoneId, Description) VALUES (@p0, @p0, @p1)", pair(1), "Profile " & pair(1))
        Return pair
    End Function

    Private Function Calculate(customer As String, profile As String) As String
        ' Posts both list choices together with the calculate button, as its value, and returns
        ' the reply body.
        Return B.Post(Page, New Dictionary(Of String, String) From {{"cmb_customers", customer}, {"cmb_schemes", profile}, {"btn_get", "Abrechnung"}}).Body
    End Function

    Private Shared Function MonthLines(body As String) As String()
        ' Collects the text of each div that starts with two digits, a dot, four digits, a colon
        ' and a space. These are the month lines, in page order.
        Return Regex.Matches(body, "<div>(\d\d\.\d{4}: [^<]*)</div>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub NotSignedInIsRedirectedToTheErrorPage()
        ' Without a sign-in, the page answers with a redirect to the error page.
        Dim reply As Reply = B.Get(Page)
        Assert.Equal(302, reply.Status)
        Assert.Equal("/editor/builder/error.aspx", reply.Location)
    End Sub

    <Fact>
    Public Sub LicenceWithoutLicensingOrAgentWithoutRightsIsRefused()
        ' A licence differing only in its fourth flag refuses even an agent holding both admin
        ' rights.
        Browser.Site.License(True, True, True, False)
        Assert.Equal("You are not allowed to see this page!", B.SignIn(Browser.NewAgent(AgentType.ADMIN, "", AdminRights), Page).Body)

        ' With that flag set, an agent without the admin rights is refused with the same text.
        Browser.Site.License(True, True, True, True)
        Assert.Equal("You are not allowed to see this page!", B.SignIn(Browser.NewAgent(AgentType.ADMIN, "", ""), Page).Body)
    End Sub

    <Fact>
    Public Sub AllowedAgentSeesBothListsFilled()
        Browser.Site.License(True, True, True, True)
        Dim pair() As String = NewPair()
        Dim body As String = B.SignIn(Browser.NewAgent(AgentType.ADMIN, "", AdminRights), Page).Body
        ' Each list starts with an option with an empty value before the customers or profiles.
        Assert.Matches("id=""ctl00_cph_01_cmb_customers""><option value=""""[^>]*></option>", body)
        Assert.Contains(String.Format("<option value=""{0}"">Customer {0}</option>", pair(0)), body)
        Assert.Matches("id=""ctl00_cph_01_cmb_schemes""><option value=""""[^>]*></option>", body)
        Assert.Contains(String.Format("<option value=""{0}"">Profile {0}</option>", pair(1)), body)
    End Sub

    <Fact>
    Public Sub CalculationStopsAtAnEmptyEntryOrAPairWithoutHistory()
        Browser.Site.License(True, True, True, True)
        Dim pair() As String = NewPair()
        B.SignIn(Browser.NewAgent(AgentType.ADMIN, "", AdminRights), Page)
        ' The customer is checked before the profile, and a pair with no request history gets its
        ' own message.
        Assert.Contains("Select a customer first!", Calculate("", pair(1)))
        Assert.Contains("Select a profile first!", Calculate(pair(0), ""))
        Assert.Contains("No data found for this customer/profile combination!", Calculate(pair(0), pair(1)))
    End Sub

    <Fact>
    Public Sub MonthsFromTheFirstRequestToTheLastCompletedMonthShowTheirCopies()
        Browser.Site.License(True, True, True, True)
        Dim pair() As String = NewPair()
        Dim other() As String = NewPair()
        Dim thisMonth As New Date(Today.Year, Today.Month, 1)
        ' The loop walks back from two months ago to a 31-day month, so day 31 can be built below.
        ' At most one extra step is needed, since every 30-day month and February follow a 31-day
        ' month, so first lies two or three months back.
        Dim first As Date = thisMonth.AddMonths(-2)
        While Date.DaysInMonth(first.Year, first.Month) <> 31
            first = first.AddMonths(-1)
        End While
        ' Day 31 at 10:00 lets the row five days later fall in the following month.
        first = New Date(first.Year, first.Month, 31, 10, 0, 0)
        ' The pair has requests at first and five days after it, and the other profile has one
        ' three months before first. The pair's earliest request, first, starts the month range.
        Browser.Site.Sql("INSERT INTO IP_TEL_REQ_HISTORY VALUES (@p0, @p1, @p2), (@p0, @p1, @p3), (@p0, @p4, @p5)", pair(0), pair(1), first.AddDays(5), first, other(1), first.AddMonths(-3))
        Dim copy As String = Browser.NewGuid()
        ' The pair's copy is dated the 15th of the month after first and holds 3 bytes. The other
        ' profile's copy must not appear.
        Browser.Site.Sql("INSERT INTO IP_TEL_REQ_CALCULATION_HARDCOPY VALUES (@p0, @p1, @p2, @p3, @p4), (@p5, @p1, @p6, @p7, @p4)",
                         copy, pair(0), pair(1), New Date(first.Year, first.Month, 15).AddMonths(1), New Byte() {1, 2, 3}, Browser.NewGuid(), other(1), first)
        B.SignIn(Browser.NewAgent(AgentType.ADMIN, "", AdminRights), Page)

        Dim expected As New List(Of String)
        Dim month As Date = first
        ' Months run from first's month up to, but not including, the current month, giving two or
        ' three lines.
        While month < thisMonth
            ' Comparing only Month is enough because the range spans at most three months.
            expected.Add(month.ToString("MM.yyyy") & ": " & If(month.Month = first.AddMonths(1).Month, "copy " & copy & " (3 bytes)", "no copy stored"))
            month = month.AddMonths(1)
        End While
        Assert.Equal(expected.ToArray(), MonthLines(Calculate(pair(0), pair(1))))

        Dim recent() As String = NewPair()
        ' A pair whose only request falls in the current month has no completed month yet.
        Browser.Site.Sql("INSERT INTO IP_TEL_REQ_HISTORY VALUES (@p0, @p1, @p2)", recent(0), recent(1), thisMonth)
        B.SignIn(Browser.NewAgent(AgentType.ADMIN, "", AdminRights), Page)
        Dim body As String = Calculate(recent(0), recent(1))
        ' It shows no month lines but is not reported as having no data.
        Assert.Empty(MonthLines(body))
        Assert.DoesNotContain("No data found", body)
    End Sub
End Class
