Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports System.Text
Imports System.Threading

'The maker's public helper library: rights, texts, styles, conversions and controls used by the pages.
Namespace HelpersObnorelPublic

    Public Class PageRights
        Public Shared Sub HasPageRights(agent As Agent, page As ePages, level As accessLevels, message As String)
            ' Refused when the page is absent from the agent's rights or when its level is below
            ' the one asked for.
            If Not agent.PageRights.ContainsKey(page) OrElse agent.PageRights(page) < level Then Refuse(message)
        End Sub

        Public Shared Sub HasPageRights(agent As Agent, show As Boolean, edit As Boolean, message As String)
            ' The agent is not consulted here. The caller passes its own show and edit results,
            ' and only both being False refuses.
            If Not (show OrElse edit) Then Refuse(message)
        End Sub

        Public Shared Function HasRight(agent As Agent, right As AutoprovConsts.v2.PageRightsAdmin) As Boolean
            Return agent.AdminRights.Contains(right)
        End Function

        Private Shared Sub Refuse(message As String)
            Dim response As HttpResponse = HttpContext.Current.Response
            ' Clear drops any output already buffered, so the client receives only the 403 status
            ' and the message.
            response.Clear()
            response.StatusCode = 403
            response.Write(message)
            ' End stops the request by throwing ThreadAbortException, so no code after a refused
            ' rights check runs.
            response.End()
        End Sub
    End Class

    Public Class Resources
        Public Enum GeneralStrings
            pt_saving
            pt_savedOK
            pt_savedNOK
        End Enum

        'the texts of every page, in the user's language where the resource file has it
        Public Shared Function GetResourceManager(language As String) As ResourceManager
            ' ResourceManager.GetString uses the thread's UI culture when no culture is passed,
            ' and keys missing for that language fall back to the neutral resources. An unknown
            ' culture name throws here.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(language)
            ' Creates a new manager on every call, with base name "Texts" in this assembly.
            Return New ResourceManager("Texts", GetType(Resources).Assembly)
        End Function

        Public Shared Function GetGeneralString(rm As ResourceManager, name As GeneralStrings, defaultString As String, htmlEncode As Boolean) As String
            ' Keys get the prefix "general_", so pt_saving looks up "general_pt_saving".
            Return Lookup(rm, "general_" & name.ToString(), defaultString, htmlEncode)
        End Function

        Public Shared Sub GetControlString(rm As ResourceManager, resourceFile As String, defaultString As String, isCheckBox As Boolean, control As WebControl)
            ' The key is resourceFile, an underscore and the control's ID, so "scheme" with
            ' lbl_GUID gives "scheme_lbl_GUID".
            Dim text As String = Lookup(rm, resourceFile & "_" & control.ID, defaultString, False)
            ' Only CheckBox or Label work here: when isCheckBox is False, any control that is not
            ' a Label makes DirectCast throw.
            If isCheckBox Then DirectCast(control, CheckBox).Text = text Else DirectCast(control, Label).Text = text
        End Sub

        Public Shared Function GetString(rm As ResourceManager, resourceFile As String, defaultString As String, number As Integer, htmlEncode As Boolean) As String
            ' The file name and number form the key, so "scheme" with 3 gives "scheme_3".
            Return Lookup(rm, resourceFile & "_" & number, defaultString, htmlEncode)
        End Function

        Private Shared Function Lookup(rm As ResourceManager, key As String, defaultString As String, htmlEncode As Boolean) As String
            ' GetString returns Nothing for an unknown key, so the default is used. Encoding
            ' applies to the default as well.
            Dim text As String = If(rm.GetString(key), defaultString)
            Return If(htmlEncode, HttpUtility.HtmlEncode(text), text)
        End Function
    End Class

    Public Class Styles
        Public Shared Sub RegisterStyleBlock(css As StringBuilder, key As String)
            Dim page As Page = CType(HttpContext.Current.Handler, Page)
            ' The key makes the block register once per page, because a second block with the same
            ' key is ignored. False means the style tags are written as given and are not wrapped
            ' in script tags.
            page.ClientScript.RegisterClientScriptBlock(GetType(Styles), key, "<style>" & css.ToString() & "</style>", False)
        End Sub
    End Class

    Namespace Structures
        Public Class Enumm
            Public Property Name As String
            Public Property Value As Integer
        End Class
    End Namespace

    Public Class Converts
        Public Shared Function EnumToGeneric(enumType As Type, orderByValue As Boolean) As List(Of Structures.Enumm)
            ' Takes each member's name and number; CInt on the boxed value gives its underlying
            ' number.
            Dim list As List(Of Structures.Enumm) = [Enum].GetValues(enumType).Cast(Of Object)().
                Select(Function(v) New Structures.Enumm With {.Name = [Enum].GetName(enumType, v), .Value = CInt(v)}).ToList()
            ' Sorts explicitly by number when asked. Otherwise the list keeps the order that
            ' GetValues returned.
            If orderByValue Then list.Sort(Function(a, b) a.Value.CompareTo(b.Value))
            Return list
        End Function
    End Class

    Public Class Common
        Public Shared Function NewGUID(length As Integer) As String
            ' The "N" format has 32 hex digits without hyphens, so length must be between 0 and
            ' 32. Any other length makes Substring throw.
            Return Guid.NewGuid().ToString("N").Substring(0, length)
        End Function

        Public Shared Function FormatDate(value As Date, withTime As Boolean) As String
            ' Any year up to 1899 counts as empty, which covers the 1899 default used for dates.
            ' Other dates print as day.month.year, with 24-hour time when asked.
            If value.Year <= 1899 Then Return ""
            Return value.ToString(If(withTime, "dd.MM.yyyy HH:mm", "dd.MM.yyyy"))
        End Function

        Public Shared Function ArrayToString(list As IEnumerable, separator As String) As String
            ' String.Join turns each item into text, and an empty list gives empty text.
            Return String.Join(separator, list.Cast(Of Object)())
        End Function

        Public Shared Function IsGlobalIpTelSuperAdmin(customerGUID As String, agentType As Enums.AgentType) As Boolean
            ' Both conditions are needed: a SUPERADMIN with an empty customerGUID does not count.
            Return customerGUID <> "" AndAlso agentType = Enums.AgentType.SUPERADMIN
        End Function
    End Class

    Public Class Controls
        Public Shared Sub SetSelectedItem(list As ListControl, value As Object)
            ' The selection is cleared first because a DropDownList allows only one selected item,
            ' and selecting a second one would throw.
            list.ClearSelection()
            ' Matches on the text form of the value, so 2 matches an item whose value is "2". No
            ' match leaves nothing selected.
            Dim item As ListItem = list.Items.FindByValue(CStr(value))
            If item IsNot Nothing Then item.Selected = True
        End Sub

        'a checkbox posts its name only when it is ticked
        Public Shared Function GetCheckBoxValue(checkBox As CheckBox) As Integer
            ' Reads the raw form post instead of Checked and returns 1 or 0, the integer flag form
            ' that Save takes.
            Return If(HttpContext.Current.Request.Form(checkBox.UniqueID) Is Nothing, 0, 1)
        End Function
    End Class

    Namespace Notification
        Public Class DialogBox
            Public Shared Sub ShowDialogBox(text As String, isOK As Boolean, seconds As Integer)
                Dim page As Page = CType(HttpContext.Current.Handler, Page)
                ' The fixed key "dialogBox" means only the first dialog registered on a page
                ' appears. The text goes into the HTML exactly as given.
                page.ClientScript.RegisterStartupScript(GetType(DialogBox), "dialogBox", String.Format(
                    "<div id='dialogBox' class='dialogBox {0}'>{1}</div><script>setTimeout(function(){{document.getElementById('dialogBox').style.display='none';}}, {2});</script>",
                    If(isOK, "ok", "nok"), text, seconds * 1000), False)
            End Sub
        End Class
    End Namespace

    Namespace Enums
        Public Enum AgentType
            SUPERADMIN = 0
            ADMIN = 1
            EDITOR = 2
            RESELLER = 3
        End Enum
    End Namespace

    Public Class Data
        'each row becomes a T whose properties take the values of the columns of the same name
        Public Shared Function DataTableToList(Of T As New)(table As DataTable) As List(Of T)
            Dim list As New List(Of T)
            For Each row As DataRow In table.Rows
                ' T needs a parameterless constructor, which the "As New" constraint guarantees.
                Dim item As New T
                For Each column As DataColumn In table.Columns
                    ' GetProperty matches the column name exactly, case included, and columns with
                    ' no matching property are skipped.
                    Dim prop As PropertyInfo = GetType(T).GetProperty(column.ColumnName)
                    ' NULL fields leave the property at its default. Other values are converted to
                    ' the property's type, for example a numeric Price column to Decimal.
                    If prop IsNot Nothing AndAlso row(column) IsNot DBNull.Value Then prop.SetValue(item, Convert.ChangeType(row(column), prop.PropertyType))
                Next
                list.Add(item)
            Next
            Return list
        End Function
    End Class

End Namespace
