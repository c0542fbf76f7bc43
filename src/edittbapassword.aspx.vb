Partial Public Class passwords_Shared_edittbapassword
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Controls declared in the page markup; WithEvents lets the handlers below bind to their
    ''' events through Handles clauses.
    ''' </summary>
    Protected WithEvents litHead As Literal
    Protected WithEvents Head1 As HtmlHead
    Protected WithEvents RadCodeBlock1 As RadCodeBlock
    Protected WithEvents RadCodeBlock3 As RadCodeBlock
    Protected WithEvents RadScriptManager1 As RadScriptManager
    Protected WithEvents RadAjaxManager1 As RadAjaxManager
    Protected WithEvents Image1 As Image
    Protected WithEvents Image2 As Image
    Protected WithEvents Image3 As Image
    ''' <summary>
    ''' Its values Expires_Never, Expires_In and Expires_At decide which inputs Page_PreRender
    ''' enables and which expiry SaveChangesButton_Click writes.
    ''' </summary>
    Protected WithEvents TimeBasedRadioList As RadioButtonList
    Protected WithEvents TBA_Expires_In_Days As TextBox
    Protected WithEvents TBA_Expires_In_Hours As TextBox
    Protected WithEvents TBA_Expires_In_Minutes As TextBox
    Protected WithEvents Label8 As Label
    Protected WithEvents Label10 As Label
    Protected WithEvents TBA_Expires_At_Date As RadDatePicker
    Protected WithEvents TBA_Expires_At_Time As RadTimePicker
    Protected WithEvents ResetPasswordAccessExpires As CheckBox
    Protected WithEvents ResetPasswordAccessExpiresDIV As HtmlGenericControl
    Protected WithEvents TBA_AccessExpiresOnPasswordChange As CheckBox
    Protected WithEvents OnPasswordChangeFieldSet As HtmlGenericControl
    Protected WithEvents SaveButton As LinkButton
    Protected WithEvents CancelButton As LinkButton
    Protected WithEvents SaveChangesButton As LinkButton
    Protected WithEvents MainPanel As RadAjaxPanel
    Protected WithEvents form1 As HtmlForm

    'The password permissions' expiry settings, one element each
    Private ReadOnly Property PermissionsFile As String
        Get
            ' MapPath turns the application-relative path into a disk path; the whole file is read
            ' on first load and read and rewritten again on each save.
            Return Server.MapPath("~/App_Data/permissions.xml")
        End Get
    End Property

    Private Function FindPermission(permissions As XDocument) As XElement
        ' The element whose id attribute equals the PermissionID query value; First throws when
        ' none matches, so every request, postbacks included, must carry that query string.
        Return permissions.Root.<permission>.First(Function(p) p.@id = Request.QueryString("PermissionID"))
    End Function

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Only the first GET fills the controls from the file, so on postbacks the user's
            ' posted choices are not overwritten.
            Dim permission = FindPermission(XDocument.Load(PermissionsFile))
            ' A missing attribute yields Nothing, which equals "" in Visual Basic, so a permission
            ' without expiry keeps the list's default item.
            If permission.@expires <> "" Then
                ' For example "2027-03-31T17:30:00" shows 2027-03-31 in the date picker, and the
                ' time picker uses the time of day, 17:30.
                Dim expires = Date.Parse(permission.@expires, CultureInfo.InvariantCulture)
                TimeBasedRadioList.SelectedValue = "Expires_At"
                TBA_Expires_At_Date.SelectedDate = expires.Date
                TBA_Expires_At_Time.SelectedDate = expires
            End If
            ResetPasswordAccessExpires.Checked = CBool(permission.@resetPassword)
            TBA_AccessExpiresOnPasswordChange.Checked = CBool(permission.@removeOnPasswordChange)
        End If
    End Sub

    'The fields follow the chosen option, on first load and after each change of it
    Private Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        ' PreRender runs after postback events, so the enabled state reflects the option just
        ' posted.
        Dim choice = TimeBasedRadioList.SelectedValue
        TBA_Expires_In_Days.Enabled = choice = "Expires_In"
        TBA_Expires_In_Hours.Enabled = choice = "Expires_In"
        TBA_Expires_In_Minutes.Enabled = choice = "Expires_In"
        TBA_Expires_At_Date.Enabled = choice = "Expires_At"
        TBA_Expires_At_Time.Enabled = choice = "Expires_At"
        ' An invisible control is not rendered at all, so for Never the reset checkbox is not
        ' posted back and keeps the value it loaded with.
        ResetPasswordAccessExpiresDIV.Visible = choice <> "Expires_Never"
    End Sub

    Private Sub SaveChangesButton_Click(sender As Object, e As EventArgs) Handles SaveChangesButton.Click
        ' The file is read again at save time; only this permission's three attributes change and
        ' every other element is written back as read.
        Dim permissions = XDocument.Load(PermissionsFile)
        Dim permission = FindPermission(permissions)
        Select Case TimeBasedRadioList.SelectedValue
            Case "Expires_In"
                ' Relative to the server's local clock at save time: with 1, 2 and 3 typed at
                ' 10:00 on 2028-05-06, "s" stores "2028-05-07T12:03:00", without fractional
                ' seconds.
                permission.@expires = Now.AddDays(TBA_Expires_In_Days.Text).AddHours(TBA_Expires_In_Hours.Text).AddMinutes(TBA_Expires_In_Minutes.Text).ToString("s")
            Case "Expires_At"
                ' The date picker's day plus the time picker's time of day, for example 2028-05-06
                ' and 09:15 give "2028-05-06T09:15:00".
                permission.@expires = (TBA_Expires_At_Date.SelectedDate.Value.Date + TBA_Expires_At_Time.SelectedDate.Value.TimeOfDay).ToString("s")
            Case Else
                ' Assigning Nothing through the attribute axis removes the attribute, which
                ' Page_Load then reads as no expiry.
                permission.@expires = Nothing
        End Select
        ' Booleans are stored as "True" or "False", the strings CBool reads back on load.
        permission.@resetPassword = ResetPasswordAccessExpires.Checked
        permission.@removeOnPasswordChange = TBA_AccessExpiresOnPasswordChange.Checked
        permissions.Save(PermissionsFile)
        ' The response calls the page's client-side CloseAndRebind function; the tests look for
        ' this script to know a save finished.
        ClientScript.RegisterStartupScript(Me.GetType(), "CloseAndRebind", "CloseAndRebind();", True)
    End Sub

End Class
