Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class editor_phone_params_scheme
    Inherits System.Web.UI.Page

    'page session variables
    Protected vars As SessionVars

    'page variables
    Private pInitPage As Boolean
    Private pLicense As HelpersAutoprov.XLicense.Lic
    Private gScheme As AutoprovLibs.v2.Structures.DB.Scheme
    Private pEnableACSProvisioning As Boolean

    'Labels
    Private pa_emptySchemeGUID As String
    Private pa_emptyPhoneID As String
    Private pa_emptyDescription As String
    Private pa_invalidMaxLicences As String
    Private pa_existingDescription As String
    Private pa_existingPhoneId As String
    'text
    Private pt_saving As String
    Private pt_savedOK As String
    Private pt_savedNOK As String

    'COMMON PAGE EVENTS
    Protected Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        'retrieve the session state vars
        Try
            ' If the session item holds something other than SessionVars, the cast throws, the
            ' empty Catch swallows it and vars stays Nothing, so the check below sends the request
            ' to the error page.
            vars = DirectCast(Session("SessionVariables"), SessionVars)
        Catch
        End Try

        'if session vars are not set redirect to error page
        If vars Is Nothing OrElse vars.agent.GUID = "" Then Response.Redirect("../../editor/builder/error.aspx")

        'logged in so check if user is allowed to view this page
        HelpersObnorelPublic.PageRights.HasPageRights(vars.agent, ePages.EDITOR_BUILDER_TABLES_PHONE_PARAMS_SCHEME, accessLevels.READ_ONLY, "You are not allowed to see this page!")

        'can be changed by master page
        If Not IsPostBack Then tbox_GUID.Text = Request.QueryString("sid") Else tbox_GUID.Text = Request.Form(tbox_GUID.UniqueID)
        ' Posted data is not yet applied to controls during Init, so on a postback the GUID is
        ' read straight from Request.Form, and on the first request it comes from the sid query
        ' value. LoadValues treats a scheme with an empty GUID as a new one.
        gScheme = AutoprovLibs.v2.Queries.Scheme.GetScheme(GUID:=tbox_GUID.Text)

        ' The licence comes from application state. LoadJs, LoadObjects, LoadValues and
        ' btn_save_Click all read its brands and flags, so it must be set before the Load calls
        ' below.
        pLicense = Application.Item("Application_License")
        ' The load order below matters. LoadLabels comes first because LoadJs embeds pt_saving,
        ' and LoadObjects fills the dropdowns that LoadValues then selects in.
        pEnableACSProvisioning = HelpersAutoprov.XLicense.ModuleIsenabled(pLicense, HelpersAutoprov.XLicense.Enums.Modules.ACS_Provisioning)

        'load labels
        LoadLabels()

        'load js
        LoadJs()

        'load css
        LoadCss()

        'load objects
        LoadObjects()

        'load values
        LoadValues()
    End Sub
    ''' <summary>
    ''' Writes vars back under the key Page_Init read it from. Changes made during the request, such
    ''' as a scheme added to a reseller's list in btn_save_Click, are kept this way.
    ''' </summary>
    Protected Sub Page_Unload(sender As Object, e As System.EventArgs) Handles Me.Unload
        'save session variables
        If Not vars Is Nothing Then Session.Item("SessionVariables") = vars
    End Sub

    'COMMON PAGE PROCEDURES
    Private Sub LoadLabels()
        ' General texts come from the resource manager for the user's language. The page's own
        ' texts come from the named resource file, with an empty string passed as the default for
        ' every lookup.
        Dim rm As System.Resources.ResourceManager
        Dim resourceFile As String = "editor_builder_phone_params_scheme"
        Dim defaultString As String = ""

        'get resource manager based on user's language
        rm = HelpersObnorelPublic.Resources.GetResourceManager(vars.Language)

        'general page labels
        pt_saving = HelpersObnorelPublic.Resources.GetGeneralString(rm, HelpersObnorelPublic.Resources.GeneralStrings.pt_saving, "", False)
        ' pt_savedOK and pt_savedNOK are used only by btn_save_Click, which shows them after a
        ' save.
        pt_savedOK = HelpersObnorelPublic.Resources.GetGeneralString(rm, HelpersObnorelPublic.Resources.GeneralStrings.pt_savedOK, "", False)
        pt_savedNOK = HelpersObnorelPublic.Resources.GetGeneralString(rm, HelpersObnorelPublic.Resources.GeneralStrings.pt_savedNOK, "", False)

        'control labels
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_GUID)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_phoneId)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_Description)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_active)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_isBrand)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_brandId)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_setupTemplate)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_compiledVersion)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_compiledOn)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_disablePoll)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_pollTimer)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_priorPoll)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_pollIndex)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_ACSActive)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_ACSServer)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_maxLicences)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_validUntil)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, False, Me.lbl_fetchUrlSequence)
        'CheckBoxes
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, True, Me.cbox_forceDisplayName)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, True, Me.cbox_forceUsername)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, True, Me.cbox_forceAuthUsername)
        HelpersObnorelPublic.Resources.GetControlString(rm, resourceFile, defaultString, True, Me.cbox_forcePassword)

        'app messages
        pa_emptySchemeGUID = HelpersObnorelPublic.Resources.GetString(rm, resourceFile, defaultString, 21, False)
        ' The validation messages are fetched by their numbered entries, 21 to 26, in the page's
        ' resource file. btn_save_Click collects them into its error list.
        pa_emptyPhoneID = HelpersObnorelPublic.Resources.GetString(rm, resourceFile, defaultString, 22, False)
        pa_emptyDescription = HelpersObnorelPublic.Resources.GetString(rm, resourceFile, defaultString, 23, False)
        pa_invalidMaxLicences = HelpersObnorelPublic.Resources.GetString(rm, resourceFile, defaultString, 24, False)
        pa_existingDescription = HelpersObnorelPublic.Resources.GetString(rm, resourceFile, defaultString, 25, False)
        pa_existingPhoneId = HelpersObnorelPublic.Resources.GetString(rm, resourceFile, defaultString, 26, False)
    End Sub
    Private Sub LoadCss()
        ' Styles the text box inside the validUntil date picker, reached through the RadPicker,
        ' RadInput and riTextBox classes it renders.
        Dim script As New StringBuilder

        script.Append(".RadPicker .RadInput .riTextBox {")
        script.Append("    color: black;")
        script.Append("    border: solid 1px gray;")
        script.Append("    background: #d4dbe3;")
        script.Append("    font-size:11px;")
        script.Append("    padding:3px 2px 3px 2px;")
        script.Append("    -webkit-border-radius: 3px;")
        script.Append("    -moz-border-radius: 3px;")
        script.Append("    border-radius: 3px;")
        script.Append("}")
        HelpersObnorelPublic.Styles.RegisterStyleBlock(script, "cssRadDatePicker")
    End Sub
    Private Sub LoadJs()
        Dim script As New StringBuilder
        Dim crlf As String = Environment.NewLine

        ' These globals hold the scheme's stored brand and template. LoadSetupTemplate's ready
        ' handler sets them, and setSetupTemplates uses them to restore the stored choice.
        script.Append(crlf & "var savedBrandID = 0;")
        script.Append(crlf & "var savedSetupTemplate = '';")
        script.Append(crlf & "var arrSetupTemplates = new Array();")
        Dim st As Structures.SetupTemplate
        ' Adds one entry per setup template of the licensed brands, as brand id plus
        ' 'version/build'. A template with brand 3, version 5 and build 12 becomes [3, '5/12'],
        ' and '5/12' is both the option text and the value posted as the setup template.
        For Each st In Queries2.Schemes.GetSetupTemplates(pLicense.Brands)
            script.AppendFormat(crlf & "arrSetupTemplates.push( [{0}, '{1}/{2}'] );", _
                                st.BrandID, st.Version, st.Build)
        Next
        ' Rebuilds the template dropdown from scratch: an empty first option, then only the
        ' templates of brand_id. For the stored brand, the stored template replaces
        ' selected_value, so switching to another brand and back reselects it.
        script.Append(crlf & "function setSetupTemplates(brand_id, selected_value){")
        script.Append(crlf & "    var dd_setupTemplate = $('.dd_setup_template');")
        script.Append(crlf & "    dd_setupTemplate.find('option').remove();")
        script.Append(crlf & "    dd_setupTemplate.append($('<option/>'));")
        script.Append(crlf & "    for (var i=0; i<arrSetupTemplates.length; i++) {")
        script.Append(crlf & "        if (parseInt(arrSetupTemplates[i][0])==parseInt(brand_id)) {")
        script.Append(crlf & "            if (parseInt(brand_id)==savedBrandID) selected_value=savedSetupTemplate;")
        script.Append(crlf & "            var opt = $('<option/>').val(arrSetupTemplates[i][1]).html(arrSetupTemplates[i][1]);")
        script.Append(crlf & "            if (selected_value==arrSetupTemplates[i][1]) opt.attr('selected', 'selected');")
        script.Append(crlf & "            dd_setupTemplate.append( opt );")
        script.Append(crlf & "        }")
        script.Append(crlf & "    }")
        script.Append(crlf & "}")
        'register document ready handlers for the brand dropdown and the save button
        script.Append(crlf & "$(function(){")
        ' Changing the brand rebuilds the template list with nothing preselected, unless the
        ' chosen brand is the stored one.
        script.AppendFormat(crlf & "  $('#{0}').change(function(){{", dd_brandId.ClientID)
        script.Append(crlf & "            setSetupTemplates( $(this).val(), '' );")
        script.Append(crlf & "        });")
        script.AppendFormat(crlf & "  $('#{0}').click(function(){{", btn_save.ClientID)
        ' Clicking save shows the loading indicator with the localized saving text while the
        ' postback runs.
        script.AppendFormat(crlf & "      akLoadingShow('{0}');", pt_saving)
        script.Append(crlf & "        });")
        script.Append(crlf & "});")


        'register script
        ScriptManager.RegisterClientScriptBlock(Page, Page.GetType(), "js_editor_phone_params_scheme", script.ToString, True)
    End Sub
    Private Sub LoadObjects()
        ' Agent types ordered below RESELLER count as editors here. btn_save_Click uses the
        ' complementary test, RESELLER or above, to keep the stored licence count.
        Dim isEditor As Boolean = vars.agent.AgentType < HelpersObnorelPublic.Enums.AgentType.RESELLER

        'Branding Tools
        div_isBrand.Visible = pLicense.enableBranding

        'Manual Poll
        div_disablePoll.Visible = pLicense.allowDisablePolling

        ' The branding and manual-poll sections above are not rendered at all when unlicensed, but
        ' the ACS section is rendered and hidden. btn_save_Click ignores the ACS fields when the
        ' module is off.
        If Not pEnableACSProvisioning Then div_ACS.Style.Add("display", "none")

        ' The Polls enum becomes a Name/Value list, and IsDefaultPoll filters it before binding.
        Dim Polls As List(Of HelpersObnorelPublic.Structures.Enumm) = HelpersObnorelPublic.Converts.EnumToGeneric(GetType(AutoprovConsts.Polls), True)
        With Me.dd_pollIndex
            .DataSource = Polls.FindAll(AddressOf IsDefaultPoll) 'all polls but PollReboot
            .DataTextField = "Name"
            .DataValueField = "Value"
            .DataBind()
        End With

        Dim B As HelpersAutoprov.XLicense.LicBrand
        With Me.dd_brandId
            ' Only brands accepted by IsEnabledBrand are listed, with the brand id as item value.
            ' LoadValues selects by that value, and btn_save_Click reads it back with CInt.
            For Each B In pLicense.Brands.FindAll(AddressOf IsEnabledBrand)
                .Items.Add(New ListItem(B.BrandName, B.BrandID))
            Next
        End With


        'add css class dd_setup_template to the dropdown
        With Me.dd_setupTemplate
            ' The client script finds this dropdown by this class, not by id, so renaming it
            ' breaks the template list.
            .CssClass = "dd_setup_template"
        End With


        'Fetch URL Sequence

        Dim fetchUrlSequences As List(Of HelpersObnorelPublic.Structures.Enumm) = HelpersObnorelPublic.Converts.EnumToGeneric(GetType(AutoprovConsts.fetchUrlSequence), True)
        With Me.dd_fetchUrlSequence
            .DataSource = fetchUrlSequences
            .DataTextField = "Name"
            .DataValueField = "Value"
            .DataBind()
        End With

        'Poll timers
        Dim timers() As Integer = New Integer() {10, 12, 15, 20, 25, 30, 40, 45, 50, 60, 90, 120, 180, 240, 300, 360, 420, 480, 540, 600}
        ' Each timer shows as the number with a trailing double quote and posts the bare number:
        ' 90 gives the text 90" and the value 90.
        For Each itm As Integer In timers
            Me.dd_pollTimer.Items.Add(New ListItem(String.Format("{0}""", itm), itm))
        Next

        'images for actions
        With btn_save
            .ImageUrl = Consts.URLs.Images.Icons.x48.save
        End With

        'deactivate 
        With tbox_GUID
            .Columns = 34
            .ReadOnly = True
            .CssClass = "tBoxDisabled"
        End With

        'set control properties for phone ID
        With tbox_phoneId
            .Columns = 34
            ' MaxLength 32 fits the NewGUID(32) value that LoadValues generates as a new scheme's
            ' phone id. The field is read-only in the browser.
            .MaxLength = 32
            .ReadOnly = True
            .CssClass = "tBoxDisabled"
        End With

        'set control properties for description
        With tbox_Description
            .Columns = 60
            .MaxLength = 255
            Helpers.Scripts.RegisterInputFilterAJAX(.ClientID, Helpers.Scripts.InputFilterType.AK_IP_PORT)
        End With

        'set control properties for ACS Server
        With tbox_ACSServer
            .Columns = 60
            .MaxLength = 255
        End With

        'set control properties for maxLicences
        With tbox_maxLicences
            .Columns = 4
            ' Six characters allow counts up to 999999. Only editors get the digits-only filter;
            ' for resellers the field is read-only, and btn_save_Click replaces whatever is posted
            ' with the stored count.
            .MaxLength = 6
            'editor can edit but reseller can't
            If isEditor Then
                Helpers.Scripts.RegisterInputFilterAJAX(.ClientID, Helpers.Scripts.InputFilterType.NUM_ONLY)
            Else
                .ReadOnly = True
                .CssClass = "tBoxDisabled"
            End If
        End With

        'set control properties for validUntil
        With rDate_validUntil
            .RegisterWithScriptManager = True
            .Width = Unit.Pixel(90)
            ' Entry and display share the day.month.four-digit-year format with dots.
            .DateInput.DateFormat = "dd.MM.yyyy"
            .DateInput.DisplayDateFormat = "dd.MM.yyyy"
        End With
    End Sub
    ''' <summary>
    ''' Runs from Page_Init on every request and again after a successful save, copying gScheme into
    ''' the controls. On a postback, the controls that load posted data then overwrite these values,
    ''' so the form shows what was posted.
    ''' </summary>
    Private Sub LoadValues()
        ' An empty GUID marks a new scheme, which starts active, takes isBrand from the agent's
        ' Brands value and gets the first licensed brand. Indexing pLicense.Brands throws if the
        ' licence lists no brands.
        If gScheme.GUID = "" Then
            ' An unsaved scheme gets a new GUID on every request, so btn_save_Click saves the GUID
            ' posted from the form, not this one.
            gScheme.GUID = HelpersObnorelPublic.Common.NewGUID(32)
            gScheme.phoneId = HelpersObnorelPublic.Common.NewGUID(32)
            gScheme.active = True
            gScheme.isBrand = vars.Brands
            gScheme.brandId = pLicense.Brands(0).BrandID
        Else
            ' These shared BrandSetups settings must be set before getBuildVersionNumber, whose
            ' results are then read from BuildInfo and BuildDate. Missing version info shows as
            ' question marks.
            Helpers.BrandSetups.NoVersionInfoText = " ??? "
            Helpers.BrandSetups.VersionInfoFormat = "{0}/{1}"
            Helpers.BrandSetups.getBuildVersionNumber(vars.sys_softwareFolderPath, gScheme.GUID, True)
            val_compiledVersion.Text = Helpers.BrandSetups.BuildInfo
            val_compiledOn.Text = HelpersObnorelPublic.Common.FormatDate(Helpers.BrandSetups.BuildDate, True)

        End If

        LoadSetupTemplate()
        tbox_GUID.Text = gScheme.GUID
        tbox_Description.Text = gScheme.Description
        cbox_active.Checked = gScheme.active
        cbox_isBrand.Checked = gScheme.isBrand
        tbox_phoneId.Text = gScheme.phoneId
        ' The checkbox shows the inverse of the stored flag, so checked means polling is on.
        ' btn_save_Click inverts it back: checked saves disablePoll 0, unchecked saves 1.
        cbox_disablePoll.Checked = Not gScheme.disablePoll
        HelpersObnorelPublic.Controls.SetSelectedItem(Me.dd_pollTimer, gScheme.pollTimer)
        cbox_priorPoll.Checked = gScheme.priorPoll
        HelpersObnorelPublic.Controls.SetSelectedItem(Me.dd_pollIndex, gScheme.pollIndex)
        HelpersObnorelPublic.Controls.SetSelectedItem(Me.dd_brandId, gScheme.brandId)
        HelpersObnorelPublic.Controls.SetSelectedItem(Me.dd_fetchUrlSequence, gScheme.fetchUrlSequence)
        cbox_ACSActive.Checked = gScheme.ACSActive
        tbox_ACSServer.Text = gScheme.ACSServer
        ' A count of zero or below shows an empty field, and btn_save_Click turns an empty field
        ' back into 0.
        tbox_maxLicences.Text = IIf(gScheme.maxLicences > 0, gScheme.maxLicences, "")
        ' A year of 1899 or earlier means no date. btn_save_Click saves a year-1899 default when
        ' no date is selected.
        If gScheme.validUntil.Year > 1899 Then rDate_validUntil.SelectedDate = gScheme.validUntil
        cbox_forceDisplayName.Checked = gScheme.forceDisplayName
        cbox_forceUsername.Checked = gScheme.forceUsername
        cbox_forceAuthUsername.Checked = gScheme.forceAuthUsername
        cbox_forcePassword.Checked = gScheme.forcePassword

    End Sub
    ''' <summary>
    ''' With an alternative template, the dropdown is hidden and the alternative is shown in red
    ''' instead. Otherwise a ready handler stores the scheme's brand and template in the page's
    ''' globals and fills the dropdown from them.
    ''' </summary>
    Private Sub LoadSetupTemplate()
        If gScheme.HasAlternativeSetupTemplate Then
            dd_setupTemplate.Visible = False
            val_altSetupTemplate.Text = String.Format("<span style='color:red'>ALT.Template</span> ""{0}""", gScheme.AlternativeSetupTemplate)
        Else
            val_altSetupTemplate.Visible = False
            Dim script As New StringBuilder
            Dim crlf As String = Environment.NewLine
            script.Append(crlf & "$(function(){")
            script.AppendFormat(crlf & "  savedBrandID={0};", gScheme.brandId)
            ' JavaScriptStringEncode stops quotes or backslashes in the template from ending the
            ' single-quoted literal.
            script.AppendFormat(crlf & "  savedSetupTemplate='{0}';", HttpUtility.JavaScriptStringEncode(gScheme.setupTemplate))
            script.Append(crlf & "        setSetupTemplates(savedBrandID, savedSetupTemplate)")
            ' The key joins brand id and template, so brand 3 with '5/12' gives '35/12'. A second
            ' registration with the same key in one request is dropped, so after a failed save
            ' with unchanged values only one block runs. With changed values both run, in order,
            ' and the later one's globals win.
            script.Append(crlf & "});")
            'keyed by the values, so that the values loaded again or posted in a save are registered too
            ScriptManager.RegisterClientScriptBlock(Page, Page.GetType(), gScheme.brandId & gScheme.setupTemplate, script.ToString, True)

        End If
    End Sub
    ''' <summary>
    ''' Reads the posted values and collects validation messages in _arrErr. It saves only when the
    ''' list stays empty, then either reloads the saved scheme or shows all messages in one dialog.
    ''' </summary>
    Private Sub btn_save_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btn_save.Click
        Dim _arrErr As New ArrayList
        'get the posted values
        Dim schemeGUID As String = Request.Form(tbox_GUID.UniqueID)
        ' Values are read from Request.Form because the template options exist only on the client.
        ' A new scheme's GUID is also regenerated by Page_Init on each request, so the posted GUID
        ' is the one the user saw.
        Dim setup_template As String = Request.Form(dd_setupTemplate.UniqueID)
        Dim description As String = Request.Form(tbox_Description.UniqueID)
        Dim phoneId As String = Request.Form(tbox_phoneId.UniqueID)
        Dim active As Integer = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_active)
        Dim priorPoll As Integer = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_priorPoll)
        Dim pollIndex As AutoprovConsts.Polls = CInt(Request.Form(dd_pollIndex.UniqueID))
        Dim brand_id As Integer = CInt(Request.Form(dd_brandId.UniqueID))
        Dim forceDisplayName As Integer = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_forceDisplayName)
        Dim forceUsername As Integer = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_forceUsername)
        Dim forceAuthUsername As Integer = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_forceAuthUsername)
        Dim forcePassword As Integer = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_forcePassword)
        Dim fetchUrlSequence As Integer = CInt(Request.Form(dd_fetchUrlSequence.UniqueID))
        Dim pollTimer As Integer = CInt(Request.Form(dd_pollTimer.UniqueID))
        Dim maxLicences As Integer = 0
        ' An empty field means 0. Text that is not an integer adds the message, and TryParse
        ' leaves 0.
        If Request.Form(tbox_maxLicences.UniqueID) <> "" AndAlso Not Integer.TryParse(Request.Form(tbox_maxLicences.UniqueID), maxLicences) Then _
           _arrErr.Add(pa_invalidMaxLicences)
        ' Negative input is clamped, so -5 becomes 0.
        maxLicences = Math.Max(0, maxLicences)
        'a reseller can't edit the max licences, so the stored value stays
        If vars.agent.AgentType >= HelpersObnorelPublic.Enums.AgentType.RESELLER Then maxLicences = gScheme.maxLicences
        Dim disablePoll As Integer = 0
        'maybe disablePoll was not in the form, if user has not license for disablePoll 
        If pLicense.allowDisablePolling Then
            ' Inverse of the checkbox, as in LoadValues: checked saves 0 and unchecked saves 1.
            ' Without the licence the value stays 0.
            disablePoll = IIf(HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_disablePoll) <> 0, 0, 1)
        End If

        Dim enableACS As Integer = 0
        Dim serverACS As String = ""
        ' Without the ACS module, ACS is saved as off with an empty server, whatever was posted.
        If pEnableACSProvisioning Then
            enableACS = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_ACSActive)
            serverACS = Request.Form(tbox_ACSServer.UniqueID)
        End If

        ' The year-1899 default stands for no date, matching the check in LoadValues.
        Dim validUntil As DateTime = New DateTime(1899, 12, 31)

        If schemeGUID = "" Then _arrErr.Add(pa_emptySchemeGUID)
        If phoneId = "" Then _arrErr.Add(pa_emptyPhoneID)
        If description = "" Then _arrErr.Add(pa_emptyDescription)
        'we don't care about setup_template and brandID iF user does not have any license for them
        'setupTemplate values are determined through the setupTemplates brandID

        Try
            ' With no date selected, SelectedDate is empty and reading it as a DateTime throws.
            ' The empty Catch then keeps the default.
            validUntil = rDate_validUntil.SelectedDate
        Catch
        End Try

        ' These uniqueness checks run after the required-field checks, so their messages follow
        ' those in the dialog. The scheme's own GUID is passed along with each value.
        If Queries2.Common.ExistingValue(schemeGUID, AutoprovConsts.dbTables.Phones, "phoneId", phoneId, GetType(String)) Then
            _arrErr.Add(pa_existingPhoneId)
        End If
        If Queries2.Common.ExistingValue(schemeGUID, AutoprovConsts.dbTables.Phones, "Description", description, GetType(String)) Then
            _arrErr.Add(pa_existingDescription)
        End If

        'and finally if all is OK. we save them
        Dim isBrand As Integer = 0
        ' Without branding in the licence, the checkbox is not rendered and isBrand stays 0.
        If pLicense.enableBranding Then isBrand = HelpersObnorelPublic.Controls.GetCheckBoxValue(cbox_isBrand)

        ' A failed save adds pt_savedNOK to the list, so it is reported through the same error
        ' dialog below.
        If _arrErr.Count = 0 Then
            'save phone (rest of phone params will be saved on schemes)
            If Not Queries2.Schemes.Save(schemeGUID, description, active, isBrand, phoneId, disablePoll, pollTimer, priorPoll, pollIndex, brand_id, setup_template, enableACS, serverACS, maxLicences, validUntil, _
                                         forceDisplayName, forceUsername, forceAuthUsername, forcePassword, CType(fetchUrlSequence, AutoprovConsts.fetchUrlSequence), 0, False) Then
                _arrErr.Add(pt_savedNOK)

            Else 'must update scheme list in vars
                ' Only a reseller's own list is extended, and the Contains check adds each scheme
                ' once. Page_Unload keeps the list in vars, and the stored list is written as the
                ' GUIDs joined by semicolons.
                If vars.agent.AgentType = HelpersObnorelPublic.Enums.AgentType.RESELLER AndAlso Not vars.agent.Schemes.Contains(schemeGUID) Then
                    vars.agent.Schemes.Add(schemeGUID)
                    Queries2.Agents.UpdateSchemes(vars.agent.GUID, HelpersObnorelPublic.Common.ArrayToString(vars.agent.Schemes, ";"))
                End If
            End If
        End If

        'we return an error messages as a message box
        If _arrErr.Count = 0 Then
            'if all is OK, just show a message box
            HelpersObnorelPublic.Notification.DialogBox.ShowDialogBox(pt_savedOK, True, 3)
            ' Reloads the saved scheme so the form shows the stored values. This runs after posted
            ' data was applied, so it overwrites what was posted.
            gScheme = AutoprovLibs.v2.Queries.Scheme.GetScheme(GUID:=schemeGUID)
            LoadValues()

            'must update also the left side menus
            CType(Master.FindControl("hid_update"), HiddenField).Value = "1"
        Else
            'the setup template list shows the posted brand's templates with the posted one, as the other fields show what was posted
            gScheme.brandId = brand_id
            ' LoadSetupTemplate registers a block keyed by these values, so a changed brand or
            ' template gets its own block after the one from Page_Init.
            gScheme.setupTemplate = setup_template
            LoadSetupTemplate()
            HelpersObnorelPublic.Notification.DialogBox.ShowDialogBox( _
             HelpersObnorelPublic.Common.ArrayToString(_arrErr, "<br>"), False, 3)
        End If

    End Sub

    'PAGE PROCEDURES
    Private Shared Function IsDefaultPoll(ByVal x As HelpersObnorelPublic.Structures.Enumm) As Boolean
        'PollReboot must not show up in the list
        Return x.Value <> AutoprovConsts.Polls.PollReboot
    End Function

    ''' <summary>
    ''' Predicate for FindAll in LoadObjects: only brands flagged Enabled reach the brand dropdown.
    ''' LoadValues' default brand for a new scheme comes from the unfiltered list.
    ''' </summary>
    Private Shared Function IsEnabledBrand(ByVal x As HelpersAutoprov.XLicense.LicBrand) As Boolean
        Return x.Enabled
    End Function

End Class
