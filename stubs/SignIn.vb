Imports System.Web.Hosting
Imports System.Web.SessionState

'Stand-in for the editor's sign-in, which is not rebuilt here: ~/signin.axd?agent=GUID&page=URL puts the
'session of the stored agent GUID into Session("SessionVariables") and goes on to the page asked for.
Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim rows As DataTable = HelpersAutoprov.v2.DB.Query("SELECT * FROM Agents WHERE GUID=@p0", context.Request("agent"))
        If rows.Rows.Count = 0 Then context.Response.Redirect("~/editor/builder/error.aspx")
        Dim r As DataRow = rows.Rows(0)
        Dim vars As New SessionVars With {.Language = r("Language"), .Brands = r("Brands"),
            .sys_softwareFolderPath = HostingEnvironment.MapPath(Configuration.ConfigurationManager.AppSettings("softwareFolderPath"))}
        vars.agent.GUID = r("GUID")
        vars.agent.AgentType = r("AgentType")
        vars.agent.Schemes.AddRange(r("Schemes").ToString().Split({";"c}, StringSplitOptions.RemoveEmptyEntries))
        For Each right As String In r("PageRights").ToString().Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
            vars.agent.PageRights([Enum].Parse(GetType(ePages), right.Split("="c)(0))) = [Enum].Parse(GetType(accessLevels), right.Split("="c)(1))
        Next
        For Each right As String In r("AdminRights").ToString().Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
            vars.agent.AdminRights.Add([Enum].Parse(GetType(AutoprovConsts.v2.PageRightsAdmin), right))
        Next
        context.Session("SessionVariables") = vars
        context.Response.Redirect(context.Request("page"), False)
    End Sub
End Class
