Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page object for ~/editor/phone_params/scheme.aspx. It inherits the page logic from
''' editor_phone_params_scheme and builds the scheme form's fixed markup and server controls into
''' the cph_01 placeholder of the popup master page. Because it implements IRequiresSessionState,
''' the session can be read and written during the request.
''' </summary>
<Global.System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class editor_phone_params_scheme_aspx
    Inherits Global.editor_phone_params_scheme
    Implements Global.System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared by all instances: the first page constructed computes the file dependencies and sets
    ''' this flag, and later pages reuse the result.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the wrapped dependency object built once from the markup, the master page and their
    ''' code files. Every page adds it in FrameworkInitialize, so a change to any of those files
    ''' invalidates the cached page.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Looked up once when the type is first used. It is Nothing whenever the trace helper type
    ''' cannot be loaded, which turns every trace call into a no-op.
    ''' </summary>
    Private Shared __PageInspector_SetTraceDataMethod As MethodInfo = __PageInspector_LoadHelper("SetTraceData")

    ''' <summary>
    ''' Sets the page's own path on every instance, fills the shared dependency list only the first
    ''' time, and raises the request's script timeout.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' The page's own application-relative path, which the framework uses to resolve relative
        ' paths in this page.
        Me.AppRelativeVirtualPath = "~/editor/phone_params/scheme.aspx"
        If Not __initialized Then
            ' A change to any of these four files (the page markup, the popup master page and
            ' their two code files) marks the page for rebuilding.
            Dim dependencies As String() = New String() {"~/editor/phone_params/scheme.aspx", "~/editor/builder/mp_popup.master", "~/editor/builder/mp_popup.master.vb", "~/editor/phone_params/scheme.aspx.vb"}
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds, and this value is set on each new page before its
        ' request runs.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' False turns off wiring of event handlers by method name, so the code class must hook its
    ''' events explicitly, for example with Handles.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Opening markup of the content: a style block for the form's layout, then the opening divs of
    ''' the first row. Rows of class div_inputs put label and input side by side with a 140px label
    ''' cell, div_force lays out its children as table cells, and div_save right-aligns its content.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As LiteralControl
        Dim ctrl As New LiteralControl(vbCrLf & vbCrLf & "    <style>" & vbCrLf & "        hr { height:1px; color:silver; margin:10px 0; }" & vbCrLf & "        .div_inputs > div { display:inline-block; line-height:24px; }" & vbCrLf & "        .div_inputs > div:first-child { width:140px; }" & vbCrLf & "        .div_force { display:table !important; }" & vbCrLf & "        .div_force > div { display:table-cell !important; padding:5px; }" & vbCrLf & "        .div_save > div { text-align:right; padding:10px; }" & vbCrLf & "    </style>" & vbCrLf & "    " & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ' Giving the literal this page as its template control lets it resolve paths and resources
        ' against the page.
        ctrl.TemplateControl = Me
        ' Passes the control and fixed numbers to the trace helper; when no helper is loaded, the
        ' call does nothing.
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 293, 449, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Type.GetType with throwOnError False returns Nothing instead of throwing when the assembly
    ''' or type is absent, so a missing helper only disables tracing.
    ''' </summary>
    Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As MethodInfo
        Dim helperType As Global.System.Type = Global.System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=14.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
        If helperType IsNot Nothing Then
            Return helperType.GetMethod(helperName)
        End If
        Return Nothing
    End Function

    Private Sub __PageInspector_SetTraceData(ByVal parameters As Object())
        ' The helper method is static, so Invoke takes Nothing as its target.
        If __PageInspector_SetTraceDataMethod IsNot Nothing Then
            __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    ''' <summary>
    ''' Label cell of the GUID row. Storing the label in lbl_GUID before returning it is what gives
    ''' the page code access to its text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_GUID() As Label
        Dim ctrl As New Label()
        Me.lbl_GUID = ctrl
        ctrl.TemplateControl = Me
        ' Applies the page theme's skin, if there is one, to the new label.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_GUID"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 742, 42, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As LiteralControl
        ' Closes the label cell and opens the input cell of the same row. Every "</div><div>"
        ' literal that follows plays the same part.
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 784, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' GUID input. Its ID is also the base of the UniqueID under which its value is posted back.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltbox_GUID() As TextBox
        Dim ctrl As New TextBox()
        Me.tbox_GUID = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tbox_GUID"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 795, 45, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As LiteralControl
        ' Closes the input cell and the GUID row, then opens the phoneId row and its label cell.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 840, 63, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Label cell of the phoneId row, published through lbl_phoneId.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_phoneId() As Label
        Dim ctrl As New Label()
        Me.lbl_phoneId = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_phoneId"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 903, 45, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 948, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Text input for the phoneId value, which Save stores as text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltbox_phoneId() As TextBox
        Dim ctrl As New TextBox()
        Me.tbox_phoneId = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tbox_phoneId"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 959, 48, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As LiteralControl
        ' Closes the phoneId row and opens the Description row in the same way.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1007, 63, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_Description() As Label
        Dim ctrl As New Label()
        Me.lbl_Description = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_Description"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1070, 49, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1119, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Text input for the description, the last field before the first horizontal rule.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltbox_Description() As TextBox
        Dim ctrl As New TextBox()
        Me.tbox_Description = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tbox_Description"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1130, 52, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As LiteralControl
        ' Ends the text block with a horizontal rule before the active row; the rule gets its 1px
        ' silver look from the style block in control2.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    <hr />" & vbCrLf & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1182, 79, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_active() As Label
        Dim ctrl As New Label()
        Me.lbl_active = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_active"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1261, 44, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1305, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox for the active flag. A checkbox posts its UniqueID only when ticked, which
    ''' GetCheckBoxValue relies on to give 1 or 0.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_active() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_active = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_active"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1316, 48, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As LiteralControl
        ' Closes the active row and leaves only whitespace. The next row, div_isBrand, writes its
        ' own opening div tag because it is a server control.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    ")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1364, 24, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As LiteralControl
        ' First child inside div_isBrand. Unlike the top-level literals it sets no
        ' TemplateControl, and it opens only the label cell because the row's div comes from
        ' div_isBrand itself.
        Dim ctrl As New LiteralControl(vbCrLf & "        <div>")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1444, 15, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Like the other controls inside div_isBrand, this label sets no TemplateControl; it becomes a
    ''' child of the div, not of the content template.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_isBrand() As Label
        Dim ctrl As New Label()
        Me.lbl_isBrand = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_isBrand"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1459, 45, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1504, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox for the brand flag, which Save stores as the isBrand integer.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_isBrand() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_isBrand = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_isBrand"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1515, 49, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As LiteralControl
        ' Closes only the checkbox cell; div_isBrand writes the row's closing tag.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    ")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1564, 12, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the brand-flag row as a server-side div with class div_inputs and ID div_isBrand,
    ''' adding its five children in render order. Because the whole row is one control, setting its
    ''' Visible property hides the label and the checkbox together.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_isBrand() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Me.div_isBrand = ctrl
        ctrl.TemplateControl = Me
        ' The class is set through IAttributeAccessor, so it renders as a plain HTML attribute of
        ' the div.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "div_inputs")
        ctrl.ID = "div_isBrand"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.__BuildControl__control11())
        parser.AddParsedSubObject(Me.__BuildControllbl_isBrand())
        parser.AddParsedSubObject(Me.__BuildControl__control12())
        parser.AddParsedSubObject(Me.__BuildControlcbox_isBrand())
        parser.AddParsedSubObject(Me.__BuildControl__control13())
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1388, 194, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As LiteralControl
        ' Reopens a plain div_inputs row for the brand choice after div_isBrand has closed its own
        ' tag.
        Dim ctrl As New LiteralControl(vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1582, 45, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_brandId() As Label
        Dim ctrl As New Label()
        Me.lbl_brandId = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_brandId"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1627, 45, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1672, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Dropdown for the brand. SetSelectedItem can select its item by value, and a value with no
    ''' matching item leaves the list unselected.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldd_brandId() As DropDownList
        Dim ctrl As New DropDownList()
        Me.dd_brandId = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "dd_brandId"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1683, 51, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As LiteralControl
        ' Closes the brand row and opens the setup-template row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1734, 63, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_setupTemplate() As Label
        Dim ctrl As New Label()
        Me.lbl_setupTemplate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_setupTemplate"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1797, 51, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1848, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Dropdown for the setup template. val_altSetupTemplate is added straight after it with no
    ''' literal between, so both render in the same input cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldd_setupTemplate() As DropDownList
        Dim ctrl As New DropDownList()
        Me.dd_setupTemplate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "dd_setupTemplate"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1859, 57, False})
        Return ctrl
    End Function

    ''' <summary>
    ''' A label, not an input, which matches Save: Save's column list holds no alternative template.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlval_altSetupTemplate() As Label
        Dim ctrl As New Label()
        Me.val_altSetupTemplate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "val_altSetupTemplate"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1916, 54, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As LiteralControl
        ' Closes the setup-template row and opens the row for the compiled version.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1970, 63, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_compiledVersion() As Label
        Dim ctrl As New Label()
        Me.lbl_compiledVersion = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_compiledVersion"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2033, 53, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2086, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' A read-only value cell; a label posts nothing back.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlval_compiledVersion() As Label
        Dim ctrl As New Label()
        Me.val_compiledVersion = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "val_compiledVersion"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2097, 53, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As LiteralControl
        ' Closes the version row and opens the compiled-on row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2150, 63, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_compiledOn() As Label
        Dim ctrl As New Label()
        Me.lbl_compiledOn = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_compiledOn"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2213, 48, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2261, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Another read-only value label, paired with lbl_compiledOn.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlval_compiledOn() As Label
        Dim ctrl As New Label()
        Me.val_compiledOn = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "val_compiledOn"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2272, 48, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As LiteralControl
        ' Closes the compiled-on row and ends the block with a rule. Only whitespace follows,
        ' because div_disablePoll writes its own row tag.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    <hr />" & vbCrLf & vbCrLf & "    ")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2320, 40, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As LiteralControl
        ' Opens the label cell inside div_disablePoll and, like every child of that div, sets no
        ' TemplateControl.
        Dim ctrl As New LiteralControl(vbCrLf & "        <div>")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2420, 15, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_disablePoll() As Label
        Dim ctrl As New Label()
        Me.lbl_disablePoll = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_disablePoll"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2435, 49, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2484, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox for the disablePoll flag, stored by Save as an integer.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_disablePoll() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_disablePoll = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_disablePoll"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2495, 53, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As LiteralControl
        ' Closes only the checkbox cell; div_disablePoll closes the row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    ")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2548, 12, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape as div_isBrand, here for the polling switch: one addressable server div holding
    ''' the label cell and the checkbox cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_disablePoll() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Me.div_disablePoll = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "div_inputs")
        ctrl.ID = "div_disablePoll"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.__BuildControl__control23())
        parser.AddParsedSubObject(Me.__BuildControllbl_disablePoll())
        parser.AddParsedSubObject(Me.__BuildControl__control24())
        parser.AddParsedSubObject(Me.__BuildControlcbox_disablePoll())
        parser.AddParsedSubObject(Me.__BuildControl__control25())
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2360, 206, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As LiteralControl
        ' Reopens a plain row for the poll timer after div_disablePoll has closed its own tag.
        Dim ctrl As New LiteralControl(vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2566, 45, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_pollTimer() As Label
        Dim ctrl As New Label()
        Me.lbl_pollTimer = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_pollTimer"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2611, 47, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2658, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Dropdown for the poll timer; Save stores its value as the Integer pollTimer.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldd_pollTimer() As DropDownList
        Dim ctrl As New DropDownList()
        Me.dd_pollTimer = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "dd_pollTimer"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2669, 53, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As LiteralControl
        ' Closes the poll-timer row and opens the priorPoll row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2722, 63, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_priorPoll() As Label
        Dim ctrl As New Label()
        Me.lbl_priorPoll = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_priorPoll"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2785, 47, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2832, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox for the priorPoll flag.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_priorPoll() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_priorPoll = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_priorPoll"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2843, 51, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As LiteralControl
        ' Closes the priorPoll row and opens the pollIndex row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2894, 63, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_pollIndex() As Label
        Dim ctrl As New Label()
        Me.lbl_pollIndex = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_pollIndex"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2957, 47, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3004, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Save stores the choice as its Polls number (PollCheckSync 0, PollResync 1, PollReboot 2),
    ''' the same number that Scheme.pollIndex holds when read.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldd_pollIndex() As DropDownList
        Dim ctrl As New DropDownList()
        Me.dd_pollIndex = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "dd_pollIndex"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3015, 53, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As LiteralControl
        ' Closes the polling block with a rule and opens the licences row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    <hr />" & vbCrLf & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3068, 79, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_maxLicences() As Label
        Dim ctrl As New Label()
        Me.lbl_maxLicences = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_maxLicences"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3147, 49, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3196, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Free text input; Save takes an Integer, so the text has to be converted before saving.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltbox_maxLicences() As TextBox
        Dim ctrl As New TextBox()
        Me.tbox_maxLicences = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tbox_maxLicences"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3207, 52, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As LiteralControl
        ' Closes the licences row and opens the validity row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3259, 63, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_validUntil() As Label
        Dim ctrl As New Label()
        Me.lbl_validUntil = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_validUntil"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3322, 48, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3370, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Date picker from the Telerik UI library for validUntil. A Scheme starts with the year-1899
    ''' empty date, which FormatDate renders as blank.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrDate_validUntil() As Global.Telerik.Web.UI.RadDatePicker
        Dim ctrl As New Global.Telerik.Web.UI.RadDatePicker()
        Me.rDate_validUntil = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "rDate_validUntil"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3381, 62, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As LiteralControl
        ' Closes the validity row with a rule and opens the fetch-order row.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    <hr />" & vbCrLf & vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3443, 79, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_fetchUrlSequence() As Label
        Dim ctrl As New Label()
        Me.lbl_fetchUrlSequence = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_fetchUrlSequence"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3522, 54, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3576, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Save stores the choice as its fetchUrlSequence number: PrimaryFirst 0, SecondaryFirst 1,
    ''' PrimaryOnly 2.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldd_fetchUrlSequence() As DropDownList
        Dim ctrl As New DropDownList()
        Me.dd_fetchUrlSequence = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "dd_fetchUrlSequence"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3587, 60, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As LiteralControl
        ' Closes the fetch-order row with a rule. Only whitespace follows, because div_ACS writes
        ' its own row tag.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    <hr />" & vbCrLf & vbCrLf & "    ")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3647, 40, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As LiteralControl
        ' Opens the label cell inside div_ACS; this child and its siblings set no TemplateControl.
        Dim ctrl As New LiteralControl(vbCrLf & "        <div>")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3739, 15, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_ACSActive() As Label
        Dim ctrl As New Label()
        Me.lbl_ACSActive = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_ACSActive"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3754, 47, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3801, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Checkbox for the ACSActive flag, stored by Save as an integer.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_ACSActive() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_ACSActive = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_ACSActive"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3812, 51, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As LiteralControl
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    ")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3863, 12, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Server div for the ACS switch, with the same shape as div_isBrand and div_disablePoll, so
    ''' the row can be reached and hidden as one control.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_ACS() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Me.div_ACS = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "div_inputs")
        ctrl.ID = "div_ACS"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(Me.__BuildControl__control39())
        parser.AddParsedSubObject(Me.__BuildControllbl_ACSActive())
        parser.AddParsedSubObject(Me.__BuildControl__control40())
        parser.AddParsedSubObject(Me.__BuildControlcbox_ACSActive())
        parser.AddParsedSubObject(Me.__BuildControl__control41())
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3687, 194, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As LiteralControl
        ' Reopens a plain row for the ACS server address after div_ACS has closed its own tag.
        Dim ctrl As New LiteralControl(vbCrLf & "    <div class=""div_inputs"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3881, 45, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllbl_ACSServer() As Label
        Dim ctrl As New Label()
        Me.lbl_ACSServer = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lbl_ACSServer"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3926, 47, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control43() As LiteralControl
        Dim ctrl As New LiteralControl("</div><div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3973, 11, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Text input for the ACS server address; Save turns a Nothing address into empty text before
    ''' storing it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltbox_ACSServer() As TextBox
        Dim ctrl As New TextBox()
        Me.tbox_ACSServer = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "tbox_ACSServer"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 3984, 50, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As LiteralControl
        ' Draws a rule, then opens the div_force block. Its four checkboxes sit side by side as
        ' table cells with no separate label controls, so each checkbox's own Text carries its
        ' caption.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    <hr />" & vbCrLf & vbCrLf & "    <div class=""div_force"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4034, 78, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' First of the four force flags, stored by Save as forceDisplayName.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_forceDisplayName() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_forceDisplayName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_forceDisplayName"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4112, 58, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As LiteralControl
        ' Only separates two force cells; the div_force block stays open until control48.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4170, 21, True})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_forceUsername() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_forceUsername = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_forceUsername"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4191, 55, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As LiteralControl
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4246, 21, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Third force flag, stored by Save as forceAuthUsername.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_forceAuthUsername() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_forceAuthUsername = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_forceAuthUsername"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4267, 59, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As LiteralControl
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4326, 21, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Last force flag, stored by Save as forcePassword.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlcbox_forcePassword() As CheckBox
        Dim ctrl As New CheckBox()
        Me.cbox_forcePassword = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "cbox_forcePassword"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4347, 55, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As LiteralControl
        ' Closes the last force cell and the div_force block, then opens the right-aligned save
        ' area.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    <div class=""div_save"">" & vbCrLf & "        <div>")
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4402, 63, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' An ImageButton posts the form when clicked, together with the click coordinates.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtn_save() As ImageButton
        Dim ctrl As New ImageButton()
        Me.btn_save = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btn_save"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4465, 48, False})
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As LiteralControl
        ' Closes the save area and ends the content.
        Dim ctrl As New LiteralControl("</div>" & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf)
        ctrl.TemplateControl = Me
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 4513, 26, True})
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the cph_01 content template. The order of these calls is the render order, and each
    ''' literal carries div tags that the next control relies on, so a new field needs its build
    ''' call inserted between the right literals, with its tags split the way control4 does it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.__BuildControl__control2())
        parser.AddParsedSubObject(Me.__BuildControllbl_GUID())
        parser.AddParsedSubObject(Me.__BuildControl__control3())
        parser.AddParsedSubObject(Me.__BuildControltbox_GUID())
        parser.AddParsedSubObject(Me.__BuildControl__control4())
        parser.AddParsedSubObject(Me.__BuildControllbl_phoneId())
        parser.AddParsedSubObject(Me.__BuildControl__control5())
        parser.AddParsedSubObject(Me.__BuildControltbox_phoneId())
        parser.AddParsedSubObject(Me.__BuildControl__control6())
        parser.AddParsedSubObject(Me.__BuildControllbl_Description())
        parser.AddParsedSubObject(Me.__BuildControl__control7())
        parser.AddParsedSubObject(Me.__BuildControltbox_Description())
        parser.AddParsedSubObject(Me.__BuildControl__control8())
        parser.AddParsedSubObject(Me.__BuildControllbl_active())
        parser.AddParsedSubObject(Me.__BuildControl__control9())
        parser.AddParsedSubObject(Me.__BuildControlcbox_active())
        parser.AddParsedSubObject(Me.__BuildControl__control10())
        ' div_isBrand brings its own row tags, so the literals on either side carry none for it.
        parser.AddParsedSubObject(Me.__BuildControldiv_isBrand())
        parser.AddParsedSubObject(Me.__BuildControl__control14())
        parser.AddParsedSubObject(Me.__BuildControllbl_brandId())
        parser.AddParsedSubObject(Me.__BuildControl__control15())
        parser.AddParsedSubObject(Me.__BuildControldd_brandId())
        parser.AddParsedSubObject(Me.__BuildControl__control16())
        parser.AddParsedSubObject(Me.__BuildControllbl_setupTemplate())
        parser.AddParsedSubObject(Me.__BuildControl__control17())
        parser.AddParsedSubObject(Me.__BuildControldd_setupTemplate())
        parser.AddParsedSubObject(Me.__BuildControlval_altSetupTemplate())
        parser.AddParsedSubObject(Me.__BuildControl__control18())
        parser.AddParsedSubObject(Me.__BuildControllbl_compiledVersion())
        parser.AddParsedSubObject(Me.__BuildControl__control19())
        parser.AddParsedSubObject(Me.__BuildControlval_compiledVersion())
        parser.AddParsedSubObject(Me.__BuildControl__control20())
        parser.AddParsedSubObject(Me.__BuildControllbl_compiledOn())
        parser.AddParsedSubObject(Me.__BuildControl__control21())
        parser.AddParsedSubObject(Me.__BuildControlval_compiledOn())
        parser.AddParsedSubObject(Me.__BuildControl__control22())
        parser.AddParsedSubObject(Me.__BuildControldiv_disablePoll())
        parser.AddParsedSubObject(Me.__BuildControl__control26())
        parser.AddParsedSubObject(Me.__BuildControllbl_pollTimer())
        parser.AddParsedSubObject(Me.__BuildControl__control27())
        parser.AddParsedSubObject(Me.__BuildControldd_pollTimer())
        parser.AddParsedSubObject(Me.__BuildControl__control28())
        parser.AddParsedSubObject(Me.__BuildControllbl_priorPoll())
        parser.AddParsedSubObject(Me.__BuildControl__control29())
        parser.AddParsedSubObject(Me.__BuildControlcbox_priorPoll())
        parser.AddParsedSubObject(Me.__BuildControl__control30())
        parser.AddParsedSubObject(Me.__BuildControllbl_pollIndex())
        parser.AddParsedSubObject(Me.__BuildControl__control31())
        parser.AddParsedSubObject(Me.__BuildControldd_pollIndex())
        parser.AddParsedSubObject(Me.__BuildControl__control32())
        parser.AddParsedSubObject(Me.__BuildControllbl_maxLicences())
        parser.AddParsedSubObject(Me.__BuildControl__control33())
        parser.AddParsedSubObject(Me.__BuildControltbox_maxLicences())
        parser.AddParsedSubObject(Me.__BuildControl__control34())
        parser.AddParsedSubObject(Me.__BuildControllbl_validUntil())
        parser.AddParsedSubObject(Me.__BuildControl__control35())
        parser.AddParsedSubObject(Me.__BuildControlrDate_validUntil())
        parser.AddParsedSubObject(Me.__BuildControl__control36())
        parser.AddParsedSubObject(Me.__BuildControllbl_fetchUrlSequence())
        parser.AddParsedSubObject(Me.__BuildControl__control37())
        parser.AddParsedSubObject(Me.__BuildControldd_fetchUrlSequence())
        parser.AddParsedSubObject(Me.__BuildControl__control38())
        ' div_ACS, like the two server divs before it, encloses its label and checkbox cells
        ' itself.
        parser.AddParsedSubObject(Me.__BuildControldiv_ACS())
        parser.AddParsedSubObject(Me.__BuildControl__control42())
        parser.AddParsedSubObject(Me.__BuildControllbl_ACSServer())
        parser.AddParsedSubObject(Me.__BuildControl__control43())
        parser.AddParsedSubObject(Me.__BuildControltbox_ACSServer())
        parser.AddParsedSubObject(Me.__BuildControl__control44())
        parser.AddParsedSubObject(Me.__BuildControlcbox_forceDisplayName())
        parser.AddParsedSubObject(Me.__BuildControl__control45())
        parser.AddParsedSubObject(Me.__BuildControlcbox_forceUsername())
        parser.AddParsedSubObject(Me.__BuildControl__control46())
        parser.AddParsedSubObject(Me.__BuildControlcbox_forceAuthUsername())
        parser.AddParsedSubObject(Me.__BuildControl__control47())
        parser.AddParsedSubObject(Me.__BuildControlcbox_forcePassword())
        parser.AddParsedSubObject(Me.__BuildControl__control48())
        parser.AddParsedSubObject(Me.__BuildControlbtn_save())
        parser.AddParsedSubObject(Me.__BuildControl__control49())
    End Sub

    ''' <summary>
    ''' Sets the page-level options, then registers the content template; the template itself runs
    ''' later.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As editor_phone_params_scheme_aspx)
        __ctrl.MasterPageFile = "~/editor/builder/mp_popup.master"
        ' Postback values are not checked against what the controls rendered, so the framework
        ' accepts a dropdown value that is not among the rendered items.
        __ctrl.EnableEventValidation = False
        ' Runs the culture hook before any content is built.
        Me.InitializeCulture()
        ' Only the delegate is stored here; __BuildControlContent1 runs when the master page
        ' instantiates its placeholder named cph_01.
        Me.AddContentTemplate("cph_01", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
        Dim parser As IParserAccessor = __ctrl
        ' The page's own direct children are only whitespace, because all visible content comes
        ' through the content template.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' Runs base initialization first, then builds the control tree, then adds the shared file
    ''' dependencies.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    ''' <summary>
    ''' Returns the same constant for every instance instead of computing a hash.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1293612782
    End Function

    ''' <summary>
    ''' Only forwards to the base class, where the request lifecycle runs.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
