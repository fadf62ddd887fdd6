Imports System.Diagnostics
Imports System.IO
Imports AutoprovConsts
Imports HelpersAutoprov.v2

'The editor's own classes: the signed-in session, its rights and the queries of the pages.
Public Class SessionVars
    ''' <summary>
    ''' The signed-in agent is created together with the session, so its Schemes, PageRights and
    ''' AdminRights collections exist from the start and are never Nothing.
    ''' </summary>
    Public agent As New Agent
    ''' <summary>
    ''' Holds a culture name of the kind GetResourceManager takes. It stays "en" until the session
    ''' sets another.
    ''' </summary>
    Public Language As String = "en"
    Public Brands As Boolean
    Public sys_softwareFolderPath As String = ""
End Class

Public Class Agent
    Public GUID As String = ""
    Public AgentType As HelpersObnorelPublic.Enums.AgentType
    Public Schemes As New List(Of String)
    ''' <summary>
    ''' Maps each page to an access level. HasPageRights treats a page that is missing from the
    ''' dictionary as refused, not as read-only.
    ''' </summary>
    Public PageRights As New Dictionary(Of ePages, accessLevels)
    ''' <summary>
    ''' Admin rights are a plain membership test: HasRight only asks whether the value is in this
    ''' list.
    ''' </summary>
    Public AdminRights As New List(Of v2.PageRightsAdmin)
End Class

Public Enum ePages
    EDITOR_BUILDER_TABLES_PHONE_PARAMS_SCHEME
End Enum

''' <summary>
''' The numbers are ordered so that HasPageRights can compare levels with "&lt;". An agent holding
''' READ_ONLY (1) who asks for FULL_ACCESS (2) is refused, while FULL_ACCESS passes both checks.
''' </summary>
Public Enum accessLevels
    NO_ACCESS = 0
    READ_ONLY = 1
    FULL_ACCESS = 2
End Enum

Namespace Structures
    Public Class SetupTemplate
        Public BrandID As Integer
        Public Version As String
        Public Build As String
    End Class
End Namespace

Namespace Queries2
    Public Class Schemes
        'the setup templates of the given brands
        Public Shared Function GetSetupTemplates(brands As List(Of HelpersAutoprov.XLicense.LicBrand)) As List(Of Structures.SetupTemplate)
            Dim list As New List(Of Structures.SetupTemplate)
            ' With no brands the method returns at once, which avoids building an empty "IN ()"
            ' clause that would not be valid SQL.
            If brands.Count = 0 Then Return list
            ' The ids are boxed into an Object array so they can be passed as the ParamArray
            ' values of DB.Query.
            Dim ids() As Object = brands.Select(Function(b) CObj(b.BrandID)).ToArray()
            ' Builds one placeholder per id, in the same order in which DB.Run names its
            ' parameters. With three brands this gives "@p0,@p1,@p2", so each id is bound as a
            ' parameter instead of being written into the text.
            Dim names As String = String.Join(",", Enumerable.Range(0, ids.Length).Select(Function(i) "@p" & i))
            For Each r As DataRow In DB.Query("SELECT BrandID, Version, Build FROM SetupTemplates WHERE BrandID IN (" & names & ") ORDER BY BrandID, Version, Build", ids).Rows
                ' Each field is converted implicitly from the row's object values into the
                ' SetupTemplate fields.
                list.Add(New Structures.SetupTemplate With {.BrandID = r("BrandID"), .Version = r("Version"), .Build = r("Build")})
            Next
            Return list
        End Function

        'stores a new or changed scheme; parentID and isTemplate are not stored by this editor
        Public Shared Function Save(GUID As String, description As String, active As Integer, isBrand As Integer, phoneId As String, disablePoll As Integer,
                                    pollTimer As Integer, priorPoll As Integer, pollIndex As Polls, brandId As Integer, setupTemplate As String,
                                    ACSActive As Integer, ACSServer As String, maxLicences As Integer, validUntil As Date, forceDisplayName As Integer,
                                    forceUsername As Integer, forceAuthUsername As Integer, forcePassword As Integer, fetchUrlSequence As fetchUrlSequence,
                                    parentID As Integer, isTemplate As Boolean) As Boolean
            ' MySQL's ON DUPLICATE KEY UPDATE lets one statement serve both new and existing
            ' schemes. When the insert hits an existing key, the listed columns are overwritten
            ' and GUID itself is never updated. Enum arguments go in as their numbers, for example
            ' PollResync as 1, and a Nothing setupTemplate or ACSServer goes in as empty text. The
            ' result is True when the statement reports any affected row.
            Return DB.Execute("INSERT INTO Phones (GUID, Description, active, isBrand, phoneId, disablePoll, pollTimer, priorPoll, pollIndex, brandId, setupTemplate, " &
                              "ACSActive, ACSServer, maxLicences, validUntil, forceDisplayName, forceUsername, forceAuthUsername, forcePassword, fetchUrlSequence) " &
                              "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19) " &
                              "ON DUPLICATE KEY UPDATE Description=@p1, active=@p2, isBrand=@p3, phoneId=@p4, disablePoll=@p5, pollTimer=@p6, priorPoll=@p7, " &
                              "pollIndex=@p8, brandId=@p9, setupTemplate=@p10, ACSActive=@p11, ACSServer=@p12, maxLicences=@p13, validUntil=@p14, " &
                              "forceDisplayName=@p15, forceUsername=@p16, forceAuthUsername=@p17, forcePassword=@p18, fetchUrlSequence=@p19",
                              GUID, description, active, isBrand, phoneId, disablePoll, pollTimer, priorPoll, CInt(pollIndex), brandId, If(setupTemplate, ""),
                              ACSActive, If(ACSServer, ""), maxLicences, validUntil, forceDisplayName, forceUsername, forceAuthUsername, forcePassword,
                              CInt(fetchUrlSequence)) > 0
        End Function
    End Class

    Public Class Common
        'True when a row other than GUID holds the value in the column
        Public Shared Function ExistingValue(GUID As String, table As dbTables, column As String, value As Object, type As Type) As Boolean
            ' Counts the rows whose column equals the value but whose GUID differs, so the record
            ' being edited never collides with itself. The value is converted to the given type
            ' first, so the text "5" with Integer becomes 5. The table name is the name of the
            ' dbTables member.
            Return DB.Query(String.Format("SELECT COUNT(*) FROM {0} WHERE {1}=@p0 AND GUID<>@p1", DB.GetTableName(table), column),
                            Convert.ChangeType(value, type), GUID).Rows(0)(0) > 0
        End Function
    End Class

    Public Class Agents
        Public Shared Sub UpdateSchemes(agentGUID As String, schemes As String)
            ' Overwrites the agent's Schemes column with the text exactly as given; nothing here
            ' splits or checks it.
            DB.Execute("UPDATE Agents SET Schemes=@p0 WHERE GUID=@p1", schemes, agentGUID)
        End Sub
    End Class

    Public Class Licensing
        Public Shared Function GetLicensePricing(schemeGUID As String) As List(Of AutoprovLibs.v2.Structures.LicensePricing)
            ' Each row becomes a LicensePricing through DataTableToList, matched by column name.
            ' An unknown scheme GUID gives an empty list.
            Return HelpersObnorelPublic.Data.DataTableToList(Of AutoprovLibs.v2.Structures.LicensePricing)(
                DB.Query("SELECT SchemeGUID, Article, Price FROM LicensePricing WHERE SchemeGUID=@p0", schemeGUID))
        End Function
    End Class
