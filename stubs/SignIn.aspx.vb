' STAND-IN: signing in belongs to the larger hospital program and is not rebuilt here. This page
' only puts the values of its form into Session, as a real sign-in would, and goes on to the
' billing home. It builds into bin/Stubs.dll, apart from App.dll.
Imports System.Web
Imports System.Web.UI

Public Class SignInStandIn
    Inherits Page

    Private Shared ReadOnly SessionKeys() As String = {"UserCode", "UserName", "UserRealName", "Designation", "HoCode", "OutletCode", "OUTLET", "CounterCode", "DoCode", "outletwise"}

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Request.HttpMethod = "POST" Then
            For Each Key As String In SessionKeys
                Session(Key) = Request.Form(Key)
            Next
            Response.Redirect("~/Billing/BillingHome.aspx")
        End If
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        writer.Write("<!DOCTYPE html>" & vbLf & "<html><head><title>Sign in (stand-in)</title></head><body>" & vbLf & "<h1>Sign in (stand-in)</h1>" & vbLf & "<form method=""post"">" & vbLf)
        For Each Key As String In SessionKeys
            writer.Write("<p><label>" & Key & " <input name=""" & Key & """ /></label></p>" & vbLf)
        Next
        writer.Write("<p><input type=""submit"" value=""Sign in"" /></p>" & vbLf & "</form></body></html>" & vbLf)
    End Sub
End Class
