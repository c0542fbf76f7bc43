' Drives the dialog over HTTP in the host that ./site starts (SITE_URL), as a browser would:
' GET the page, then post its form back; what is saved is read back from the data file (DATA_FILE).
Public Class EditTbaPasswordTests
    Implements IDisposable

    Private ReadOnly DataFile As String = Environment.GetEnvironmentVariable("DATA_FILE")
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test snapshots the data file here.
    ''' </summary>
    Private ReadOnly StoredData As String = File.ReadAllText(DataFile)
    ''' <summary>
    ''' The trailing slash keeps the relative page URL under passwords/shared/.
    ''' </summary>
    Private ReadOnly Client As New HttpClient With {.BaseAddress = New Uri(Environment.GetEnvironmentVariable("SITE_URL") & "/passwords/shared/")}

    ''' <summary>
    ''' Puts the snapshot back after each test, so saves made by one test never change what another
    ''' test reads.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(DataFile, StoredData)
    End Sub

    Private Function Url(permissionId As String) As String
        Return "edittbapassword.aspx?PermissionID=" & permissionId
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        ' Group 1 is empty when the attribute is absent, so a missing attribute reads as "".
        Return Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value
    End Function

    ' Posts the form back with what a browser sends (enabled inputs, checked boxes and radios), the event target and the changes.
    Private Function PostBack(page As String, permissionId As String, target As String, ParamArray changes As String()) As String
        ' Keyed by name, so radios sharing a name collapse to the one checked, and later changes
        ' override what was scraped.
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(page, "<input [^>]*>")
            Dim type = Attribute(input.Value, "type")
            ' Browsers post neither disabled inputs nor unchecked boxes and radios.
            If input.Value.Contains("disabled=") OrElse ((type = "checkbox" OrElse type = "radio") AndAlso Not input.Value.Contains("checked=")) Then Continue For
            ' Checkboxes send "on", a browser's default value; other values are decoded because
            ' the markup holds them HTML-encoded.
            form(Attribute(input.Value, "name")) = If(type = "checkbox", "on", WebUtility.HtmlDecode(Attribute(input.Value, "value")))
        Next
        ' ASP.NET reads __EVENTTARGET to decide which control raised the postback and so which
        ' handler runs.
        form("__EVENTTARGET") = target
        ' Changes come as name and value pairs, for example "TBA_Expires_In_Days", "1".
        For i = 0 To changes.Length - 1 Step 2
            form(changes(i)) = changes(i + 1)
        Next
        Dim response = Client.PostAsync(Url(permissionId), New FormUrlEncodedContent(form)).Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ' Opens the dialog and chooses an option: item 0 Never, 1 In, 2 At.
    Private Function Choose(permissionId As String, item As Integer) As String
        Dim page = Client.GetStringAsync(Url(permissionId)).Result
        ' Item 2, for example, posts target TimeBasedRadioList_2 with the list's value Expires_At.
        Return PostBack(page, permissionId, "TimeBasedRadioList_" & item, "TimeBasedRadioList", {"Expires_Never", "Expires_In", "Expires_At"}(item))
    End Function

    Private Function Save(page As String, permissionId As String, ParamArray changes As String()) As XElement
        ' Only SaveChangesButton_Click registers this script, so its presence shows the save ran
        ' before the file is read back.
        Assert.Contains("CloseAndRebind();", PostBack(page, permissionId, "SaveChangesButton", changes))
        Return XDocument.Load(DataFile).Root.<permission>.Single(Function(p) p.@id = permissionId)
    End Function

    Private Shared Function IsDisabled(page As String, id As String) As Boolean
        ' An id that is not rendered gives an empty match and so reads as enabled.
        Return Regex.Match(page, "<input [^>]*id=""" & id & """[^>]*>").Value.Contains("disabled=")
    End Function

    <Fact>
    Public Sub ShowsTheStoredSettings()
        Dim expiring = Client.GetStringAsync(Url("2")).Result
        Assert.Contains("value=""Expires_At"" checked=""checked""", expiring)
        ' The alternation accepts the value before or after the id, whichever order the attributes
        ' render in.
        Assert.Matches("id=""TBA_Expires_At_Date""[^>]*value=""2027-03-31""|value=""2027-03-31""[^>]*id=""TBA_Expires_At_Date""", expiring)
        Assert.Contains("name=""TBA_Expires_At_Time"" value=""17:30""", expiring)
        Assert.Contains("id=""ResetPasswordAccessExpires"" type=""checkbox"" name=""ResetPasswordAccessExpires"" checked=""checked""", expiring)
        Assert.Contains("id=""TBA_AccessExpiresOnPasswordChange"" type=""checkbox"" name=""TBA_AccessExpiresOnPasswordChange"" />", expiring)
        Assert.True(IsDisabled(expiring, "TBA_Expires_In_Days"))
        Assert.False(IsDisabled(expiring, "TBA_Expires_At_Time"))

        Dim never = Client.GetStringAsync(Url("3")).Result
        Assert.Contains("value=""Expires_Never"" checked=""checked""", never)
        Assert.True(IsDisabled(never, "TBA_Expires_At_Date"))
        ' With Never the reset option's container is not rendered at all.
        Assert.DoesNotContain("ResetPasswordAccessExpiresDIV", never)
        Assert.Contains("name=""TBA_AccessExpiresOnPasswordChange"" checked=""checked""", never)
    End Sub

    <Fact>
    Public Sub ChoosingInEnablesTheInBoxesAndDisablesThePickers()
        Dim page = Choose("1", 1)
        Assert.False(IsDisabled(page, "TBA_Expires_In_Days"))
        Assert.False(IsDisabled(page, "TBA_Expires_In_Minutes"))
        Assert.True(IsDisabled(page, "TBA_Expires_At_Date"))
        Assert.True(IsDisabled(page, "TBA_Expires_At_Time"))
        Assert.Contains("ResetPasswordAccessExpiresDIV", page)
    End Sub

    <Fact>
    Public Sub SavingInStoresNowPlusTheTimeTyped()
        Dim permission = Save(Choose("1", 1), "1", "TBA_Expires_In_Days", "1", "TBA_Expires_In_Hours", "2", "TBA_Expires_In_Minutes", "3", "ResetPasswordAccessExpires", "on")
        Dim expected = Date.Now.AddDays(1).AddHours(2).AddMinutes(3)
        ' The expected time is taken after the save and the stored value drops fractional seconds,
        ' so the stored time lies within the minute before it.
        Assert.InRange(Date.Parse(permission.@expires), expected.AddMinutes(-1), expected)
        Assert.Equal("True", permission.@resetPassword)
    End Sub

    <Fact>
    Public Sub SavingAtStoresThePickedDateAtThePickedTime()
        Dim permission = Save(Choose("1", 2), "1", "TBA_Expires_At_Date", "2028-05-06", "TBA_Expires_At_Time", "09:15", "TBA_AccessExpiresOnPasswordChange", "on")
        Assert.Equal("2028-05-06T09:15:00", permission.@expires)
        ' The reset box is posted as the dialog rendered it, so False is permission 1's stored
        ' value.
        Assert.Equal("False", permission.@resetPassword)
        Assert.Equal("True", permission.@removeOnPasswordChange)
    End Sub

    <Fact>
    Public Sub SavingNeverStoresNoExpiry()
        Dim permission = Save(Choose("2", 0), "2", "TBA_AccessExpiresOnPasswordChange", "on")
        Assert.Null(permission.@expires)
        ' The reset checkbox is hidden under Never and not posted, so permission 2's stored True
        ' survives the save.
        Assert.Equal("True", permission.@resetPassword)
        Assert.Equal("True", permission.@removeOnPasswordChange)
    End Sub

End Class
