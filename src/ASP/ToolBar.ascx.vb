Imports System.Web
Imports System.Web.UI
Imports Cylaza.Mediware.CAS.Domain

Namespace ASP
    ''' <summary>
    ''' The toolbar: one link per ToolBarButton. Autohide adds the class AutoHide, which the
    ''' page's CSS hides until the pointer is over the bar.
    ''' </summary>
    Public Class uicomponents_toolbar_ascx
        Inherits UserControl

        Public Property Autohide As Boolean
        Public Property ShowCaption As Boolean
        Public Property ToolButtonList As New List(Of ToolBarButton)

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.Write("<div id=""" & ClientID & """ class=""ToolBar" & IIf(Autohide, " AutoHide", "") & """>")
            For Each Button As ToolBarButton In ToolButtonList
                writer.Write("<a class=""ToolButton"" href=""" & HttpUtility.HtmlAttributeEncode(Button.ButtonUrl) & """ id=""" & HttpUtility.HtmlAttributeEncode(Button.ButtonId) &
                             """ title=""" & HttpUtility.HtmlAttributeEncode(Button.ButtonTooltip) & """>" & IIf(ShowCaption, HttpUtility.HtmlEncode(Button.ButtonCaption), "") & "</a>")
            Next
            writer.Write("</div>")
        End Sub
    End Class
End Namespace
