Imports System.Globalization
Imports System.Net
Imports System.Net.Http
Imports Xunit

Public Class BillingHomeTests
    <Fact>
    Public Sub SignedInUserSeesTheBillingHome()
        ResetDb()
        Dim Html As String = GetPage(SignIn())
        ' SignIn sends ADMIN USER and BILLING CLERK, so these checks require the page to show them
        ' in title case.
        Assert.Contains("<span class=""TextBold"">Admin User</span>", Html)
        Assert.Contains("Billing Clerk", Html)
        Assert.Equal("City Hospital", Inner(Html, "lblHospital"))
        Assert.Contains(Date.Today.ToString("dd dddd, MMM yyyy", CultureInfo.InvariantCulture), Html)
        Assert.Contains("<h2>Billing home</h2>", Html)
        Assert.Equal("Main Pharmacy", Inner(Html, "lbloutletName"))
        ' hdnUserWiseOutlet is not among SignIn's values, so its N comes from the page's own data.
        Assert.Equal({"H1", "O1", "C1", "Y", "D7", "N"}, {Hidden(Html, "hdhocod"), Hidden(Html, "hdoutlet"), Hidden(Html, "hdcounter"), Hidden(Html, "hdoutletwise"), Hidden(Html, "hdnDocCode"), Hidden(Html, "hdnUserWiseOutlet")})
        ' UserName stands in for a blank real name.
        Assert.Contains("Welcome, Admin</span>", GetPage(SignIn("UserRealName", " ")))
    End Sub

    <Fact>
    Public Sub PageIsLaidOutFromTheStringResource()
        ResetDb()
        Dim Html As String = GetPage(SignIn())
        Assert.StartsWith("<!DOCTYPE html>", Html)
        ' Each part follows the one before it.
        Dim At As Integer = 0
        ' Each search starts where the previous part was found, so the list must stay in page
        ' order; a repeated part such as CurHo = 'H1'; matches successive copies.
        For Each Part As String In {"<title>Billing</title>", "attr('data-counter', 'C1');", "attr('data-outlet', 'O1');", "'&MHCODE=' + 'H1';", "CurHo = 'H1';",
                                    "function changeOutlet()", ".val('H1');", "CurHo = 'H1';", "'&MHCODE=' + 'H1');", "<meta name=""description""", "</head>",
                                    "<div id=""DivHeader"">", "Billing home</h2>", "<div id=""FooterDiv""", "<tr id=""trhospital"">", "DdlHospital", "DdlCounter", "</html>"}
            At = Html.IndexOf(Part, At)
            Assert.True(At >= 0, Part)
        Next
    End Sub

    <Fact>
    Public Sub ToolbarAlertsAndFooterShowTheirSettings()
        ResetDb()
        Db("UPDATE hospital SET hsp_login_validity_interval = 7")
        AddMenu(10, 1, "OP Billing", "OPBilling.aspx", 0, "E", "", "Y")
        AddMenu(11, 1, "Refunds", "Refund.aspx", 0, "E", "", "N")
        Dim Html As String = GetPage(SignIn())
        ' The toolbar attribute-encodes URLs, so & shows as &amp;, and only the entry flagged Y
        ' appears.
        Assert.Contains("class=""ToolBar AutoHide""><a class=""ToolButton"" href=""OPBilling.aspx?Nsubmenuid=10&amp;Submenuid=1&amp;Module=BL"" id=""10"" title=""OP Billing"">OP Billing</a></div>", Html)
        Assert.Contains("function ShowError(title, message)", Html)
        Assert.Contains("ReqType=Ping&Module=BL'); }, 7 * 60000);", Html)
        Assert.Contains("<div id=""FooterDiv"" class='Standard'>" & vbCrLf & "        <p>" & vbCrLf & "          Hospital Billing", Html)
    End Sub

    <Fact>
    Public Sub HeaderShowsTheHospitalOrTheGroupOfACentralOne()
        ResetDb(True)
        ' Blank and NULL address parts are left out, so only the two filled parts are joined with
        ' a comma.
        Db("UPDATE hospital SET hsp_address2 = ' ', hsp_address3 = 'Town'")
        Dim Html As String = GetPage(SignIn())
        Assert.Equal("City Hospital", Inner(Html, "lblHospital"))
        Assert.Equal("12 Main St, Town", Inner(Html, "lblHospitalAddress"))

        ' With hsp_central true, the header takes the session hospital's multi_hospital row; the
        ' later request at H2 shows that the lookup follows HoCode.
        Db("UPDATE hospital SET hsp_central = true; " &
           "UPDATE multi_hospital SET mhc_desc = 'City Group', mh_address2 = 'A', mh_address4 = 'B' WHERE mh_code = 'H1'; " &
           "UPDATE multi_hospital SET mh_address1 = 'North Rd', mh_address2 = 'Northtown', mh_address3 = '', mh_address4 = '' WHERE mh_code = 'H2'")
        Html = GetPage(SignIn())
        Assert.Equal("City Group", Inner(Html, "lblHospital"))
        Assert.Equal("A, B", Inner(Html, "lblHospitalAddress"))
        Html = GetPage(SignIn("HoCode", "H2"))
        Assert.Equal("North Clinic", Inner(Html, "lblHospital"))
        Assert.Equal("North Rd, Northtown", Inner(Html, "lblHospitalAddress"))
    End Sub

    <Fact>
    Public Sub RequestWithoutSessionGoesToSignIn()
        ' SignIn turns automatic redirects off, so the 302 and its Location can be read here; an
        ' empty UserCode counts as signed out.
        Dim Response As HttpResponseMessage = SignIn("UserCode", "").GetAsync("Billing/BillingHome.aspx").Result
        Assert.Equal(HttpStatusCode.Found, Response.StatusCode)
        Assert.Equal("/stubs/SignIn.aspx", Response.Headers.Location.OriginalString)
    End Sub
End Class
