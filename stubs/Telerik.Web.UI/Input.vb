' Stand-in for the Telerik.Web.UI library (text box and tooltip), written from the passwords page's calls.
Namespace Telerik.Web.UI

' A TextBox whose EmptyMessage renders as the input's placeholder.
Public Class RadTextBox
    Inherits TextBox

    Public Property Skin As String
    Public Property EmptyMessage As String

    Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        If Not String.IsNullOrEmpty(EmptyMessage) Then writer.AddAttribute("placeholder", EmptyMessage)
    End Sub
End Class

Public Enum ToolTipRelativeDisplay
    Element = 0
End Enum

Public Enum ToolTipPosition
    BottomCenter = 0
End Enum

Public Class RadToolTip
    Inherits WebControl

    Public Property Skin As String
    Public Property RelativeTo As ToolTipRelativeDisplay
    Public Property Position As ToolTipPosition
    Public Property Sticky As Boolean

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        RenderChildren(writer)
    End Sub
End Class

End Namespace
