Option Strict On
Option Explicit On


Partial Public Class editor_phone_params_scheme

    '''<summary>
    '''lbl_GUID control.
    '''</summary>
    Protected WithEvents lbl_GUID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbox_GUID control.
    '''</summary>
    Protected WithEvents tbox_GUID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbl_phoneId control.
    '''</summary>
    Protected WithEvents lbl_phoneId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbox_phoneId control.
    '''</summary>
    Protected WithEvents tbox_phoneId As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbl_Description control.
    '''</summary>
    Protected WithEvents lbl_Description As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbox_Description control.
    '''</summary>
    Protected WithEvents tbox_Description As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbl_active control.
    '''</summary>
    Protected WithEvents lbl_active As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbox_active control.
    '''</summary>
    Protected WithEvents cbox_active As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lbl_isBrand control.
    '''</summary>
    Protected WithEvents lbl_isBrand As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbox_isBrand control.
    '''</summary>
    Protected WithEvents cbox_isBrand As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''div_isBrand control.
    '''</summary>
    Protected WithEvents div_isBrand As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbl_brandId control.
    '''</summary>
    Protected WithEvents lbl_brandId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_brandId control.
    '''</summary>
    Protected WithEvents dd_brandId As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lbl_setupTemplate control.
    '''</summary>
    Protected WithEvents lbl_setupTemplate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_setupTemplate control.
    '''</summary>
    Protected WithEvents dd_setupTemplate As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''val_altSetupTemplate control.
    '''</summary>
    Protected WithEvents val_altSetupTemplate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_compiledVersion control.
    '''</summary>
    Protected WithEvents lbl_compiledVersion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''val_compiledVersion control.
    '''</summary>
    Protected WithEvents val_compiledVersion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_compiledOn control.
    '''</summary>
    Protected WithEvents lbl_compiledOn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''val_compiledOn control.
    '''</summary>
    Protected WithEvents val_compiledOn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lbl_disablePoll control.
    '''</summary>
    Protected WithEvents lbl_disablePoll As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbox_disablePoll control.
    '''</summary>
    Protected WithEvents cbox_disablePoll As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''div_disablePoll control.
    '''</summary>
    Protected WithEvents div_disablePoll As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbl_pollTimer control.
    '''</summary>
    Protected WithEvents lbl_pollTimer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_pollTimer control.
    '''</summary>
    Protected WithEvents dd_pollTimer As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lbl_priorPoll control.
    '''</summary>
    Protected WithEvents lbl_priorPoll As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbox_priorPoll control.
    '''</summary>
    Protected WithEvents cbox_priorPoll As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lbl_pollIndex control.
    '''</summary>
    Protected WithEvents lbl_pollIndex As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_pollIndex control.
    '''</summary>
    Protected WithEvents dd_pollIndex As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lbl_maxLicences control.
    '''</summary>
    Protected WithEvents lbl_maxLicences As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbox_maxLicences control.
    '''</summary>
    Protected WithEvents tbox_maxLicences As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbl_validUntil control.
    '''</summary>
    Protected WithEvents lbl_validUntil As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''rDate_validUntil control.
    '''</summary>
    Protected WithEvents rDate_validUntil As Global.Telerik.Web.UI.RadDatePicker

    '''<summary>
    '''lbl_fetchUrlSequence control.
    '''</summary>
    Protected WithEvents lbl_fetchUrlSequence As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_fetchUrlSequence control.
    '''</summary>
    Protected WithEvents dd_fetchUrlSequence As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lbl_ACSActive control.
    '''</summary>
    Protected WithEvents lbl_ACSActive As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cbox_ACSActive control.
    '''</summary>
    Protected WithEvents cbox_ACSActive As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''div_ACS control.
    '''</summary>
    Protected WithEvents div_ACS As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbl_ACSServer control.
    '''</summary>
    Protected WithEvents lbl_ACSServer As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tbox_ACSServer control.
    '''</summary>
    Protected WithEvents tbox_ACSServer As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''cbox_forceDisplayName control.
    '''</summary>
    Protected WithEvents cbox_forceDisplayName As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbox_forceUsername control.
    '''</summary>
    Protected WithEvents cbox_forceUsername As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbox_forceAuthUsername control.
    '''</summary>
    Protected WithEvents cbox_forceAuthUsername As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cbox_forcePassword control.
    '''</summary>
    Protected WithEvents cbox_forcePassword As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''btn_save control.
    '''</summary>
    Protected WithEvents btn_save As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
