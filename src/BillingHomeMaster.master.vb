' Builds the billing module's master page from session values such as HoCode, OutletCode and
' UserCode. It fills the hospital dropdown, the hospital name and address, a top menu bar, and a
' grouped side menu whose flagged entries also become toolbar buttons. Page_Load checks the
' session first. Then, on the first request only, it fills these controls and caches the separate
' cash collection setting in Session("SepCashColl"). On every request it copies session codes into
' hidden fields for client script. Exceptions are logged rather than raised, so a failure leaves
' the page rendering with only the parts already filled.
Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class BL_BillingHomeMaster
    Inherits MasterPage
    ' Page_Load is wired by Handles Me.Load; automatic event wiring would run it a second time.
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean = False
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim ObjGenFunction As New GenFunction()
        Try

            Dim tmpDt As New DataTable
            Dim ObjBillingBl As New BillingBLL()
            ' Runs before any session value below is read.
            ObjGenFunction.CheckSession()
            If Not IsPostBack Then
                ' All first-load steps share one Try block, so an exception in any one of them
                ' skips the steps after it.
                LoadHospital(Convert.ToString(Session("HoCode")))
                ' Session("DoCode") is only copied when the field is still blank, so a value
                ' already in the markup is kept.
                If hdnDocCode.Value.Trim.Length = 0 Then
                    hdnDocCode.Value = Session("DoCode")
                End If
                tmpDt = ObjBillingBl.GetBillSettingsDetails(Convert.ToString(Session("OutletCode")))
                If tmpDt.Rows.Count > 0 Then
                    ' Only the first settings row is read. A DBNull value becomes "N".
                    Session("SepCashColl") = IIf(IsDBNull(tmpDt.Rows(0).Item("BCC_SEP_CASHCOLLECTION")), "N", tmpDt.Rows(0).Item("BCC_SEP_CASHCOLLECTION"))
                End If
                FillHospitalInfo()
                LoadTopMenu()
                LoadMenu()

                lbloutletName.InnerHtml = Session("OUTLET")
            End If
            ' These run on postbacks too, so the hidden fields always match the current session
            ' rather than the values from the first load.
            hdhocod.Value = Convert.ToString(Session("HoCode"))
            hdoutlet.Value = Convert.ToString(Session("OutletCode"))
            hdcounter.Value = Convert.ToString(Session("CounterCode"))
            hdoutletwise.Value = Convert.ToString(Session("outletwise"))
        Catch ex As Exception
            ' The log line carries the method name and the raw request URL.
            ObjGenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    Private Sub FillHospitalInfo()
        Dim objHosp As New HospitalBLL()
        Dim objHospdto As New HospitalDto()
        Dim objMultiHospBL As New MultiHospitalBLL
        Dim ObjCriteria As New Criteria()
        ' Row 0 of an unfiltered Retrieve is used. If it returns no rows, the exception here is
        ' caught and logged by Page_Load.
        objHospdto = objHosp.Retrieve(ObjCriteria)(0)
        hdnUserWiseOutlet.Value = objHospdto.UserWiseOutlet
        alert1.PingInterval = objHospdto.UserLoginValidityIntervel
        ' A non-central hospital takes its name and address from this record. A central one reads
        ' them from the multi-hospital row for the session's HoCode.
        If objHospdto.CentralHospital = False Then
            lblHospital.InnerText = objHospdto.HospitalName
            Dim Address As String = ""
            ' Blank parts are skipped and the others are joined with ", ". For parts "", "Main
            ' St", "" and "City", the address is "Main St, City".
            If objHospdto.HospitalAddress1.Trim.Length > 0 Then
                Address = objHospdto.HospitalAddress1.Trim
            End If
            If objHospdto.HospitalAddress2.Trim.Length > 0 Then
                If Address.Length > 0 Then
                    Address = Address & ", " & objHospdto.HospitalAddress2.Trim
                Else
                    Address = objHospdto.HospitalAddress2.Trim
                End If
            End If
            If objHospdto.HospitalAddress3.Trim.Length > 0 Then
                If Address.Length > 0 Then
                    Address = Address & ", " & objHospdto.HospitalAddress3.Trim
                Else
                    Address = objHospdto.HospitalAddress3.Trim
                End If
            End If
            If objHospdto.HospitalAddress4.Trim.Length > 0 Then
                If Address.Length > 0 Then
                    Address = Address & ", " & objHospdto.HospitalAddress4.Trim
                Else
                    Address = objHospdto.HospitalAddress4.Trim
                End If
            End If
            lblHospitalAddress.InnerText = Address

        Else
            ' Clearing the criteria makes MH_Code the only filter.
            ObjCriteria.Clear()
            ObjCriteria.Add("MH_Code", "=", Session("HoCode").ToString, "")
            Dim dtMulti As DataTable = objMultiHospBL.RetrieveAsDt(ObjCriteria)
            ' With no matching row, both labels keep their markup text.
            If Not IsNothing(dtMulti) AndAlso dtMulti.Rows.Count > 0 Then
                lblHospital.InnerText = dtMulti.Rows(0).Item("MultiHospitalName")
                Dim Address As String = ""
                ' Only DBNull parts are skipped here. With parts "A", "B", "" and "", the text is
                ' "A, B, , ". Trim and TrimEnd of commas and spaces turn that into "A, B".
                If Not IsDBNull(dtMulti.Rows(0).Item("MultiAddress1")) Then
                    Address = dtMulti.Rows(0).Item("MultiAddress1")
                End If
                If Not IsDBNull(dtMulti.Rows(0).Item("MultiAddress2")) Then
                    If Address.Length > 0 Then
                        Address = Address & ", " & dtMulti.Rows(0).Item("MultiAddress2")
                    Else
                        Address = dtMulti.Rows(0).Item("MultiAddress2")
                    End If
                End If
                If Not IsDBNull(dtMulti.Rows(0).Item("MultiAddress3")) Then
                    If Address.Length > 0 Then
                        Address = Address & ", " & dtMulti.Rows(0).Item("MultiAddress3")
                    Else
                        Address = dtMulti.Rows(0).Item("MultiAddress3")
                    End If
                End If
                If Not IsDBNull(dtMulti.Rows(0).Item("MultiAddress4")) Then
                    If Address.Length > 0 Then
                        Address = Address & ", " & dtMulti.Rows(0).Item("MultiAddress4")
                    Else
                        Address = dtMulti.Rows(0).Item("MultiAddress4")
                    End If
                End If
                Dim chrary(1) As Char
                chrary(0) = ","
                chrary(1) = " "
                lblHospitalAddress.InnerText = Address.Trim.TrimEnd(chrary)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the side menu as an accordion. Each group is a radio input sharing the name
    ''' "accordion", a label and an article of entries. A new group opens whenever MenuGroupId
    ''' changes from the previous row, so rows of one group must be adjacent or that group is
    ''' rendered more than once.
    ''' </summary>
    Private Sub LoadMenu()
        Dim ObjMenuBl As New MenuBLL
        Dim dt As DataTable = New DataTable()
        Dim PreMenuGroupId As Integer
        Dim str As New System.Text.StringBuilder
        Dim strUrl As String = ""
        Dim ToolBarButtons As New List(Of ToolBarButton)
        Try

            dt = ObjMenuBl.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "BL", "E", "")
            ' The "Menu" header is only written when at least one row exists.
            If dt.Rows.Count > 0 Then
                str.AppendLine("<div class='MenuToolDiv'>")
                str.AppendLine("<img src='../img/CommonMenuSeletorWhite.png' style='vertical-align: middle; height: 20px;padding: 5px;'> Menu")
                str.AppendLine("</div>")
            End If
            For Each dr As DataRow In dt.Select
                ' PreMenuGroupId starts at 0, so the first row opens a group, and the close tags
                ' are only written once a group with a positive id is open.
                If PreMenuGroupId <> dr("MenuGroupId") Then
                    If PreMenuGroupId > 0 Then
                        str.AppendLine("</article>")
                        str.AppendLine("</div>")
                    End If
                    str.AppendLine("<div class='divMenuGroup'>")
                    str.AppendLine("<input id='ac-" & dr("MenuGroupId") & "' name='accordion' type='radio' />")
                    str.AppendLine("<label class='GroupTitle' for='ac-" & dr("MenuGroupId") & "'>" & dr("MenuGroup") & "</label>")
                    str.AppendLine("<article class='ac-medium'>")
                End If
                strUrl = dr("MenuUrl")
                ' The menu ids are appended with "&" when the URL already has a query, else with
                ' "?". For example, "Bill.aspx?x=1" with MenuId 7, ReportCode 0, MenuGroupId 3 and
                ' Module BL becomes "Bill.aspx?x=1&Nsubmenuid=7&Submenuid=3&Module=BL".
                If dr("MenuUrl").ToString.IndexOf("?") > -1 Then
                    strUrl = dr("MenuUrl") & "&"
                Else
                    strUrl = dr("MenuUrl") & "?"
                End If
                strUrl = strUrl & "Nsubmenuid=" & dr("MenuId")
                ' The Code parameter is only added for a positive ReportCode.
                If dr("ReportCode") > 0 Then
                    strUrl = strUrl & "&Code=" & dr("ReportCode")
                End If
                strUrl = strUrl & "&Submenuid=" & dr("MenuGroupId")
                strUrl = strUrl & "&Module=" & dr("Module")
                ' The ExtUrl class is added when "exturl" appears in the lowercased URL past its
                ' first character.
                str.AppendLine("<div id='" & dr("MenuId") & "' data-url='" & strUrl & "' class='SMenu " & IIf(strUrl.ToLower.IndexOf("exturl") > 0, "ExtUrl", "") & "'>" & dr("MenuName") & "</div>")
                ' Rows flagged "Y" also become toolbar buttons that use the same URL and caption
                ' as the menu entry.
                If dr("WMC_TOOLBUTTON") = "Y" Then
                    Dim ToolBarbtn As New ToolBarButton
                    ToolBarbtn.ButtonCaption = dr("MenuName")
                    ToolBarbtn.ButtonUrl = strUrl
                    ToolBarbtn.ButtonId = dr("MenuId")
                    ToolBarbtn.ButtonTooltip = dr("MenuName")
                    ToolBarButtons.Add(ToolBarbtn)
                End If
                PreMenuGroupId = dr("MenuGroupId")
            Next
            ' Closes the group left open by the last row.
            If PreMenuGroupId > 0 Then
                str.AppendLine("</article>")
                str.AppendLine("</div>")
            End If
            If dt.Rows.Count > 0 Then
                menuContainer.InnerHtml = str.ToString
            Else
                menuContainer.InnerHtml = "<div style='margin-top:10px;padding-left:10px;font-size:12px;'>There is no menu available for you. You have no rights !</div>"
            End If
            ' The list is assigned even when empty, so the toolbar is set on every first-load run.
            Me.ToolBar1.ToolButtonList = ToolBarButtons
        Catch ex As Exception
            Dim ObjGenFunction As New GenFunction()
            ObjGenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Unlike LoadTopMenu, a failure here also shows an error to the user.
            RunScript("ShowError('Error','Failed to Load Menu.');")
        End Try

    End Sub
    ''' <summary>
    ''' The dropdown is only bound when rows are returned. Otherwise it keeps its markup items.
    ''' </summary>
    Private Sub LoadHospital(ByVal Hocode As String)
        Dim ObjHosp As New BillingBLL()
        Dim Dt As New DataTable
        Dt = ObjHosp.GetHospital(Hocode)
        If Dt.Rows.Count > 0 Then
            DdlHospital.DataSource = Dt
            DdlHospital.DataTextField = "MHC_DESC"
            DdlHospital.DataValueField = "MH_CODE"
            DdlHospital.DataBind()
            ' The placeholder is inserted after DataBind, because binding replaces the item list.
            DdlHospital.Items.Insert(0, New ListItem("--Select--", "0"))
        End If

    End Sub
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            ' addScriptTag wraps the script in a jQuery ready handler. The script tags themselves
            ' come from the True argument below.
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key combines the current second with Rnd(1500), so several blocks registered in one
        ' request are unlikely to share a key and be dropped.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub


    ''' <summary>
    ''' Builds the top bar as a list of links from the "S"/"TM" menu rows. Each link carries only
    ''' the Module parameter and a data-index counting from 0 in row order.
    ''' </summary>
    Private Sub LoadTopMenu()
        Dim ObjMenuBl As New MenuBLL
        Dim dt As DataTable = New DataTable()
        Dim mystr As New System.Text.StringBuilder()
        Dim strUrl As String = ""

        Try
            dt = ObjMenuBl.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "BL", "S", "TM")
            ' With no rows, DivTopMenu keeps its markup content.
            If dt.Rows.Count > 0 Then

                mystr.AppendLine("<ul>")
                Dim counter As Integer = 0
                For Each dr As DataRow In dt.Select
                    strUrl = dr("MenuUrl")
                    If dr("MenuUrl").ToString.IndexOf("?") > -1 Then
                        strUrl = dr("MenuUrl") & "&"
                    Else
                        strUrl = dr("MenuUrl") & "?"
                    End If

                    strUrl = strUrl & "Module=" & dr("Module")
                    ' Mid keeps at most the first 38 characters of the menu name.
                    mystr.AppendLine("<li><a href='" & strUrl & "'  id='" & dr("MenuId") & "' data-index='" & counter & "'>" & Mid(dr("MenuName").ToString, 1, 38) & "</a></li>")
                    counter = counter + 1
                Next
                mystr.AppendLine("</ul>")
                DivTopMenu.InnerHtml = mystr.ToString
            End If
        Catch ex As Exception
            Dim ObjGenFunction As New GenFunction()
            ' A failure here is only logged, and no message is shown to the user.
            ObjGenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try

    End Sub
End Class
