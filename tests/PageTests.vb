Imports Xunit

'One test a job of the Opening Stock page, through the running site.
Public Class PageTests
    Private ReadOnly Browser As New Site
    Private ReadOnly Store As String = "S" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly Name As String = Store.ToUpper()

    Public Sub New()
        Site.Sql($"INSERT INTO MEDGROUP VALUES ('G{Name}', 'GROUP {Name}'); INSERT INTO MEDCATEGORY VALUES ('C{Name}', 'CATEGORY {Name}');
            INSERT INTO MEDDESC VALUES ('A{Name}', 'TAB {Name} A', 'G{Name}', 'C{Name}'), ('B{Name}', 'TAB {Name} B', 'G{Name}', NULL);
            INSERT INTO STORESTOCK VALUES ('{Store}', 'A{Name}', 12, 34.5678), ('OTHER', 'B{Name}', 99, 999.99)")
        Browser.SignIn(Store)
    End Sub

    <Fact>
    Public Sub NoSessionGoesToSignIn()
        Dim stranger As New Site
        stranger.Open(Site.Page)
        Assert.Contains("/stubs/SignIn.aspx?ReturnUrl=", stranger.Url)
        Assert.DoesNotContain("txtGroup", stranger.Html)
        stranger.Post("btnSignIn", "txtStore", "")
        Assert.Contains("Please enter a store counter", stranger.Html)
    End Sub

    <Fact>
    Public Sub OpenedPageShowsSearchFieldsAndNoList()
        Assert.EndsWith(Site.Page, Browser.Url)
        Assert.Contains("id=""txtGroup""", Browser.Html)
        Assert.Contains("id=""txtItem""", Browser.Html)
        Assert.DoesNotContain("OpeningStockItemDiv", Browser.Html)
    End Sub

    <Fact>
    Public Sub SearchByItemNameListsTheStoresStock()
        Browser.Post("btnSearch", "txtItem", $"tab {Store}")
        Assert.Contains($"TAB {Name} A", Browser.Html)
        Assert.Contains("34.57", Browser.Html)
        Assert.Contains($"TAB {Name} B", Browser.Html)
        Assert.DoesNotContain("999.99", Browser.Html)
        Assert.Contains("setPageNation();", Browser.Html)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheFieldsAndHidesTheList()
        Browser.Post("btnSearch", "txtItem", $"TAB {Name}")
        Browser.Post("btnClear")
        Assert.DoesNotContain(Name, Browser.Html)
        Assert.DoesNotContain("OpeningStockItemDiv", Browser.Html)
    End Sub

    <Fact>
    Public Sub RefreshRepeatsTheSearchWithChangedStock()
        Browser.Post("btnSearch", "txtItem", $"TAB {Name} A")
        Site.Sql($"UPDATE STORESTOCK SET ST_VALUE = 77.1 WHERE ST_STORE = '{Store}'")
        Browser.Post("btnRefersh")
        Assert.Contains("77.10", Browser.Html)
    End Sub

    <Fact>
    Public Sub SearchWithNoCriteriaOrNoMatchWarns()
        Browser.Post("btnSearch")
        Assert.Contains("ShowError('Warning','Please enter atleast one search criteria');", Browser.Html)
        Browser.Post("btnSearch", "txtItem", $"NONE {Name}")
        Assert.Contains("ShowError('Warning','No data found based on search criteria');", Browser.Html)
    End Sub
End Class
