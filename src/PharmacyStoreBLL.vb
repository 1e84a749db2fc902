Imports System.Data
Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' Every query goes through GetTable, which opens its own connection per call; the class keeps
    ''' no state between calls.
    ''' </summary>
    Public Class PharmacyStoreBLL

        Public Function GetInventorySettingsForHospital() As DataTable
            Return GetTable("SELECT HON_INVENTORYDECIMAL, HON_DECIMAL FROM HOSPITALSETTINGS")
        End Function

        'items of the item master with the store's stock; sSearch is the page's own AND fragment.
        Public Function GetItemsByStore(ByVal storeCounter As String, ByVal itemCode As String, ByVal sSearch As String) As DataTable
            ' The empty-string test on @p1 lets an empty itemCode match every item. The store
            ' filter sits in the join, not the WHERE clause, so items without stock here still
            ' list with null stock, and other stores' rows never appear. Items need a group (inner
            ' join) but not a category.
            Return GetTable("SELECT MEDDESC.ITC_DESC AS ""Item"", MEDDESC.IT_CODE AS ""IT_CODE"", MEDGROUP.MG_DESC AS ""MedGroup"", MEDCATEGORY.MC_DESC AS ""MedCategory"", " +
                            "STORESTOCK.ST_QTY AS ""StockQty"", STORESTOCK.ST_VALUE AS ""StockValue"" FROM MEDDESC " +
                            "JOIN MEDGROUP ON MEDGROUP.MG_CODE = MEDDESC.MG_CODE LEFT JOIN MEDCATEGORY ON MEDCATEGORY.MC_CODE = MEDDESC.MC_CODE " +
                            "LEFT JOIN STORESTOCK ON STORESTOCK.IT_CODE = MEDDESC.IT_CODE AND STORESTOCK.ST_STORE = @p0 " +
                            "WHERE (@p1 = '' OR MEDDESC.IT_CODE = @p1) " + sSearch + " ORDER BY MEDDESC.ITC_DESC", storeCounter, itemCode)
        End Function

        'groups and categories whose name holds the typed text, for the page's lookup.
        Public Function GetGroups(ByVal text As String) As DataTable
            ' ILIKE with the text wrapped in % matches anywhere and ignores case, so "p s1a2"
            ' finds "GROUP S1A2". Empty text matches every group.
            Return GetTable("SELECT MG_CODE, MG_DESC FROM MEDGROUP WHERE MG_DESC ILIKE '%' || @p0 || '%' ORDER BY MG_DESC", text)
        End Function

        Public Function GetCategories(ByVal text As String) As DataTable
            Return GetTable("SELECT MC_CODE, MC_DESC FROM MEDCATEGORY WHERE MC_DESC ILIKE '%' || @p0 || '%' ORDER BY MC_DESC", text)
        End Function

        'writes the store's opening stock of the item, inserting or updating its stock row.
        Public Sub SaveOpeningStock(ByVal storeCounter As String, ByVal itemCode As String, ByVal qty As Decimal, ByVal value As Decimal)
            ' The ON CONFLICT clause needs a unique key on (ST_STORE, IT_CODE). A second save
            ' replaces quantity and value rather than adding to them. Fill runs the statement and
            ' leaves the returned table empty.
            GetTable("INSERT INTO STORESTOCK (ST_STORE, IT_CODE, ST_QTY, ST_VALUE) VALUES (@p0, @p1, @p2, @p3) " +
                     "ON CONFLICT (ST_STORE, IT_CODE) DO UPDATE SET ST_QTY = @p2, ST_VALUE = @p3", storeCounter, itemCode, qty, value)
        End Sub

        Private Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("PharmacyStore").ConnectionString)
                Using da As New NpgsqlDataAdapter(sql, con)
                    For i As Integer = 0 To values.Length - 1
                        da.SelectCommand.Parameters.AddWithValue("p" & i, values(i))
                    Next
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

    End Class
End Namespace
