Imports System.Web
Imports System.Data
Imports System.Web.Script.Serialization
Imports Cylaza.Sysatro.CAS.Domain

'answers listbox.js with the groups or the categories whose name holds the typed text.
Public Class PharmacyStore_Lookup
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' CheckSession runs before any query, so a request whose session has no store is redirected
    ''' and ended here. The list parameter picks categories only for "txtCategory"; any other or
    ''' missing value gives groups.
    ''' </summary>
    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim _genFun As New GenFunction
        _genFun.CheckSession()
        Dim dBLL As New PharmacyStoreBLL
        Dim text As String = context.Request.QueryString("text")
        Dim dt As DataTable = If(context.Request.QueryString("list") = "txtCategory", dBLL.GetCategories(text), dBLL.GetGroups(text))
        context.Response.ContentType = "application/json"
        ' Each row becomes an object whose Code is the first column and Name the second, so both
        ' lookup queries must keep code before description. No matching rows serialize as "[]".
        context.Response.Write(New JavaScriptSerializer().Serialize(dt.Rows.Cast(Of DataRow).Select(Function(r) New With {.Code = r(0), .Name = r(1)})))
    End Sub

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property
End Class
