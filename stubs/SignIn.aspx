<%-- Stand-in for the larger program's sign-in and store selection: it only asks for a store counter and keeps it in the session. --%>
<%@ Page Language="VB" %>
<script runat="server">
    Protected Sub btnSignIn_Click(ByVal sender As Object, ByVal e As EventArgs)
        If txtStore.Value.Trim.Length = 0 Then
            lblMessage.Text = "Please enter a store counter"
            Exit Sub
        End If
        Session("StoreCounter") = txtStore.Value.Trim
        Response.Redirect(If(Request.QueryString("ReturnUrl"), "~/src/PharmacyStore/StoreOpeningStock.aspx"))
    End Sub
</script>
<html>
<body>
    <form id="form1" runat="server">
        Store counter <input type="text" id="txtStore" runat="server" />
        <input type="button" id="btnSignIn" runat="server" value="Sign in" onserverclick="btnSignIn_Click" />
        <asp:Label ID="lblMessage" runat="server" />
    </form>
</body>
</html>