End Namespace

Namespace Consts.URLs.Images.Icons
    Public Class x48
        ''' <summary>
        ''' The "~" marks an application-relative path, which the control using it resolves against
        ''' the application root.
        ''' </summary>
        Public Const save As String = "~/images/icons/x48/save.png"
    End Class
End Namespace

Namespace Helpers
    Public Class Scripts
        Public Enum InputFilterType
            AK_IP_PORT
            NUM_ONLY
        End Enum

        'lets the input take only the characters that the filter allows
        Public Shared Sub RegisterInputFilterAJAX(clientID As String, filter As InputFilterType)
            ' NUM_ONLY lets only digits through. Every other filter, AK_IP_PORT included, allows
            ' letters, digits, space, dot, colon, underscore and hyphen.
            Dim allowed As String = If(filter = InputFilterType.NUM_ONLY, "[0-9]", "[A-Za-z0-9 .:_\-]")
            ' The current handler must be a Page, otherwise this cast fails.
            Dim page As Page = CType(HttpContext.Current.Handler, Page)
            ' The key includes clientID, so each filtered input keeps its own script. Key codes up
            ' to 31 (control keys) are never blocked.
            ScriptManager.RegisterStartupScript(page, GetType(Scripts), "inputFilter_" & clientID, String.Format(
                "$('#{0}').keypress(function(e){{ if (e.which>31 && !/{1}/.test(String.fromCharCode(e.which))) e.preventDefault(); }});", clientID, allowed), True)
        End Sub
    End Class

    'the version and build of a scheme's compiled setup, <software folder>/<scheme GUID>.exe
    Public Class BrandSetups
        ''' <summary>
        ''' These Shared fields hold the last result for the whole application.
        ''' getBuildVersionNumber writes them and callers read them afterwards.
        ''' </summary>
        Public Shared NoVersionInfoText As String = ""
        Public Shared VersionInfoFormat As String = "{0}/{1}"
        Public Shared BuildInfo As String = ""
        Public Shared BuildDate As Date

        Public Shared Sub getBuildVersionNumber(softwareFolder As String, schemeGUID As String, reset As Boolean)
            ' Old values are cleared only when reset is set. Otherwise a missing file leaves the
            ' previous scheme's values in place.
            If reset Then BuildInfo = NoVersionInfoText : BuildDate = Date.MinValue
            Dim setup As String = Path.Combine(softwareFolder, schemeGUID & ".exe")
            If Not File.Exists(setup) Then Return
            Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(setup)
            ' With file version 3.2.145 and the default format, BuildInfo becomes "3.2/145"; the
            ' revision part is left out.
            BuildInfo = String.Format(VersionInfoFormat, info.FileMajorPart & "." & info.FileMinorPart, info.FileBuildPart)
            ' BuildDate reports the setup file's last write time.
            BuildDate = File.GetLastWriteTime(setup)
        End Sub
    End Class
End Namespace
