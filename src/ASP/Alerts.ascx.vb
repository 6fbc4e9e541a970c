Imports System.Web
Imports System.Web.UI

Namespace ASP
    ''' <summary>
    ''' The page's alert box with the client function ShowError(title, message), and a keep-alive
    ''' request to the site every PingInterval minutes that names CurrentModule.
    ''' </summary>
    Public Class uicomponents_alerts_ascx
        Inherits UserControl

        Public Property CurrentModule As String
        Public Property PingInterval As Integer

        ' Registered at Init, so that ShowError is defined before any script block registered
        ' later calls it. It waits for the page, which holds the box further down.
        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            MyBase.OnInit(e)
            ScriptManager.RegisterClientScriptBlock(Me, GetType(uicomponents_alerts_ascx), "ShowError",
                "function ShowError(title, message) { $(function () { $('#AlertTitle').text(title); $('#AlertMessage').text(message); $('#AlertBox').show(); }); }", True)
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.Write("<div id=""AlertBox"" class=""AlertBox"" style=""display:none;""><h3 id=""AlertTitle""></h3><p id=""AlertMessage""></p>" &
                         "<input type=""button"" value=""OK"" onclick=""$('#AlertBox').hide();"" /></div>" & vbCrLf)
            writer.Write("<script type=""text/javascript"">setInterval(function () { $.get('../Billing/BillingAjaxRequest.aspx?ReqType=Ping&Module=" &
                         HttpUtility.UrlEncode(CurrentModule) & "'); }, " & PingInterval & " * 60000);</script>")
        End Sub
    End Class
End Namespace
