' Stand-in for the Telerik.Web.UI library (ajax manager, panels, script manager, code block), written from the passwords page's calls.
' Partial-page updates are not rebuilt: a full postback stands in for each ajax request.
Namespace Telerik.Web.UI

Public Class AjaxRequestEventArgs
    Inherits EventArgs

    Public Sub New(argument As String)
        Me.Argument = argument
    End Sub

    Public ReadOnly Property Argument As String
End Class

Public Class AjaxUpdatedControl
    Public Property ControlID As String
    Public Property LoadingPanelID As String
    Public Property UpdatePanelRenderMode As UpdatePanelRenderMode
End Class

Public Class AjaxUpdatedControlsCollection
    Inherits Collection(Of AjaxUpdatedControl)
End Class

Public Class AjaxSetting
    Public Property AjaxControlID As String
    Public ReadOnly Property UpdatedControls As New AjaxUpdatedControlsCollection()
End Class

Public Class AjaxSettingsCollection
    Inherits Collection(Of AjaxSetting)

    ' Adds a setting: a request from initiator updates the updated control.
    Public Sub AddAjaxSetting(initiator As Control, updated As Control)
        Dim setting As New AjaxSetting() With {.AjaxControlID = initiator.ID}
        setting.UpdatedControls.Add(New AjaxUpdatedControl() With {.ControlID = updated.ID})
        Add(setting)
    End Sub
End Class

' A postback whose target is the manager raises AjaxRequest with the posted argument.
Public Class RadAjaxManager
    Inherits WebControl
    Implements IPostBackEventHandler

    Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection()

    Public Event AjaxRequest As EventHandler(Of AjaxRequestEventArgs)

    Protected Overrides Sub OnPreRender(e As EventArgs)
        MyBase.OnPreRender(e)
        Page.ClientScript.GetPostBackEventReference(Me, "") ' registers __doPostBack for the page script
    End Sub

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        ' Nothing of its own.
    End Sub

    Private Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        RaiseEvent AjaxRequest(Me, New AjaxRequestEventArgs(eventArgument))
    End Sub
End Class

Public Class RadAjaxPanel
    Inherits Panel
End Class

Public Enum AjaxLoadingPanelBackgroundPosition
    Center = 0
End Enum

Public Class RadAjaxLoadingPanel
    Inherits WebControl

    Public Property Skin As String
    Public Property BackgroundTransparency As Integer
    Public Property BackgroundPosition As AjaxLoadingPanelBackgroundPosition

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        RenderChildren(writer)
    End Sub
End Class

Public Class RadScriptManager
    Inherits Control

    Public Property AsyncPostBackTimeout As Integer
End Class

' Renders through the render delegate the page sets on it (Control does that).
Public Class RadCodeBlock
    Inherits Control
End Class

End Namespace
