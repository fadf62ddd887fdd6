' Builds the control tree of the license calculation page and records which files the page depends
' on. The constructor gathers the four dependency paths once per process through a shared flag,
' and FrameworkInitialize builds the tree and then registers those paths. The page's markup lives
' in a content template for the master page placeholder "cph_01". When that template is
' instantiated, it adds literal HTML pieces between two combo boxes, a button and two divs, in
' document order. Each control builder also stores its new control in the page field of the same
' name, so the code-behind works on that exact instance.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class editor_licensing_licensecalculationbis_aspx
        Inherits Global.editor_licensing_licenseCalculationBIS
        Implements Global.System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every instance of the page, so only the first constructor call builds the
        ''' dependency list and later instances reuse __fileDependencies.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/editor/licensing/licenseCalculationBIS.aspx"
            If Not __initialized Then
                ' A VB bound of 3 gives four slots, indexes 0 to 3, one for each path below.
                Dim dependencies(3) As String
                dependencies(0) = "~/editor/licensing/licenseCalculationBIS.aspx"
                dependencies(1) = "~/editor/builder/mp_editor.master"
                dependencies(2) = "~/editor/builder/mp_editor.master.vb"
                dependencies(3) = "~/editor/licensing/licenseCalculationBIS.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means Page_ methods are not wired up by name, so the code-behind
        ''' attaches its handlers with Handles clauses such as Handles Me.Init and Handles
        ''' btn_get.Click.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As LiteralControl
            ' Opens the header table and its label row, then starts the second row and ends inside
            ' an open cell, so the next control added (the customer combo box) renders in the
            ' first column.
            Dim ctrl As New LiteralControl(vbCrLf & "    " & vbCrLf & "    <table class=""tbl_header"">" & vbCrLf &
                                           "        <tr>" & vbCrLf &
                                           "            <td>Profil:</td>" & vbCrLf &
                                           "            <td>Artikel:</td>" & vbCrLf &
                                           "            <td>Lizenzenpreis:</td>" & vbCrLf &
                                           "            <td>&nbsp;</td>" & vbCrLf &
                                           "        </tr>" & vbCrLf &
                                           "        <tr>" & vbCrLf &
                                           "            <td>")
            ctrl.TemplateControl = Me
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmb_customers() As RadComboBox
            Dim ctrl As New RadComboBox()
            ' The field is assigned before any property is set, so the code-behind field and the
            ' control placed in the tree are the same object.
            cmb_customers = ctrl
            ctrl.TemplateControl = Me
            ' Applies any stylesheet-theme skin of the page to the control before its ID is set.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmb_customers"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As LiteralControl
            ' Closes the current cell and opens the next one, so the following combo box gets its
            ' own column.
            Dim ctrl As New LiteralControl("</td>" & vbCrLf & "            <td>")
            ctrl.TemplateControl = Me
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmb_schemes() As RadComboBox
            Dim ctrl As New RadComboBox()
            cmb_schemes = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmb_schemes"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As LiteralControl
            ' Same cell break as before, here separating the scheme combo box from the button.
            Dim ctrl As New LiteralControl("</td>" & vbCrLf & "            <td>")
            ctrl.TemplateControl = Me
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_get() As Button
            Dim ctrl As New Button()
            btn_get = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btn_get"
            ctrl.Text = "Abrechnung"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As LiteralControl
            ' Closes the last cell, the row and the table, so the divs that follow sit below the
            ' table, not inside it.
            Dim ctrl As New LiteralControl("</td>" & vbCrLf & "        </tr>" & vbCrLf & "    </table>" & vbCrLf & "    " & vbCrLf & "    ")
            ctrl.TemplateControl = Me
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldiv_results() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            ' The code-behind clears this div and fills it again on each calculation.
            div_results = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "div_results"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & vbCrLf & "    ")
            ctrl.TemplateControl = Me
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldiv_licenseCalculation_console() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            div_licenseCalculation_console = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "div_licenseCalculation_console"
            ' Writes a class attribute with the same text as the ID onto the rendered div tag.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "div_licenseCalculation_console")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As LiteralControl
            Dim ctrl As New LiteralControl(vbCrLf & vbCrLf)
            ctrl.TemplateControl = Me
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControlcmb_customers())
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControlcmb_schemes())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControlbtn_get())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(__BuildControldiv_results())
            parser.AddParsedSubObject(__BuildControl__control6())
            parser.AddParsedSubObject(__BuildControldiv_licenseCalculation_console())
            parser.AddParsedSubObject(__BuildControl__control7())
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As editor_licensing_licensecalculationbis_aspx)
            ' The master page file is set before the content template is added, and the template
            ' is matched by ID to the master's "cph_01" placeholder.
            __ctrl.Title = ""
            __ctrl.MasterPageFile = "~/editor/builder/mp_editor.master"
            InitializeCulture()
            ' The delegate runs __BuildControlContent1 only when the master instantiates the
            ' template, not at this point.
            AddContentTemplate("cph_01", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialisation runs first, then the tree is built, and last the four paths
            ' collected in the constructor are registered as file dependencies.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1482302253
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            ' Only forwards to the base page, which runs the normal page life cycle.
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
