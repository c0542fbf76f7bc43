' Stand-in for Telerik UI for ASP.NET AJAX (Telerik.Web.UI.dll), which no registry here serves:
' only the members the page calls, written from those callers on top of ASP.NET's own controls.

Namespace Telerik.Web

    Public NotInheritable Class SkinRegistrar

        Public Shared Function GetWebResourceUrl(page As Page, type As Type, name As String) As String
            Return page.ClientScript.GetWebResourceUrl(type, name)
        End Function

    End Class

End Namespace

Namespace Telerik.Web.UI

    ' Renders its children, as any control does.
    Public Class RadCodeBlock
        Inherits Control
    End Class

    ' The page names only the type, whose assembly holds the skins' web resources.
    Public Class RadGrid
    End Class

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
        Public Property UpdatePanelRenderMode As UpdatePanelRenderMode
    End Class

    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New List(Of AjaxUpdatedControl)
    End Class

    ' Makes the postbacks of each setting's control asynchronous, through the page's ScriptManager.
    Public Class RadAjaxManager
        Inherits WebControl

        Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            For Each setting In AjaxSettings
                ScriptManager.GetCurrent(Page).RegisterAsyncPostBackControl(NamingContainer.FindControl(setting.AjaxControlID))
            Next
        End Sub

    End Class

    ' Postbacks inside it are ordinary full postbacks.
    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    ' One date input, named by the picker's UniqueID, that posts its value back.
    Public Class RadDatePicker
        Inherits WebControl
        Implements IPostBackDataHandler

        Protected InputType As String = "date", InputFormat As String = "yyyy-MM-dd"

        Public Property Skin As String
        Public ReadOnly Property DateInput As New Control()

        Public Property SelectedDate As Date?
            Get
                Return ViewState("SelectedDate")
            End Get
            Set(value As Date?)
                ViewState("SelectedDate") = value
            End Set
        End Property

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Input)
        End Sub

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Type, InputType)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            If SelectedDate.HasValue Then writer.AddAttribute(HtmlTextWriterAttribute.Value, SelectedDate.Value.ToString(InputFormat, CultureInfo.InvariantCulture))
            MyBase.AddAttributesToRender(writer)
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim posted = postCollection(postDataKey)
            SelectedDate = If(posted = "", New Date?(), Date.Parse(posted, CultureInfo.InvariantCulture))
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

    End Class

    Public Class RadDateTimePicker
        Inherits RadDatePicker
    End Class

    ' One time input.
    Public Class RadTimePicker
        Inherits RadDateTimePicker

        Public Sub New()
            InputType = "time"
            InputFormat = "HH:mm"
        End Sub

    End Class

End Namespace
