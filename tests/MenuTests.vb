' Seeds menu entries for user U1 at H1 with AddMenu, fetches the home page, and picks the markup
' out with regular expressions. It checks the side menu (type E), the top menu (type S at TM) and
' the error path when loading fails. Signing in as U2, who has no rights rows, gives the empty
' cases.
Imports System.Configuration
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

Public Class MenuTests
    <Fact>
    Public Sub SideMenuGroupsEntriesWithTheirUrls()
        ResetDb()
        AddMenu(10, 1, "OP Billing", "OPBilling.aspx", 0, "E", "", "N")
        AddMenu(11, 1, "Cancel", "Bill.aspx?Mode=C", 0, "E", "", "N")
        AddMenu(20, 2, "Collection", "Report.aspx", 5, "E", "", "N")
        AddMenu(21, 2, "Portal", "Portal.aspx?ExtUrl=Y", 0, "E", "", "N")
        ' The greedy (.*) with Singleline spans to the last </section>, so Menu holds the whole
        ' side menu.
        Dim Menu As String = Regex.Match(GetPage(SignIn()), "<section id=""[^""]*menuContainer""[^>]*>(.*)</section>", RegexOptions.Singleline).Groups(1).Value
        Assert.Equal(2, Regex.Matches(Menu, "<div class='divMenuGroup'>").Count)
        Assert.Equal(2, Regex.Matches(Menu, "</article>\s*</div>").Count)
        Assert.Contains("<label class='GroupTitle' for='ac-2'>Group 2</label>", Menu)
        ' Nsubmenuid joins the URL with ? or &, depending on whether the URL already has a query.
        ' Code appears for report code 5 but not for 0, and Submenuid and Module follow.
        Assert.Contains("<div id='10' data-url='OPBilling.aspx?Nsubmenuid=10&Submenuid=1&Module=BL' class='SMenu '>OP Billing</div>", Menu)
        Assert.Contains("data-url='Bill.aspx?Mode=C&Nsubmenuid=11&Submenuid=1&Module=BL'", Menu)
        Assert.Contains("data-url='Report.aspx?Nsubmenuid=20&Code=5&Submenuid=2&Module=BL'", Menu)
        Assert.Contains("class='SMenu ExtUrl'>Portal</div>", Menu)
        ' All of group 1's entries must come before group 2's label.
        Assert.True(Menu.IndexOf("'>Cancel<") < Menu.IndexOf("for='ac-2'"))
        ' Another user has no rights.
        Assert.Contains("There is no menu available for you. You have no rights !", GetPage(SignIn("UserCode", "U2")))
    End Sub

    <Fact>
    Public Sub TopMenuLinksWithNamesCutTo38Characters()
        ResetDb()
        ' This name has 47 characters; the link keeps only the first 38.
        AddMenu(30, 1, "Collection Summary For The Whole Hospital Group", "Summary.aspx", 0, "S", "TM", "N")
        AddMenu(31, 1, "Day End", "DayEnd.aspx?Mode=D", 0, "S", "TM", "N")
        Dim Html As String = GetPage(SignIn())
        Assert.Contains("<li><a href='Summary.aspx?Module=BL'  id='30' data-index='0'>Collection Summary For The Whole Hospi</a></li>", Html)
        Assert.Contains("<li><a href='DayEnd.aspx?Mode=D&Module=BL'  id='31' data-index='1'>Day End</a></li>", Html)
        ' Exactly two items means the markup's default Billing Home item was replaced.
        Assert.Matches("<div id=""[^""]*DivTopMenu""><ul>\s*(<li>.*</li>\s*){2}</ul>\s*</div>", Html)
        Assert.DoesNotContain("Billing Home</a>", Html)
        ' Without entries the markup's default stays.
        Assert.Contains("<li><a href=""BillingHome.aspx?Module=BL"">Billing Home</a></li>", GetPage(SignIn("UserCode", "U2")))
    End Sub

    <Fact>
    Public Sub MenuThatFailsToLoadShowsTheErrorOnceAndIsLogged()
        ResetDb()
        AddMenu(10, 1, "OP Billing", "OPBilling.aspx", DBNull.Value, "E", "", "N")
        Dim LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
        ' Deleting the log first lets Assert.Single count only this request's line; the path
        ' assumes the tests share the site's base directory.
        File.Delete(LogFile)
        Dim Html As String = GetPage(SignIn())
        Assert.Equal(1, Regex.Matches(Html, Regex.Escape("ShowError('Error','Failed to Load Menu.');")).Count)
        Assert.Single(File.ReadAllLines(LogFile), Function(Line) Line.Contains("Method : LoadMenu , Exception: "))
    End Sub
End Class
