Imports Xunit

'One test a job of the Opening Stock page, through the running site.
Public Class PageTests
    Implements IDisposable
    Private ReadOnly Browser As New Site
    ''' <summary>
    ''' "S" plus eight hex digits, such as "S1a2b3c4d". Name is its upper-case form; every seeded
    ''' code is Name behind one letter, so the LIKE '_Name' patterns in Dispose match exactly this
    ''' test's rows.
    ''' </summary>
    Private ReadOnly Store As String = "S" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly Name As String = Store.ToUpper()

    Public Sub New()
        ' Item A has a group, a category and 12 / 34.5678 in this store. Item B has a group but no
        ' category, and its only stock row belongs to the store "OTHER".
        Site.Sql($"INSERT INTO MEDGROUP VALUES ('G{Name}', 'GROUP {Name}'); INSERT INTO MEDCATEGORY VALUES ('C{Name}', 'CATEGORY {Name}');
            INSERT INTO MEDDESC VALUES ('A{Name}', 'TAB {Name} A', 'G{Name}', 'C{Name}'), ('B{Name}', 'TAB {Name} B', 'G{Name}', NULL);
            INSERT INTO STORESTOCK VALUES ('{Store}', 'A{Name}', 12, 34.5678), ('OTHER', 'B{Name}', 99, 999.99)")
        ' The browser's cookie container keeps the session, and so the store, for every later
        ' request.
        Browser.SignIn(Store)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Rows that refer to an item go before the item, and items go before their groups and
        ' categories. This also removes the extra group H and item D that one test adds.
        Site.Sql($"DELETE FROM STORESTOCK WHERE IT_CODE LIKE '_{Name}'; DELETE FROM MEDDESC WHERE IT_CODE LIKE '_{Name}';
            DELETE FROM MEDGROUP WHERE MG_CODE LIKE '_{Name}'; DELETE FROM MEDCATEGORY WHERE MC_CODE LIKE '_{Name}'")
    End Sub

    <Fact>
    Public Sub NoSessionGoesToSignIn()
        ' A new Site has no cookies, so no session.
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
        Assert.DoesNotContain("id=""OpeningStockItemDiv""", Browser.Html)
    End Sub

    <Fact>
    Public Sub SearchByItemNameListsTheStoresStock()
        ' Lower-case text still matches. A shows its value rounded to 34.57, and B is listed
        ' without the other store's 999.99.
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
        Assert.DoesNotContain("id=""OpeningStockItemDiv""", Browser.Html)
    End Sub

    <Fact>
    Public Sub RefreshRepeatsTheSearchWithChangedStock()
        Browser.Post("btnSearch", "txtItem", $"TAB {Name} A")
        ' The database changes between the two posts, so the refresh must re-read it; 77.1 shows
        ' as "77.10".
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

    <Fact>
    Public Sub LookupAnswersMatchingGroupsAndCategories()
        ' "p S…" matches inside "GROUP S…" regardless of case, so only this test's group returns.
        Browser.Open($"/src/PharmacyStore/Lookup.ashx?list=txtGroup&text=p {Store}")
        Assert.Equal($"[{{""Code"":""G{Name}"",""Name"":""GROUP {Name}""}}]", Browser.Html)
        Browser.Open($"/src/PharmacyStore/Lookup.ashx?list=txtCategory&text={Store}")
        Assert.Equal($"[{{""Code"":""C{Name}"",""Name"":""CATEGORY {Name}""}}]", Browser.Html)
        Browser.Open($"/src/PharmacyStore/Lookup.ashx?list=txtGroup&text=NONE {Store}")
        Assert.Equal("[]", Browser.Html)
    End Sub

    <Fact>
    Public Sub SearchByGroupOrCategoryListsOnlyItsItems()
        ' The extra group H holds item D, which is in category C.
        Site.Sql($"INSERT INTO MEDGROUP VALUES ('H{Name}', 'OTHER {Name}'); INSERT INTO MEDDESC VALUES ('D{Name}', 'TAB {Name} D', 'H{Name}', 'C{Name}')")
        ' The search filters on the hidden code, not the typed name. Group G lists A and B but not
        ' D; category C then lists A and D but not B, whose category is null.
        Browser.Post("btnSearch", "txtGroup", $"GROUP {Name}", "hdnGroup", $"G{Name}")
        Assert.Contains($"TAB {Name} B", Browser.Html)
        Assert.DoesNotContain($"TAB {Name} D", Browser.Html)
        Browser.Post("btnSearch", "txtGroup", "", "hdnGroup", "", "txtCategory", $"CATEGORY {Name}", "hdnCategory", $"C{Name}")
        Assert.Contains($"TAB {Name} D", Browser.Html)
        Assert.DoesNotContain($"TAB {Name} B", Browser.Html)
    End Sub

    <Fact>
    Public Sub SavingTheEntryChangesTheStockThatTheRefreshShows()
        ' B has no stock row in this store, so its save takes the insert path; A's existing row
        ' takes the update path.
        For Each entry In New Dictionary(Of String, String) From {{"A", "3.5"}, {"B", "5.25"}}
            Browser.Open($"/src/PharmacyStore/OpeningStockEntry.aspx?ItemCode={entry.Key}{Name}")
            Assert.Contains($"TAB {Name} {entry.Key}", Browser.Html)
            Browser.Post("btnSave", "txtQty", "7", "txtValue", entry.Value)
            Assert.Contains("parent.document.getElementById('btnRefersh').click();", Browser.Html)
        Next
        Browser.Open(Site.Page)
        Browser.Post("btnRefersh", "txtItem", $"TAB {Name}")
        ' Both saved values show with two decimals, and A's seeded 34.57 is gone.
        Assert.Contains("3.50", Browser.Html)
        Assert.Contains("5.25", Browser.Html)
        Assert.DoesNotContain("34.57", Browser.Html)
    End Sub

    <Fact>
    Public Sub EntryRefusesANegativeOrNonNumericQuantity()
        Dim entry = $"/src/PharmacyStore/OpeningStockEntry.aspx?ItemCode=A{Name}"
        ' "-1" fails the sign check and "abc" fails parsing. The final open shows the seeded stock
        ' unchanged.
        For Each qty In {"-1", "abc"}
            Browser.Open(entry)
            Browser.Post("btnSave", "txtQty", qty, "txtValue", "1")
            Assert.Contains("Please enter a quantity and a value of zero or more", Browser.Html)
        Next
        Assert.Contains("Stock Qty: 12, Stock Value: 34.5678", Browser.Open(entry))
    End Sub
End Class
