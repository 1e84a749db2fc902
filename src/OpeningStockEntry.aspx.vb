Imports System.Web
Imports System.Data
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web.UI.HtmlControls

Partial Public Class PharmacyStore_OpeningStockEntry
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Both helpers are created anew with each page instance, so nothing in them lasts from one
    ''' request to the next; the store always comes from the session.
    ''' </summary>
    Dim _genFun As New GenFunction
    Dim _PharmacyStoreBLL As New PharmacyStoreBLL
    Protected WithEvents lblItem, lblStock, lblMessage As HtmlGenericControl
    Protected WithEvents txtQty, txtValue As HtmlInputText
    Protected WithEvents btnSave As HtmlInputButton

    'called when page is loaded: shows the item with its stock in the session's store.
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            _genFun.CheckSession()
            If (Not IsPostBack) Then
                ' The ItemCode from the query string is the exact item filter and the empty search
                ' fragment adds no condition, so at most this item's row returns. Its stock
                ' columns come from a left join and are DBNull when the store has no stock row.
                Dim dt As DataTable = _PharmacyStoreBLL.GetItemsByStore(CStr(Session("StoreCounter")), Request.QueryString("ItemCode"), "")
                If dt.Rows.Count > 0 Then
                    lblItem.InnerText = dt.Rows(0)("Item")
                    ' Convert.ToString turns DBNull into empty text, so an item without stock in
                    ' this store shows "Stock Qty: , Stock Value: ". Seeded stock of 12 and
                    ' 34.5678 shows as "Stock Qty: 12, Stock Value: 34.5678".
                    lblStock.InnerText = "Stock Qty: " & Convert.ToString(dt.Rows(0)("StockQty")) & ", Stock Value: " & Convert.ToString(dt.Rows(0)("StockValue"))
                End If
            End If
        Catch ex As Exception
            ' A failure is only logged, and the page still renders without the item.
            _genFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    'saves the store's stock of the item, then closes the entry and refreshes the list below.
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.ServerClick
        Dim qty, value As Decimal
        Try
            ' Both fields must parse as Decimal and be zero or more. "-1" parses but fails the
            ' sign check, and "abc" fails to parse; either way the stock is left as it was.
            If Not (Decimal.TryParse(txtQty.Value.Trim, qty) AndAlso Decimal.TryParse(txtValue.Value.Trim, value) AndAlso qty >= 0 AndAlso value >= 0) Then
                lblMessage.InnerText = "Please enter a quantity and a value of zero or more"
                Exit Sub
            End If
            _PharmacyStoreBLL.SaveOpeningStock(CStr(Session("StoreCounter")), Request.QueryString("ItemCode"), qty, value)
            ' Registered only when the save did not throw. The script acts on the parent page that
            ' hosts this entry: it hides the entry frame and clicks the parent's refresh button so
            ' the list shows the saved stock.
            _genFun.RunScript(Me, "parent.document.getElementById('frmOpeningStockEntry').style.display = 'none'; parent.document.getElementById('btnRefersh').click();", True)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The failure path registers no script, so the entry stays open with this message.
            lblMessage.InnerText = "Unable to save the opening stock, please try again"
        End Try
    End Sub

End Class
