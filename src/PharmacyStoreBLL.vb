Imports System.Data
Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain
    Public Class PharmacyStoreBLL

        Public Function GetInventorySettingsForHospital() As DataTable
            Return GetTable("SELECT HON_INVENTORYDECIMAL, HON_DECIMAL FROM HOSPITALSETTINGS")
        End Function

        'items of the item master with the store's stock; sSearch is the page's own AND fragment.
        Public Function GetItemsByStore(ByVal storeCounter As String, ByVal itemCode As String, ByVal sSearch As String) As DataTable
            Return GetTable("SELECT MEDDESC.ITC_DESC AS ""Item"", MEDDESC.IT_CODE AS ""IT_CODE"", MEDGROUP.MG_DESC AS ""MedGroup"", MEDCATEGORY.MC_DESC AS ""MedCategory"", " +
                            "STORESTOCK.ST_QTY AS ""StockQty"", STORESTOCK.ST_VALUE AS ""StockValue"" FROM MEDDESC " +
                            "JOIN MEDGROUP ON MEDGROUP.MG_CODE = MEDDESC.MG_CODE LEFT JOIN MEDCATEGORY ON MEDCATEGORY.MC_CODE = MEDDESC.MC_CODE " +
                            "LEFT JOIN STORESTOCK ON STORESTOCK.IT_CODE = MEDDESC.IT_CODE AND STORESTOCK.ST_STORE = @p0 " +
                            "WHERE (@p1 = '' OR MEDDESC.IT_CODE = @p1) " + sSearch + " ORDER BY MEDDESC.ITC_DESC", storeCounter, itemCode)
        End Function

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
