' Checks choosing a hospital, outlet and counter: the home page's hospital list, both forms of the
' BL_SetBLOutLet request, and BillingBLL's bill-settings lookup called directly. ResetDb(True)
' gives H1 the outlets O1 and O2, and H2 the outlet O3.
Imports System.Text.RegularExpressions
Imports Cylaza.Mediware.CAS.Core
Imports Xunit

Public Class OutletTests
    Private Const Request As String = "Billing/BillingAjaxRequest.aspx?ReqType=BL_SetBLOutLet"

    <Fact>
    Public Sub HospitalListStartsWithSelectThenTheSessionHospital()
        ResetDb(True)
        Dim List As String = Regex.Match(GetPage(SignIn("HoCode", "H2")), "<select name=""[^""]*DdlHospital"".*?</select>", RegexOptions.Singleline).Value
        ' --Select-- with value 0 comes first, then GetHospital's ORDER BY puts the session's H2
        ' before H1, whatever their names.
        Assert.Equal({"0 --Select--", "H2 North Clinic", "H1 City Hospital"},
                     Regex.Matches(List, "value=""([^""]*)"">([^<]*)<").Cast(Of Match).Select(Function(M) M.Groups(1).Value & " " & M.Groups(2).Value))
    End Sub

    <Fact>
    Public Sub OutletRequestListsTheHospitalsOutletsWithTheirCounters()
        ResetDb(True)
        ' Outlets are ordered by name, so Lab Billing (O2) precedes Main Pharmacy (O1), each
        ' carrying its own counters.
        Assert.Equal("[{""Code"":""O2"",""Name"":""Lab Billing"",""Counters"":[{""Code"":""C3"",""Name"":""Lab Counter""}]}," &
                     "{""Code"":""O1"",""Name"":""Main Pharmacy"",""Counters"":[{""Code"":""C1"",""Name"":""Counter 1""},{""Code"":""C2"",""Name"":""Counter 2""}]}]",
                     GetPage(SignIn(), Request & "&MHCODE=H1"))
    End Sub

    <Fact>
    Public Sub ChoiceSetsTheSessionOnlyForTheHospitalsOwnOutlet()
        ResetDb(True)
        ' Blanking the outlet fields means the values checked next can only come from the choice
        ' request.
        Dim Client = SignIn("OutletCode", "", "OUTLET", "", "CounterCode", "")
        Assert.Equal("OK", GetPage(Client, Request & "&MHCODE=H2&OutletCode=O3&CounterCode=C4"))
        Dim Html As String = GetPage(Client)
        Assert.Equal("North Desk", Inner(Html, "lbloutletName"))
        Assert.Equal({"H2", "O3", "C4"}, {Hidden(Html, "hdhocod"), Hidden(Html, "hdoutlet"), Hidden(Html, "hdcounter")})

        ' O3 belongs to H2, not H1, so no row matches and the earlier choice stays.
        Assert.NotEqual("OK", GetPage(Client, Request & "&MHCODE=H1&OutletCode=O3&CounterCode=C4"))
        Html = GetPage(Client)
        Assert.Equal("North Desk", Inner(Html, "lbloutletName"))
        Assert.Equal({"H2", "O3", "C4"}, {Hidden(Html, "hdhocod"), Hidden(Html, "hdoutlet"), Hidden(Html, "hdcounter")})
    End Sub

    <Fact>
    Public Sub BillSettingsGiveTheOutletsSepCashCollection()
        ResetDb(True)
        Db("INSERT INTO bl_bill_settings VALUES ('O1', 'Y'), ('O2', NULL)")
        Dim Bll As New BillingBLL()
        Assert.Equal("Y", Bll.GetBillSettingsDetails("O1").Rows(0)("BCC_SEP_CASHCOLLECTION"))
        Assert.True(IsDBNull(Bll.GetBillSettingsDetails("O2").Rows(0)("BCC_SEP_CASHCOLLECTION")))
        ' An outlet without a settings row yields an empty table.
        Assert.Empty(Bll.GetBillSettingsDetails("O3").Rows)
    End Sub
End Class
