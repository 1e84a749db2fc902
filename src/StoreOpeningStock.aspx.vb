Imports System.Web
Imports System.Data
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class PharmacyStore_StoreOpeningStock
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Dim _DtList As New DataTable
    Dim _genFun As New GenFunction
    Dim _PharmacyStoreBLL As New PharmacyStoreBLL
    Public InveDecimal As Integer
    Public ADecimal As Integer
    Public QtyDecimal As Integer


    'called when page is loaded.
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The session check runs before any other work, so the rest of the page load happens
            ' only after it.
            _genFun.CheckSession()
            If (Not IsPostBack) Then
                ' On the first visit only, the filters are reset and the results panel is hidden;
                ' postbacks keep whatever the user has entered.
                ClearAll()
                OpeningStockItemDiv.Visible = False
                Dim dt As DataTable
                dt = _PharmacyStoreBLL.GetInventorySettingsForHospital
                ' When the settings query returns no rows, all three decimal fields keep their
                ' default of 0.
                If dt.Rows.Count > 0 Then
                    InveDecimal = CInt(dt.Rows(0)("HON_INVENTORYDECIMAL"))
                    ADecimal = CInt(dt.Rows(0)("HON_DECIMAL"))
                    ' QtyDecimal is read from the same HON_DECIMAL column as ADecimal, so the two
                    ' always hold the same value.
                    QtyDecimal = CInt(dt.Rows(0)("HON_DECIMAL"))
                End If


            End If
        Catch ex As Exception
            ' Errors are written to the log with the method name and the request URL and are not
            ' rethrown, so the page still renders.
            _genFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Private Sub FillItems()
        Dim DtReq As New DataTable
        Dim sSearch As String = ""
        Try
            ' At least one of the three text boxes must hold text; with all of them empty, a
            ' warning is shown and no query runs.
            If txtCategory.Value.Length = 0 And txtGroup.Value.Length = 0 And txtItem.Value.Length = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please enter atleast one search criteria');", True)
                OpeningStockItemDiv.Visible = False
                Exit Sub
            End If

            ' The settings are read again here because a new page object is created for each
            ' request, so the values from the first load are not kept on postback.
            Dim dt As DataTable
            dt = _PharmacyStoreBLL.GetInventorySettingsForHospital
            If dt.Rows.Count > 0 Then
                InveDecimal = CInt(dt.Rows(0)("HON_INVENTORYDECIMAL"))
                ADecimal = CInt(dt.Rows(0)("HON_DECIMAL"))
                QtyDecimal = CInt(dt.Rows(0)("HON_DECIMAL"))
            End If

            ' A group code is used only while its text box still has text. If the user clears the
            ' group text, an old hidden code is ignored.
            If hdnGroup.Value.Length > 0 And txtGroup.Value.Length > 0 Then
                ' Single quotes are doubled inside the literal, so O'Neil becomes O''Neil.
                sSearch += " AND MEDGROUP.MG_CODE=" + "'" + hdnGroup.Value.Trim.Replace("'", "''") + "' "
            End If
            If hdnCategory.Value.Length > 0 And txtCategory.Value.Length > 0 Then
                sSearch += " AND MEDDESC.MC_CODE=" + "'" + hdnCategory.Value.Trim.Replace("'", "''") + "' "
            End If

            If txtItem.Value.Length > 0 Then
                ' The item text is trimmed, uppercased and wrapped in wildcards, so "para" becomes
                ' LIKE '%PARA%'.
                sSearch += " AND MEDDESC.ITC_DESC like '%" + txtItem.Value.Trim.ToUpper.Replace("'", "''") + "%' "
            End If

            ' The store comes from the StoreCounter session value. Each filter piece starts with
            ' AND, so the pieces add conditions to the query's own conditions.
            DtReq = _PharmacyStoreBLL.GetItemsByStore(CStr(Session("StoreCounter")), "", sSearch)

            If DtReq.Rows.Count > 0 Then
                OpeningStockItemDiv.Visible = True
                rptrItems.DataSource = DtReq
                rptrItems.DataBind()
                ' The client-side paging script runs only after rows have been bound.
                _genFun.RunScript(Me, "setPageNation();", True)
            Else
                ' Binding Nothing removes the rows left over from an earlier search.
                rptrItems.DataSource = Nothing
                rptrItems.DataBind()
                _genFun.RunScript(Me, "ShowError('Warning','No data found based on search criteria');", True)
                Exit Sub
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            OpeningStockItemDiv.Visible = False
            _genFun.RunScript(Me, "ShowError('Error','Unable to load the items, please try again');", True)
        End Try
    End Sub

    Protected Sub rptrItems_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles rptrItems.ItemCommand

    End Sub

    ''' <summary>
    ''' Refresh runs the same search again with the filter values now on the form.
    ''' </summary>
    Protected Sub btnRefersh_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefersh.ServerClick
        FillItems()
    End Sub

    Protected Sub btnSearch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.ServerClick
        FillItems()
        _genFun.RunScript(Me, "SetFocus();", True)
    End Sub

    Protected Sub btnClear_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.ServerClick
        ClearAll()
    End Sub
    ''' <summary>
    ''' Each visible text box is cleared together with its hidden code, so no filter code is left
    ''' behind for FillItems.
    ''' </summary>
    Private Sub ClearAll()
        txtGroup.Focus()
        txtGroup.Value = String.Empty
        hdnGroup.Value = String.Empty
        txtCategory.Value = String.Empty
        hdnCategory.Value = String.Empty
        txtItem.Value = String.Empty
        rptrItems.DataSource = Nothing
        rptrItems.DataBind()
        OpeningStockItemDiv.Visible = False
    End Sub

    Private Sub Roundvalue(dt As DataTable)

        If dt.Rows.Count > 0 Then

        End If

    End Sub

End Class
