Imports System.Globalization
Imports System.Collections.Specialized

'Stand-in for the Telerik.Web.UI controls that the pages use (not served by NuGet): plain HTML inputs
'that render their value and take it back from the post.
Namespace Telerik.Web.UI

    Public Class DateInputSettings
        Public Property DateFormat As String = "d"
        Public Property DisplayDateFormat As String = "d"
    End Class

    Public Class RadDatePicker
        Inherits WebControl
        Implements IPostBackDataHandler

        ''' <summary>
        ''' Only stored in this stub. Telerik's RadDatePicker uses this flag to register its scripts
        ''' with the page's ScriptManager.
        ''' </summary>
        Public Property RegisterWithScriptManager As Boolean
        Public ReadOnly Property DateInput As New DateInputSettings
        Public Property SelectedDate As Date?

        ''' <summary>
        ''' Renders a plain text input without the popup calendar that Telerik's RadDatePicker
        ''' renders.
        ''' </summary>
        Protected Overrides Sub Render(writer As HtmlTextWriter)
            writer.Write("<span class=""RadPicker""><span class=""RadInput""><input type=""text"" class=""riTextBox"" name=""{0}"" id=""{1}"" value=""{2}"" style=""width:{3}"" /></span></span>",
                         UniqueID, ClientID, If(SelectedDate.HasValue, SelectedDate.Value.ToString(DateInput.DisplayDateFormat, CultureInfo.InvariantCulture), ""), Width)
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim posted As String = postCollection(postDataKey)
            Dim value As Date
            If Date.TryParseExact(posted, DateInput.DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, value) Then SelectedDate = value Else SelectedDate = Nothing
            Return False
        End Function

        ''' <summary>
        ''' Empty in this stub, so no SelectedDateChanged event is raised, unlike Telerik's
        ''' RadDatePicker.
        ''' </summary>
        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class

    Public Class RadComboBoxItem
        Public Property Text As String
        Public Property Value As String

        Public Sub New(text As String, value As String)
            Me.Text = text
            Me.Value = value
        End Sub
    End Class

    Public Class RadComboBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Private pSelectedValue As String = ""
        Public ReadOnly Property Items As New List(Of RadComboBoxItem)

        'the posted item, else the first one; Nothing while the list is empty
        Public ReadOnly Property SelectedItem As RadComboBoxItem
            Get
                Return If(Items.Find(Function(i) i.Value = pSelectedValue), Items.FirstOrDefault())
            End Get
        End Property

        Protected Overrides Function SaveViewState() As Object
            Return Items.Select(Function(i) New Pair(i.Text, i.Value)).ToArray()
        End Function

        Protected Overrides Sub LoadViewState(state As Object)
            Items.AddRange(CType(state, Object()).Select(Function(p) New RadComboBoxItem(CType(p, Pair).First, CType(p, Pair).Second)))
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            writer.Write("<select name=""{0}"" id=""{1}"">", UniqueID, ClientID)
            For Each item As RadComboBoxItem In Items
                writer.Write("<option value=""{0}""{1}>{2}</option>", HttpUtility.HtmlAttributeEncode(item.Value),
                             If(item Is SelectedItem, " selected=""selected""", ""), HttpUtility.HtmlEncode(item.Text))
            Next
            writer.Write("</select>")
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            pSelectedValue = postCollection(postDataKey)
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class

End Namespace
