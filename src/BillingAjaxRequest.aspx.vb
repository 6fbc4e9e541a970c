Imports System.Web.Script.Serialization
Imports System.Web.UI
Imports Cylaza.Mediware.CAS.Core

''' <summary>
''' Billing/BillingAjaxRequest.aspx. ReqType=BL_SetBLOutLet with MHCODE alone answers the
''' hospital's outlets with their counters as JSON; with OutletCode and CounterCode as well it
''' stores the choice in Session and answers OK, and changes nothing when the hospital has no such
''' outlet and counter. Other requests, such as the alerts control's ping, get an empty answer.
''' </summary>
Public Class BL_BillingAjaxRequest
    Inherits Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Request.QueryString("ReqType") <> "BL_SetBLOutLet" Then Return
        Dim HoCode As String = Convert.ToString(Request.QueryString("MHCODE"))
        Dim OutletCode As String = Request.QueryString("OutletCode")
        Dim Dt As DataTable = New BillingBLL().GetOutletCounters(HoCode)
        If OutletCode Is Nothing Then
            ' Rows come by outlet, so a new outlet starts whenever the code changes.
            Dim Outlets As New List(Of Dictionary(Of String, Object))
            For Each Dr As DataRow In Dt.Rows
                If Outlets.Count = 0 OrElse Outlets(Outlets.Count - 1)("Code") <> Dr("OLT_CODE") Then
                    Outlets.Add(New Dictionary(Of String, Object) From {{"Code", Dr("OLT_CODE")}, {"Name", Dr("OLT_NAME")}, {"Counters", New List(Of Object)}})
                End If
                Outlets(Outlets.Count - 1)("Counters").Add(New With {.Code = Dr("CNT_CODE"), .Name = Dr("CNT_NAME")})
            Next
            Response.ContentType = "application/json"
            Response.Write(New JavaScriptSerializer().Serialize(Outlets))
            Return
        End If
        For Each Dr As DataRow In Dt.Rows
            If Dr("OLT_CODE") = OutletCode AndAlso Dr("CNT_CODE") = Request.QueryString("CounterCode") Then
                Session("HoCode") = HoCode
                Session("OutletCode") = OutletCode
                Session("OUTLET") = Dr("OLT_NAME")
                Session("CounterCode") = Dr("CNT_CODE")
                Response.Write("OK")
                Return
            End If
        Next
        Response.Write("The hospital has no such outlet and counter.")
    End Sub
End Class
