Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class passwords_shared_edittbapassword_aspx
        Inherits Global.passwords_Shared_edittbapassword

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/passwords/shared/edittbapassword.aspx"
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function BuildLitHead() As Literal
            Dim headLiteral As New Literal()
            litHead = headLiteral
            headLiteral.ID = "litHead"
            Return headLiteral
        End Function

        Private Function BuildSkinLinkBlock() As Telerik.Web.UI.RadCodeBlock
            Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
            codeBlock.SetRenderMethodDelegate(AddressOf RenderSkinLinkBlock)
            Return codeBlock
        End Function

        Private Sub RenderSkinLinkBlock(writer As HtmlTextWriter, parameterContainer As Control)
            writer.Write(vbCrLf & "            <link href=""")
            writer.Write(Telerik.Web.SkinRegistrar.GetWebResourceUrl(Me.Page, GetType(Telerik.Web.UI.RadGrid), "Telerik.Web.UI.Skins.Metro.Common.radActionsSprite.png"))
            writer.Write("""" & vbCrLf & "                                runat=""server"" rel=""stylesheet"" type=""text/css"" />   " & vbCrLf & "    ")
        End Sub

        Private Function BuildStyleBlock() As LiteralControl
            Return New LiteralControl(vbCrLf &
                " <style type=""text/css"">" & vbCrLf &
                "    html,body,form " & vbCrLf &
                "    { " & vbCrLf &
                "    /* We need to change the autoflow here compare to stylesheet-7000.css as we are using a table to wrap all content so the Password Strength image will scroll with the page. " & vbCrLf &
                "        To ensure the image scrolls we need 'position: absolute' on the wrapping table */" & vbCrLf &
                "    overflow: auto; " & vbCrLf &
                "    padding: 0;" & vbCrLf &
                "    margin: 0;" & vbCrLf &
                "    height: 100%; " & vbCrLf &
                "} " & vbCrLf &
                "</style>" & vbCrLf)
        End Function

        Private Function BuildScriptBlock() As LiteralControl
            Return New LiteralControl(vbCrLf &
                "<script type=""text/javascript"">" & vbCrLf &
                "    $(document).ready(function () {" & vbCrLf &
                "        ResizeWindow();" & vbCrLf &
                "    });" & vbCrLf &
                vbCrLf &
                "    //Automatically resize the window based on the different browser types" & vbCrLf &
                "    function ResizeWindow() {" & vbCrLf &
                "        //Get the Rad Window" & vbCrLf &
                "        var oWindow = GetRadWindow();" & vbCrLf &
                "        var BrowserHeight = $(window.top).height();" & vbCrLf &
                "        var x = $('#innerPageContainer').outerHeight();" & vbCrLf &
                "        var requiredHeight = x + 75; //Add extra height for the footer" & vbCrLf &
                vbCrLf &
                "        if (requiredHeight > BrowserHeight) {" & vbCrLf &
                "            //Since the RadWindow is higher than the browser window, we need to allow overflow to occur" & vbCrLf &
                "            changecss('html', 'overflow', 'auto')" & vbCrLf &
                "            changecss('body', 'overflow', 'auto')" & vbCrLf &
                "            changecss('form', 'overflow', 'auto')" & vbCrLf &
                "            $('#innerPageContainer').height(requiredHeight); //Give the innerpage a little more height so we can see the entire page when scrolling occurs" & vbCrLf &
                "            oWindow.set_height(BrowserHeight - 20);" & vbCrLf &
                "        }" & vbCrLf &
                "        else {" & vbCrLf &
                "            oWindow.set_height(requiredHeight);" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        oWindow.center();" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                vbTab & "//This code is used to provide a reference to the radwindow ""wrapper""" & vbCrLf &
                vbTab & "function GetRadWindow() {" & vbCrLf &
                vbTab & vbTab & "var oWindow = null;" & vbCrLf &
                vbTab & vbTab & "if (window.radWindow) oWindow = window.radWindow; //Will work in Moz in all cases, including clasic dialog" & vbCrLf &
                vbTab & vbTab & "else if (window.frameElement.radWindow) oWindow = window.frameElement.radWindow; //IE (and Moz as well)" & vbCrLf &
                vbTab & vbTab & "return oWindow;" & vbCrLf &
                vbTab & "}" & vbCrLf &
                vbCrLf &
                vbTab & "function Cancel_Clicked() {" & vbCrLf &
                vbTab & vbTab & "var oWindow = GetRadWindow();" & vbCrLf &
                vbTab & vbTab & "oWindow.close(""Confirmed"");" & vbCrLf &
                vbTab & "}" & vbCrLf &
                vbCrLf &
                vbTab & "function CloseAndRebind() {" & vbCrLf &
                vbTab & vbTab & vbCrLf &
                vbTab & "    top.frames['shell_frame'].refreshPasswordsPermissionsGrid();" & vbCrLf &
                vbTab & "    GetRadWindow().close();" & vbTab & "    " & vbCrLf &
                vbTab & "}" & vbCrLf &
                vbCrLf &
                vbTab & "function initiateSave() {" & vbCrLf &
                vbCrLf &
                vbTab & "    //Need to validate the fields before we can move on" & vbCrLf &
                vbTab & "    if (clientSideValidation() != false) {" & vbCrLf &
                vbCrLf &
                vbTab & "        //We using a second hidden button to execute the backend code, as we could do the javascript validation, code-behind work, and refreshUserAccountsGrid/window close all from the one button" & vbCrLf &
                vbTab & "        window.location.href = document.getElementById('SaveChangesButton').href; //.click() doesn't work in Firefox and Chrome, so had to replace with this" & vbCrLf &
                vbCrLf &
                vbTab & "    }" & vbCrLf &
                vbTab & "    return false;" & vbCrLf &
                vbTab & "}" & vbCrLf &
                vbCrLf &
                vbTab & "// We're performing all the validation with javascript as we need conditional validation, and you can't mix javascript validation and asp.validators from the one submit button" & vbCrLf &
                vbTab & "function clientSideValidation() {" & vbCrLf &
                "    " & vbCrLf &
                vbTab & "    var radio = document.getElementsByName(""TimeBasedRadioList"");" & vbCrLf &
                vbTab & "    for (var j = 0; j < radio.length; j++) {" & vbCrLf &
                vbTab & "        if (radio[j].checked) {" & vbCrLf &
                vbCrLf &
                vbTab & "            //Performing validation if the user has chosen Expires Never - //We don't actually need any validation for 'Expires Never'" & vbCrLf &
                vbTab & "            if (radio[j].value == 'Expires_Never') {" & vbTab & "                " & vbCrLf &
                vbTab & "                return true;" & vbCrLf &
                vbTab & "            }" & vbCrLf &
                vbCrLf &
                vbTab & "            //Performing validation if the user has chosen Expires In" & vbCrLf &
                vbTab & "            //If the user has chosen for a Time Based Access we need to confirm the user hasn't left the default 0's in place for the 'In' textboxes" & vbCrLf &
                vbTab & "            if (radio[j].value == 'Expires_In') {" & vbCrLf &
                vbTab & "                var Validator_TBA_Expires_In_Days = /^\d+$/;" & vbCrLf &
                vbTab & "                var Validator_TBA_Expires_In_Hours = /^\d+$/;" & vbCrLf &
                vbTab & "                var Validator_TBA_Expires_In_Minutes = /^\d+$/;" & vbCrLf &
                vbTab & "                " & vbCrLf &
                vbTab & "                if (document.getElementById('TBA_Expires_In_Days').value == '0' && document.getElementById('TBA_Expires_In_Hours').value == '0' && document.getElementById('TBA_Expires_In_Minutes').value == '0') {" & vbCrLf &
                vbTab & "                    alert(""You must specify at least one value for the Days, Hours and Minutes fields."");" & vbCrLf &
                vbTab & "                    return false;" & vbCrLf &
                vbTab & "                }" & vbCrLf &
                vbCrLf &
                vbTab & "                if (!Validator_TBA_Expires_In_Days.test(document.getElementById('TBA_Expires_In_Days').value)) {" & vbCrLf &
                vbTab & "                    alert('Please enter a positive integer value for the Days field.');" & vbCrLf &
                vbTab & "                    return false;" & vbCrLf &
                vbTab & "                }" & vbCrLf &
                vbCrLf &
                vbTab & "                if (!Validator_TBA_Expires_In_Hours.test(document.getElementById('TBA_Expires_In_Hours').value)) {" & vbCrLf &
                vbTab & "                    alert('Please enter a positive integer value for the Hours field.');" & vbCrLf &
                vbTab & "                    return false;" & vbCrLf &
                vbTab & "                }" & vbCrLf &
                vbCrLf &
                vbTab & "                if (!Validator_TBA_Expires_In_Minutes.test(document.getElementById('TBA_Expires_In_Minutes').value)) {" & vbCrLf &
                vbTab & "                    alert('Please enter a positive integer value for the Minutes field.');" & vbCrLf &
                vbTab & "                    return false;" & vbCrLf &
                vbTab & "                }" & vbCrLf &
                vbTab & "            }" & vbCrLf &
                vbCrLf &
                vbTab & "            //Performing validation if the user has chosen Expires At. Need to ensure both fields have values in them - we're not validating correct data and time though" & vbCrLf &
                vbTab & "            if (radio[j].value == 'Expires_At') {" & vbCrLf &
                vbTab & "                " & vbCrLf &
                vbTab & "                if (document.getElementById('TBA_Expires_At_Date').value == '' || document.getElementById('TBA_Expires_At_Time').value == '') {" & vbCrLf &
                vbTab & "                    alert(""You must specify values for the Date & Time fields.."");" & vbCrLf &
                vbTab & "                    return false;" & vbCrLf &
                vbTab & "                }" & vbCrLf &
                vbTab & "            }" & vbCrLf &
                vbTab & "        }" & vbCrLf &
                vbTab & "    }" & vbCrLf &
                vbTab & "}" & vbCrLf &
                "</script>" & vbCrLf)
        End Function

        Private Function BuildRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
            Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
            RadCodeBlock1 = codeBlock
            codeBlock.ID = "RadCodeBlock1"
            DirectCast(codeBlock, IParserAccessor).AddParsedSubObject(BuildScriptBlock())
            Return codeBlock
        End Function

        Private Function BuildHead1() As HtmlHead
            Dim pageHead As New HtmlHead("head")
            Head1 = pageHead
            pageHead.ID = "Head1"
            Dim parser As IParserAccessor = pageHead
            parser.AddParsedSubObject(BuildStylesheetLink())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/jquery-3.3.1.min.js""></script>" & vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/cs_library-8397.min.js""></script>" & vbCrLf & vbTab))
            parser.AddParsedSubObject(New HtmlTitle())
            parser.AddParsedSubObject(BuildLitHead())
            parser.AddParsedSubObject(BuildSkinLinkBlock())
            parser.AddParsedSubObject(BuildStyleBlock())
            parser.AddParsedSubObject(BuildRadCodeBlock1())
            Return pageHead
        End Function

        Private Function BuildRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim scriptManager As New Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = scriptManager
            scriptManager.ID = "RadScriptManager1"
            scriptManager.AsyncPostBackTimeout = 3600
            Return scriptManager
        End Function

        Private Function BuildRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
            Dim ajaxManager As New Telerik.Web.UI.RadAjaxManager()
            RadAjaxManager1 = ajaxManager
            ajaxManager.ApplyStyleSheetSkin(Me)
            ajaxManager.ID = "RadAjaxManager1"
            DirectCast(ajaxManager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")

            Dim updatedControl As New Telerik.Web.UI.AjaxUpdatedControl()
            updatedControl.ControlID = "SaveButton"
            updatedControl.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline

            Dim setting As New Telerik.Web.UI.AjaxSetting()
            setting.AjaxControlID = "SaveButton"
            setting.UpdatedControls.Add(updatedControl)

            ajaxManager.AjaxSettings.Add(setting)
            Return ajaxManager
        End Function

        Private Function BuildImage2() As Image
            Dim titleImage As New Image()
            Image2 = titleImage
            titleImage.ApplyStyleSheetSkin(Me)
            titleImage.ID = "Image2"
            titleImage.ImageUrl = "~/images/black-view-members-16.png"
            titleImage.ImageAlign = ImageAlign.Baseline
            Return titleImage
        End Function

        Private Function BuildRadCodeBlock3() As Telerik.Web.UI.RadCodeBlock
            Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
            RadCodeBlock3 = codeBlock
            codeBlock.ID = "RadCodeBlock3"
            DirectCast(codeBlock, IParserAccessor).AddParsedSubObject(New LiteralControl(vbCrLf &
                StrDup(7, vbTab) & "To modify the time based access, please use the appropriate options below.<br /><br />" & vbCrLf &
                StrDup(6, vbTab)))
            Return codeBlock
        End Function

        Private Function BuildImage1() As Image
            Dim hintImage As New Image()
            Image1 = hintImage
            hintImage.ApplyStyleSheetSkin(Me)
            hintImage.ID = "Image1"
            hintImage.ImageUrl = "~/images/comment.png"
            hintImage.ToolTip = "You can specify time based access for the<br />selected Users, or Security Groups, by chosing <br />one of the options below."
            Return hintImage
        End Function

        Private Function BuildTimeBasedRadioList() As RadioButtonList
            Dim radioList As New RadioButtonList()
            TimeBasedRadioList = radioList
            radioList.ApplyStyleSheetSkin(Me)
            radioList.ID = "TimeBasedRadioList"
            radioList.RepeatDirection = RepeatDirection.Vertical
            radioList.AutoPostBack = True
            radioList.CellSpacing = 10

            Dim neverItem As New ListItem()
            neverItem.Selected = True
            neverItem.Value = "Expires_Never"
            neverItem.Text = "Never"
            radioList.Items.Add(neverItem)

            Dim inItem As New ListItem()
            inItem.Value = "Expires_In"
            inItem.Text = "In:"
            radioList.Items.Add(inItem)

            Dim atItem As New ListItem()
            atItem.Value = "Expires_At"
            atItem.Text = "At:"
            radioList.Items.Add(atItem)

            Return radioList
        End Function

        Private Function BuildTBA_Expires_In_Days() As TextBox
            Dim box As New TextBox()
            TBA_Expires_In_Days = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "TBA_Expires_In_Days"
            box.Width = New Unit(20.0, UnitType.Pixel)
            box.MaxLength = 50
            box.Text = "0"
            box.Enabled = False
            Return box
        End Function

        Private Function BuildTBA_Expires_In_Hours() As TextBox
            Dim box As New TextBox()
            TBA_Expires_In_Hours = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "TBA_Expires_In_Hours"
            box.Width = New Unit(20.0, UnitType.Pixel)
            box.MaxLength = 50
            box.Text = "0"
            box.Enabled = False
            Return box
        End Function

        Private Function BuildTBA_Expires_In_Minutes() As TextBox
            Dim box As New TextBox()
            TBA_Expires_In_Minutes = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "TBA_Expires_In_Minutes"
            box.Width = New Unit(20.0, UnitType.Pixel)
            box.MaxLength = 50
            box.Text = "0"
            box.Enabled = False
            Return box
        End Function

        Private Function BuildLabel8() As Label
            Dim dateLabel As New Label()
            Label8 = dateLabel
            dateLabel.ApplyStyleSheetSkin(Me)
            dateLabel.ID = "Label8"
            dateLabel.Text = "Date:"
            Return dateLabel
        End Function

        Private Function BuildTBA_Expires_At_Date() As Telerik.Web.UI.RadDatePicker
            Dim picker As New Telerik.Web.UI.RadDatePicker()
            TBA_Expires_At_Date = picker
            picker.ApplyStyleSheetSkin(Me)
            picker.ID = "TBA_Expires_At_Date"
            picker.Width = New Unit(100.0, UnitType.Pixel)
            picker.Skin = "Metro"
            DirectCast(picker, IAttributeAccessor).SetAttribute("Style", "vertical-align: middle;")
            picker.DateInput.ID = "DateEndPeriod"
            Return picker
        End Function

        Private Function BuildLabel10() As Label
            Dim timeLabel As New Label()
            Label10 = timeLabel
            timeLabel.ApplyStyleSheetSkin(Me)
            timeLabel.ID = "Label10"
            timeLabel.Text = "Time:"
            Return timeLabel
        End Function

        Private Function BuildTBA_Expires_At_Time() As Telerik.Web.UI.RadTimePicker
            Dim picker As New Telerik.Web.UI.RadTimePicker()
            TBA_Expires_At_Time = picker
            picker.ApplyStyleSheetSkin(Me)
            picker.ID = "TBA_Expires_At_Time"
            picker.Width = New Unit(100.0, UnitType.Pixel)
            picker.Skin = "Metro"
            DirectCast(picker, IAttributeAccessor).SetAttribute("Style", "vertical-align: middle;")
            picker.DateInput.ID = "TimeEndPeriod"
            Return picker
        End Function

        Private Function BuildResetPasswordAccessExpires() As CheckBox
            Dim resetBox As New CheckBox()
            ResetPasswordAccessExpires = resetBox
            resetBox.ApplyStyleSheetSkin(Me)
            resetBox.ID = "ResetPasswordAccessExpires"
            resetBox.Text = "Automatically generate new Password when this access expires (uses the Password List's Password Generator options, and will execute any associated Password Reset Tasks if there are any)"
            Return resetBox
        End Function

        Private Function BuildResetPasswordAccessExpiresDIV() As HtmlGenericControl
            Dim container As New HtmlGenericControl("div")
            ResetPasswordAccessExpiresDIV = container
            container.ID = "ResetPasswordAccessExpiresDIV"
            DirectCast(container, IAttributeAccessor).SetAttribute("style", "padding-left: 10px;")
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(33, " "c) & "<br />" & vbCrLf & StrDup(33, " "c)))
            parser.AddParsedSubObject(BuildResetPasswordAccessExpires())
            parser.AddParsedSubObject(New LiteralControl("<br /><br />" & vbCrLf & StrDup(28, " "c)))
            Return container
        End Function

        Private Function BuildImage3() As Image
            Dim hintImage As New Image()
            Image3 = hintImage
            hintImage.ApplyStyleSheetSkin(Me)
            hintImage.ID = "Image3"
            hintImage.ImageUrl = "~/images/comment.png"
            hintImage.ToolTip = "You can choose to have the access<br />automatically removed as soon as a <br />user changes the password."
            Return hintImage
        End Function

        Private Function BuildTBA_AccessExpiresOnPasswordChange() As CheckBox
            Dim removeBox As New CheckBox()
            TBA_AccessExpiresOnPasswordChange = removeBox
            removeBox.ApplyStyleSheetSkin(Me)
            removeBox.ID = "TBA_AccessExpiresOnPasswordChange"
            removeBox.Text = "Remove Access on Next Password Change"
            Return removeBox
        End Function

        Private Function BuildOnPasswordChangeFieldSet() As HtmlGenericControl
            Dim fieldSet As New HtmlGenericControl("fieldset")
            OnPasswordChangeFieldSet = fieldSet
            fieldSet.ID = "OnPasswordChangeFieldSet"
            DirectCast(fieldSet, IAttributeAccessor).SetAttribute("style", "width: 430px; height: 120px;")
            Dim parser As IParserAccessor = fieldSet
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<legend>Access Expires when Password Changes : "))
            parser.AddParsedSubObject(BuildImage3())
            parser.AddParsedSubObject(New LiteralControl("</legend>" & vbCrLf &
                StrDup(7, vbTab) & "<div style=""padding: 10px"">" & vbCrLf &
                StrDup(8, vbTab) & "If you would like to have the access removed on next Password change, please select this checkbox." & vbCrLf &
                StrDup(8, vbTab) & "<br /><br />" & vbCrLf &
                StrDup(8, vbTab)))
            parser.AddParsedSubObject(BuildTBA_AccessExpiresOnPasswordChange())
            parser.AddParsedSubObject(New LiteralControl("<br /><br />" & vbCrLf &
                StrDup(8, vbTab) & "<br /><br />" & vbCrLf &
                StrDup(7, vbTab) & "</div>" & vbCrLf &
                StrDup(6, vbTab)))
            Return fieldSet
        End Function

        Private Function BuildSaveButton() As LinkButton
            Dim button As New LinkButton()
            SaveButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "SaveButton"
            button.Text = "Save"
            button.CssClass = "stLink2"
            button.OnClientClick = "initiateSave();"
            Return button
        End Function

        Private Function BuildCancelButton() As LinkButton
            Dim button As New LinkButton()
            CancelButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "CancelButton"
            button.Text = "Cancel"
            button.CssClass = "stLink2"
            button.CausesValidation = False
            button.OnClientClick = "Cancel_Clicked();"
            DirectCast(button, IAttributeAccessor).SetAttribute("style", "margin-right: 35px;")
            Return button
        End Function

        Private Function BuildMainPanel() As Telerik.Web.UI.RadAjaxPanel
            Dim panel As New Telerik.Web.UI.RadAjaxPanel()
            MainPanel = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "MainPanel"
            panel.Width = New Unit(100.0, UnitType.Percentage)
            panel.Height = New Unit(100.0, UnitType.Percentage)
            panel.CssClass = "mainPanel"

            Dim parser As IParserAccessor = panel
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "        <div id=""innerPageContainer"" class=""innerPageContainer"">" & vbCrLf &
                "     <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf &
                vbTab & "<div class=""title"">"))
            parser.AddParsedSubObject(BuildImage2())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;&nbsp;Modify Expiry Time</div> " & vbCrLf &
                vbTab & "<div class=""line"" style=""width: 220px;""></div>  " & vbCrLf &
                vbTab & vbTab & "<div style=""padding: 10px; padding-top: 25px;"">" & vbCrLf &
                StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildRadCodeBlock3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                StrDup(6, vbTab) & " <fieldset style=""width: 430px;"">" & vbCrLf &
                StrDup(7, vbTab) & "<legend>Access Expires : "))
            parser.AddParsedSubObject(BuildImage1())
            parser.AddParsedSubObject(New LiteralControl("</legend>" & vbCrLf &
                vbCrLf &
                StrDup(7, vbTab) & "<table cellpadding=""0"" cellspacing=""0"">" & vbCrLf &
                StrDup(7, vbTab) & "<tr>" & vbCrLf &
                StrDup(8, vbTab) & "<td>" & vbCrLf &
                StrDup(9, vbTab)))
            parser.AddParsedSubObject(BuildTimeBasedRadioList())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                StrDup(8, vbTab) & "</td>" & vbCrLf &
                StrDup(8, vbTab) & "<td style=""padding-top: 35px;"">" & vbCrLf &
                StrDup(9, vbTab) & "<table cellpadding=""0"" cellspacing=""0"">" & vbCrLf &
                StrDup(9, vbTab) & "<tr>" & vbCrLf &
                StrDup(10, vbTab) & "<td>Days:</td>" & vbCrLf &
                StrDup(10, vbTab) & "<td style=""padding-left: 5px; padding-right: 5px;"">"))
            parser.AddParsedSubObject(BuildTBA_Expires_In_Days())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                StrDup(10, vbTab) & "<td>Hours:</td>" & vbCrLf &
                StrDup(10, vbTab) & "<td style=""padding-left: 5px; padding-right: 5px;"">"))
            parser.AddParsedSubObject(BuildTBA_Expires_In_Hours())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                StrDup(10, vbTab) & "<td>Minutes:</td>" & vbCrLf &
                StrDup(10, vbTab) & "<td style=""padding-left: 5px; padding-right: 5px;"">"))
            parser.AddParsedSubObject(BuildTBA_Expires_In_Minutes())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                StrDup(9, vbTab) & "</tr>" & vbCrLf &
                StrDup(9, vbTab) & "</table>" & vbCrLf &
                StrDup(8, vbTab) & "   <div style=""padding-top: 10px;""></div>" & vbCrLf &
                StrDup(9, vbTab)))
            parser.AddParsedSubObject(BuildLabel8())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            parser.AddParsedSubObject(BuildTBA_Expires_At_Date())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(9, vbTab)))
            parser.AddParsedSubObject(BuildLabel10())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            parser.AddParsedSubObject(BuildTBA_Expires_At_Time())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                StrDup(8, vbTab) & "</td>" & vbCrLf &
                StrDup(7, vbTab) & "</tr>" & vbCrLf &
                StrDup(7, vbTab) & "</table>" & vbCrLf &
                StrDup(29, " "c)))
            parser.AddParsedSubObject(BuildResetPasswordAccessExpiresDIV())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                StrDup(6, vbTab) & "</fieldset>  " & vbCrLf &
                StrDup(6, vbTab) & " <br />" & vbCrLf &
                StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildOnPasswordChangeFieldSet())
            parser.AddParsedSubObject(New LiteralControl(StrDup(29, " "c) & vbCrLf &
                StrDup(5, vbTab) & "</div>" & StrDup(10, " "c) & vbCrLf &
                vbTab & " </div>" & vbCrLf &
                "            </div>" & vbCrLf &
                "     <div id=""popupFooter"" class=""popupFooter"">" & vbCrLf &
                "        "))
            parser.AddParsedSubObject(BuildSaveButton())
            parser.AddParsedSubObject(New LiteralControl(vbTab & vbCrLf & "        "))
            parser.AddParsedSubObject(BuildCancelButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div> " & vbCrLf & vbCrLf & vbTab))
            Return panel
        End Function

        Private Function BuildSaveChangesButton() As LinkButton
            Dim button As New LinkButton()
            SaveChangesButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "SaveChangesButton"
            button.Text = ""
            DirectCast(button, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return button
        End Function

        Private Function BuildForm1() As HtmlForm
            Dim pageForm As New HtmlForm()
            form1 = pageForm
            pageForm.ID = "form1"
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildRadScriptManager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
            parser.AddParsedSubObject(BuildRadAjaxManager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                vbTab & "<div id=""outerPageContainer"" class=""outerPageContainer"" style=""overflow: auto !important;"">" & vbCrLf &
                "        "))
            parser.AddParsedSubObject(BuildMainPanel())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildSaveChangesButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
            Return pageForm
        End Function

        Private Sub BuildControlTree(page As passwords_shared_edittbapassword_aspx)
            page.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(BuildHead1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & vbTab))
            parser.AddParsedSubObject(BuildForm1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -191754313
        End Function

        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
