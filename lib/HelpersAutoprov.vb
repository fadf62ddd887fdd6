Imports System.Configuration
Imports MySqlConnector

'The maker's provisioning library: the application licence and the database access.
Namespace HelpersAutoprov

    Public Class XLicense
        Public Class Enums
            Public Enum Modules
                ACS_Provisioning
            End Enum
        End Class

        Public Class LicBrand
            Public BrandID As Integer
            Public BrandName As String = ""
            Public Enabled As Boolean
        End Class

        Public Class LicLicensing
            Public Enabled As Boolean
        End Class

        Public Class Lic
            Public customerGUID As String = ""
            Public Brands As New List(Of LicBrand)
            Public Modules As New List(Of Enums.Modules)
            Public enableBranding As Boolean
            Public allowDisablePolling As Boolean
            Public Licensing As New LicLicensing
        End Class

        Public Shared Function ModuleIsenabled(lic As Lic, [module] As Enums.Modules) As Boolean
            ' Only membership counts, so a Lic with an empty Modules list enables no module.
            Return lic.Modules.Contains([module])
        End Function

        'asks the licence service; a refused licence grants no brands, no modules and no licensing
        Public Shared Function Load() As Lic
            ' A new Lic starts with an empty customerGUID and empty lists. Only Licensing.Enabled
            ' is filled here, from the service's answer.
            Dim lic As New Lic
            lic.Licensing.Enabled = LicenseService.Grant(lic.customerGUID)
            Return lic
        End Function
    End Class

    Namespace v2

        Public Class DB
            Public Shared Function GetTableName(table As AutoprovConsts.dbTables) As String
                ' The table name is the enum member's name, so dbTables.Phones gives "Phones".
                Return table.ToString()
            End Function

            'run a statement with its values as parameters @p0, @p1, ...
            Friend Shared Function Query(sql As String, ParamArray values() As Object) As DataTable
                ' The table is filled inside Run while the connection is still open.
                ' DataTable.Load reads all the rows, so the result stays usable after the
                ' connection is closed.
                Return Run(sql, values, Function(command)
                                            Dim table As New DataTable
                                            Using reader As MySqlDataReader = command.ExecuteReader()
                                                table.Load(reader)
                                            End Using
                                            Return table
                                        End Function)
            End Function

            Friend Shared Function Execute(sql As String, ParamArray values() As Object) As Integer
                ' Returns the number of affected rows that the server reports.
                Return Run(sql, values, Function(command) command.ExecuteNonQuery())
            End Function

            Private Shared Function Run(Of T)(sql As String, values() As Object, action As Func(Of MySqlCommand, T)) As T
                ' Every call opens its own connection from the "autoprov" connection string. The
                ' command and connection are disposed when action returns or throws, so callers
                ' never hold a connection.
                Using connection As New MySqlConnection(ConfigurationManager.ConnectionStrings("autoprov").ConnectionString),
                      command As New MySqlCommand(sql, connection)
                    ' Values are named by position, so the third value is @p2. A statement that
                    ' uses more placeholders than the values given fails when it runs.
                    For i As Integer = 0 To values.Length - 1
                        command.Parameters.AddWithValue("@p" & i, values(i))
                    Next
                    connection.Open()
                    Return action(command)
                End Using
            End Function
        End Class

        Public Class SQL2
            Public Enum OrderBY
                ASC
                DESC
            End Enum

            'the first row's field, or the type's empty value (a Date in 1899) where there is no row
            Public Shared Function SELECT_SCALAR_FROM_TABLE(table As String, field As String, where As String, type As Type) As Object
                ' The three pieces are written straight into the statement and no parameters are
                ' bound, so where must already be complete SQL. A WHERE clause is always added.
                Dim result As DataTable = DB.Query(String.Format("SELECT {0} FROM {1} WHERE {2}", field, table, where))
                ' A missing row and a NULL field are treated the same way.
                If result.Rows.Count = 0 OrElse result.Rows(0)(0) Is DBNull.Value Then
                    If type Is GetType(Date) Then Return New Date(1899, 12, 31)
                    If type Is GetType(String) Then Return ""
                    ' Any other type gets its default through Activator, so Integer gives 0.
                    Return Activator.CreateInstance(type)
                End If
                ' Converts the field to the requested type, for example a count read as Long to
                ' Integer.
                Return Convert.ChangeType(result.Rows(0)(0), type)
            End Function

            Public Shared Function SELECT_FROM_TABLE(table As String, fields As String, orderField As String, order As OrderBY, where As String, limit As Integer) As DataTable
                Dim sql As String = String.Format("SELECT {0} FROM {1}", fields, table)
                ' Each clause is added only when it is given. Fields "*", table "Phones",
                ' orderField "Description", DESC, an empty where and limit 10 give "SELECT * FROM
                ' Phones ORDER BY Description DESC LIMIT 10". The order enum prints as its name.
                If where <> "" Then sql &= " WHERE " & where
                If orderField <> "" Then sql &= String.Format(" ORDER BY {0} {1}", orderField, order)
                ' A limit of 0 or less means there is no LIMIT clause.
                If limit > 0 Then sql &= " LIMIT " & limit
                Return DB.Query(sql)
            End Function
        End Class

    End Namespace

End Namespace
