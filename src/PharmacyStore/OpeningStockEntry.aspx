<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="OpeningStockEntry.aspx.vb" Inherits="PharmacyStore_OpeningStockEntry" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Opening Stock Entry</title>
    <style>
        body{
                font-family: 'Open Sans', sans-serif;
                font-size: 11px;
        }
    </style>
</head>
<body>
    <form id="form1" runat="server" autocomplete="off">
        <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
        <b id="lblItem" runat="server"></b>
        <span id="lblStock" runat="server"></span>
        <br />
        Quantity <input type="text" id="txtQty" runat="server" />
        Value <input type="text" id="txtValue" runat="server" />
        <input type="button" id="btnSave" runat="server" class="NewButton" value="Save" />
        <input type="button" id="btnClose" class="NewButton" value="Close" onclick="parent.document.getElementById('frmOpeningStockEntry').style.display = 'none';" />
        <span id="lblMessage" runat="server" style="color: red"></span>
    </form>
</body>
</html>
