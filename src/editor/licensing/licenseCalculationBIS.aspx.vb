' Lets a user pick a customer and a profile and then lists each month, from that pair's first
' recorded request up to the end of last month, with whether a calculation copy is stored for it.
' On Init the page checks the session and rights once and fills both combo boxes on the first
' request. The button click runs DoCalculation, which checks both choices and reads the earliest
' request date and the stored copies. It then writes one line per month into div_results.
Imports AutoprovConsts.v2
Imports AutoprovLibs.v2
Imports HelpersAutoprov
Imports HelpersAutoprov.v2
Imports HelpersObnorelPublic
Imports Telerik.Web.UI

Public Class editor_licensing_licenseCalculationBIS
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Table names are resolved once, when the class is first used, and then shared by all
    ''' requests.
    ''' </summary>
    Private Class DBTables
        Friend Shared requestCustomers As String = DB.GetTableName(AutoprovConsts.dbTables.IP_TEL_REQ_CUSTOMERS)
        Friend Shared requestHistory As String = DB.GetTableName(AutoprovConsts.dbTables.IP_TEL_REQ_HISTORY)
        Friend Shared requestCalculation As String = DB.GetTableName(AutoprovConsts.dbTables.IP_TEL_REQ_CALCULATION)
        Friend Shared requestCalculationHardcopy As String = DB.GetTableName(AutoprovConsts.dbTables.IP_TEL_REQ_CALCULATION_HARDCOPY)
        Friend Shared requestCalculationUpdates As String = DB.GetTableName(AutoprovConsts.dbTables.IP_TEL_REQ_CALCULATION_UPDATES)
        Friend Shared requestCalculationCancellations As String = DB.GetTableName(AutoprovConsts.dbTables.IP_TEL_REQ_CALCULATION_CANCELLATIONS)
    End Class

    ''' <summary>
    ''' Row shape for the hardcopy query in DoCalculation, which selects GUID, CalculationMonth and
    ''' a computed DataLength.
    ''' </summary>
    Public Class CalculationHardCopy
        Public Property GUID As String
        Public Property CalculationMonth As Date
        Public Property DataLength As Decimal
        Public Property Month As Integer
        Public Property Year As Integer
    End Class

    Protected vars As SessionVars

    Private pPageInitialized As Boolean = False
    Private pLicense As XLicense.Lic
    Private pIsWwwMyProvisioningSuperAdmin As Boolean = False

    Private pRightShow As Boolean = False
    Private pRightEdit As Boolean = False

    Private Sub _initPage()
        ' The flag is set before any other work, so a second call returns at once even if the
        ' first one redirected.
        If pPageInitialized Then Exit Sub

        pPageInitialized = True
        vars = CType(Session.Item("SessionVariables"), SessionVars)

        ' A missing session object or an empty agent GUID sends the user to the error page, and
        ' the one-argument Response.Redirect ends the request there.
        If vars Is Nothing OrElse vars.agent.GUID = "" Then
            Response.Redirect("../../editor/builder/error.aspx")
        End If

        pLicense = CType(Application.Item("Application_License"), XLicense.Lic)
        With vars.agent
            ' Each right needs both the license's licensing switch and the agent's page right;
            ' And, not AndAlso, means HasRight is called even when licensing is off.
            pRightShow = (pLicense.Licensing.Enabled And PageRights.HasRight(vars.agent, PageRightsAdmin.AdminLicensing_Show))
            pRightEdit = (pLicense.Licensing.Enabled And PageRights.HasRight(vars.agent, PageRightsAdmin.AdminLicensing_Edit))
            PageRights.HasPageRights(vars.agent, pRightShow, pRightEdit, "You are not allowed to see this page!")

            pIsWwwMyProvisioningSuperAdmin = Common.IsGlobalIpTelSuperAdmin(pLicense.customerGUID, .AgentType)
        End With
    End Sub

    Protected Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        _initPage()
        ' Both lists are filled only when the request is not a postback.
        If Not IsPostBack Then
            FillList(cmb_customers, SQL2.SELECT_FROM_TABLE(DBTables.requestCustomers, "GUID, Name", "Name", SQL2.OrderBY.ASC, "", 0))
            FillList(cmb_schemes, SQL2.SELECT_FROM_TABLE(DB.GetTableName(AutoprovConsts.dbTables.Phones), "GUID, Description", "Description", SQL2.OrderBY.ASC, "", 0))
        End If
    End Sub

    ' Each list is led by an empty entry, so that a choice has to be made.
    Private Shared Sub FillList(list As RadComboBox, rows As System.Data.DataTable)
        list.Items.Add(New RadComboBoxItem("", ""))
        For Each row As System.Data.DataRow In rows.Rows
            ' Column 1 (Name or Description) becomes the visible text and column 0 (GUID) the
            ' value, matching the column order of the two queries above.
            list.Items.Add(New RadComboBoxItem(row(1), row(0)))
        Next
    End Sub

    Protected Sub btn_get_Click(sender As Object, e As EventArgs) Handles btn_get.Click
        DoCalculation()
    End Sub

    Private Sub DoCalculation()
        div_results.Controls.Clear()
        ' The leading empty item has the value "", so leaving the box on that entry stops here
        ' with a dialog.
        Dim _customerGUID As String = cmb_customers.SelectedItem.Value
        If _customerGUID = "" Then
            Notification.DialogBox.ShowDialogBox("Select a customer first!", False, 5)
            Exit Sub
        End If

        Dim _schemeGUID As String = cmb_schemes.SelectedItem.Value
        If _schemeGUID = "" Then
            Notification.DialogBox.ShowDialogBox("Select a profile first!", False, 5)
            Exit Sub
        End If

        ' First find the first request.
        Dim _whereSpecific As String = String.Format("CustomerGUID='{0}' AND SchemeGUID='{1}' ORDER BY CreatedDate ASC LIMIT 1", _customerGUID, _schemeGUID)
        Dim _firstRequestDate As Date = SQL2.SELECT_SCALAR_FROM_TABLE(DBTables.requestHistory, "CreatedDate", _whereSpecific, GetType(Date))
        Dim _endOfLastMonth As Date

        ' Midnight on the first of the current month minus one second, so for any day in month M
        ' this is the last second of month M−1.
        _endOfLastMonth = New Date(Today.Year, Today.Month, 1).AddSeconds(-1)
        Dim _selectedCustomer As RadComboBoxItem = cmb_customers.SelectedItem
        Dim _selectedScheme As RadComboBoxItem = cmb_schemes.SelectedItem
        ' The code treats a date in year 1899 as no matching request and stops before anything is
        ' listed.
        If _firstRequestDate.Year = 1899 Then
            Notification.DialogBox.ShowDialogBox("No data found for this customer/profile combination!", False, 5)
            Exit Sub
        End If

        _whereSpecific = String.Format("CustomerGUID='{0}' AND SchemeGUID='{1}'", _customerGUID, _schemeGUID)


        ' LENGTH(PDF) returns only the stored size, so the PDF content itself is not loaded.
        Dim _fields As String = "GUID, CalculationMonth, LENGTH(PDF) AS DataLength"

        Dim _dt As System.Data.DataTable = SQL2.SELECT_FROM_TABLE(DBTables.requestCalculationHardcopy, _fields, "", SQL2.OrderBY.ASC, _whereSpecific, 0)
        Dim _lst As List(Of CalculationHardCopy) = Data.DataTableToList(Of CalculationHardCopy)(_dt)
        Dim _packages As List(Of AutoprovLibs.v2.Structures.LicensePricing) = Queries2.Licensing.GetLicensePricing(_schemeGUID)

        Dim _month As Date = _firstRequestDate ' Always start from the beginning, regardless status
        ' Example: a first request in mid-January and today in April give lines for January,
        ' February and March; a first request in the current month gives no lines. _month keeps
        ' the day of the first request, and AddMonths clamps it (31 becomes 28 or 29 in February
        ' and stays so).
        While _month < _endOfLastMonth

            ' Copies are matched by year and month only, the day is ignored, and Find returns the
            ' first match or Nothing.
            Dim _hardcopy As CalculationHardCopy = _lst.Find(Function(x) x.CalculationMonth.Year = _month.Year And x.CalculationMonth.Month = _month.Month)
            ' Each line shows the month as two-digit month, dot, four-digit year, followed by the
            ' copy GUID and byte size, or "no copy stored".
            div_results.Controls.Add(New LiteralControl(String.Format("<div>{0:MM.yyyy}: {1}</div>", _month,
                If(_hardcopy Is Nothing, "no copy stored", String.Format("copy {0} ({1} bytes)", _hardcopy.GUID, _hardcopy.DataLength)))))

            _month = _month.AddMonths(1)
        End While
    End Sub
End Class
