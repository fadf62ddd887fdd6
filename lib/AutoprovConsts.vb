'The maker's constants shared by the provisioning pages.
Namespace AutoprovConsts

    ''' <summary>
    ''' Save stores a value of this enum as its number in the pollIndex column.
    ''' </summary>
    Public Enum Polls
        PollCheckSync = 0
        PollResync = 1
        PollReboot = 2
    End Enum

    Public Enum fetchUrlSequence
        PrimaryFirst = 0
        SecondaryFirst = 1
        PrimaryOnly = 2
    End Enum

    ''' <summary>
    ''' GetTableName uses the member names verbatim as table names, so renaming a member changes the
    ''' table that is queried.
    ''' </summary>
    Public Enum dbTables
        Phones
        IP_TEL_REQ_CUSTOMERS
        IP_TEL_REQ_HISTORY
        IP_TEL_REQ_CALCULATION
        IP_TEL_REQ_CALCULATION_HARDCOPY
        IP_TEL_REQ_CALCULATION_UPDATES
        IP_TEL_REQ_CALCULATION_CANCELLATIONS
    End Enum

    Namespace v2
        Public Enum PageRightsAdmin
            AdminLicensing_Show
            AdminLicensing_Edit
        End Enum
    End Namespace

End Namespace
