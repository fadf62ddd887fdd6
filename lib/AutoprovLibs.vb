Imports HelpersAutoprov.v2

'The maker's library of provisioning schemes.
Namespace AutoprovLibs.v2

    Namespace Structures.DB
        ''' <summary>
        ''' Holds one row of the Phones table as read by GetScheme. An instance whose GUID is empty
        ''' stands for a scheme that is not stored.
        ''' </summary>
        Public Class Scheme
            Public GUID As String = ""
            Public phoneId As String = ""
            Public Description As String = ""
            Public active As Boolean
            Public isBrand As Boolean
            Public brandId As Integer
            Public setupTemplate As String = ""
            Public AlternativeSetupTemplate As String = ""
            Public disablePoll As Boolean
            Public pollTimer As Integer
            Public priorPoll As Boolean
            Public pollIndex As Integer
            Public ACSActive As Boolean
            Public ACSServer As String = ""
            Public maxLicences As Integer
            ''' <summary>
            ''' The year-1899 default is the empty date: FormatDate shows any year up to 1899 as
            ''' blank, and SELECT_SCALAR_FROM_TABLE returns the same value for a missing date.
            ''' </summary>
            Public validUntil As Date = New Date(1899, 12, 31)
            Public fetchUrlSequence As Integer
            Public forceDisplayName As Boolean
            Public forceUsername As Boolean
            Public forceAuthUsername As Boolean
            Public forcePassword As Boolean

            Public ReadOnly Property HasAlternativeSetupTemplate As Boolean
                Get
                    ' Empty text means there is no alternative template.
                    Return AlternativeSetupTemplate <> ""
                End Get
            End Property
        End Class
    End Namespace

    Namespace Structures
        Public Class LicensePricing
            Public Property SchemeGUID As String
            Public Property Article As String
            Public Property Price As Decimal
        End Class
    End Namespace

    Namespace Queries
        Public Class Scheme
            'the stored scheme, or one with an empty GUID where there is none
            Public Shared Function GetScheme(GUID As String) As Structures.DB.Scheme
                Dim s As New Structures.DB.Scheme
                ' The GUID is bound as @p0, so its value never becomes part of the SQL text.
                Dim rows As DataTable = HelpersAutoprov.v2.DB.Query("SELECT * FROM Phones WHERE GUID=@p0", GUID)
                ' When no row is found the defaults are returned with an empty GUID, which callers
                ' can test instead of checking for Nothing.
                If rows.Rows.Count = 0 Then Return s
                Dim r As DataRow = rows.Rows(0)
                s.GUID = r("GUID") : s.phoneId = r("phoneId") : s.Description = r("Description")
                ' Columns are converted implicitly, so a numeric flag such as 1 becomes True for
                ' the Boolean fields.
                s.active = r("active") : s.isBrand = r("isBrand") : s.brandId = r("brandId")
                s.setupTemplate = r("setupTemplate") : s.AlternativeSetupTemplate = r("AlternativeSetupTemplate")
                s.disablePoll = r("disablePoll") : s.pollTimer = r("pollTimer") : s.priorPoll = r("priorPoll") : s.pollIndex = r("pollIndex")
                s.ACSActive = r("ACSActive") : s.ACSServer = r("ACSServer") : s.maxLicences = r("maxLicences") : s.validUntil = r("validUntil")
                s.fetchUrlSequence = r("fetchUrlSequence")
                s.forceDisplayName = r("forceDisplayName") : s.forceUsername = r("forceUsername")
                s.forceAuthUsername = r("forceAuthUsername") : s.forcePassword = r("forcePassword")
                Return s
            End Function
        End Class
    End Namespace

End Namespace
