Imports System.Configuration
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The test site of scripts/site.sh test: its database, and its pages as a user reaches them.
''' </summary>
Public Module Site
    ''' <summary>Runs Sql on the site's database; @p0, @p1… take Values.</summary>
    Public Sub Db(ByVal Sql As String, ByVal ParamArray Values() As Object)
        Using Con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Billing").ConnectionString)
            Con.Open()
            Dim Cmd As New NpgsqlCommand(Sql, Con)
            For i As Integer = 0 To Values.Length - 1
                Cmd.Parameters.AddWithValue("p" & i, Values(i))
            Next
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Empties the tables, then puts in one hospital record and, when WithOutlets, the hospitals
    ''' H1 and H2 with outlets O1, O2 (H1) and O3 (H2) and counters C1, C2 (O1), C3 (O2), C4 (O3).
    ''' </summary>
    Public Sub ResetDb(Optional ByVal WithOutlets As Boolean = False)
        Db("TRUNCATE hospital, multi_hospital, bl_outlet, bl_counter, bl_bill_settings, web_menu_group, web_menu_config, web_user_menu; " &
           "INSERT INTO hospital (hsp_code, hsp_name, hsp_address1) VALUES ('H1', 'City Hospital', '12 Main St')")
        If WithOutlets Then
            Db("INSERT INTO multi_hospital (mh_code, mhc_desc) VALUES ('H1', 'City Hospital'), ('H2', 'North Clinic'); " &
               "INSERT INTO bl_outlet VALUES ('O1', 'H1', 'Main Pharmacy'), ('O2', 'H1', 'Lab Billing'), ('O3', 'H2', 'North Desk'); " &
               "INSERT INTO bl_counter VALUES ('C1', 'O1', 'Counter 1'), ('C2', 'O1', 'Counter 2'), ('C3', 'O2', 'Lab Counter'), ('C4', 'O3', 'North Counter')")
        End If
    End Sub

    ''' <summary>
    ''' A client with cookies, signed in through the stand-in as ADMIN USER at H1, outlet O1 and
    ''' counter C1; Fields are name and value pairs that replace those values.
    ''' </summary>
    Public Function SignIn(ByVal ParamArray Fields() As String) As HttpClient
        Dim Values As New Dictionary(Of String, String) From {
            {"UserCode", "U1"}, {"UserName", "ADMIN"}, {"UserRealName", "ADMIN USER"}, {"Designation", "BILLING CLERK"}, {"HoCode", "H1"},
            {"OutletCode", "O1"}, {"OUTLET", "Main Pharmacy"}, {"CounterCode", "C1"}, {"DoCode", "D7"}, {"outletwise", "Y"}}
        For i As Integer = 0 To Fields.Length - 1 Step 2
            Values(Fields(i)) = Fields(i + 1)
        Next
        Dim Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}) With {.BaseAddress = New Uri(ConfigurationManager.AppSettings("BaseUrl"))}
        Client.PostAsync("stubs/SignIn.aspx", New FormUrlEncodedContent(Values)).Wait()
        Return Client
    End Function

    ''' <summary>
    ''' Adds menu entry Id of module BL, in group GroupId ("Group GroupId", made when missing),
    ''' that user U1 may open at H1.
    ''' </summary>
    Public Sub AddMenu(ByVal Id As Integer, ByVal GroupId As Integer, ByVal Name As String, ByVal Url As String, ByVal ReportCode As Object, ByVal MenuType As String, ByVal Position As String, ByVal ToolButton As String)
        Db("INSERT INTO web_menu_group VALUES (@p0, 'Group ' || @p0, @p0) ON CONFLICT DO NOTHING; " &
           "INSERT INTO web_menu_config VALUES (@p1, @p0, @p2, @p3, @p4, 'BL', @p5, @p6, @p7, @p1); " &
           "INSERT INTO web_user_menu VALUES ('H1', 'U1', @p1)", GroupId, Id, Name, Url, ReportCode, MenuType, Position, ToolButton)
    End Sub

    Public Function GetPage(ByVal Client As HttpClient, Optional ByVal Url As String = "Billing/BillingHome.aspx") As String
        Return Client.GetStringAsync(Url).Result
    End Function

    ''' <summary>The value of the hidden field whose id ends with Id.</summary>
    Public Function Hidden(ByVal Html As String, ByVal Id As String) As String
        Return Regex.Match(Html, "id=""[^""]*" & Id & """[^>]*value=""([^""]*)""").Groups(1).Value
    End Function

    ''' <summary>The inner HTML of the element whose id ends with Id.</summary>
    Public Function Inner(ByVal Html As String, ByVal Id As String) As String
        Return Regex.Match(Html, "id=""[^""]*" & Id & """[^>]*>(.*?)</", RegexOptions.Singleline).Groups(1).Value.Trim
    End Function
End Module
