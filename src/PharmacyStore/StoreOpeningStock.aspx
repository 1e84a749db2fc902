<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="StoreOpeningStock.aspx.vb" Inherits="PharmacyStore_StoreOpeningStock" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Opening Stock</title>

    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/listbox.css" rel="stylesheet" />
    <script src="../jqueryui/js/listbox.js"></script>
    <script>
        function ShowError(title, message) {
            document.getElementById('divError').innerHTML = '<b>' + title + '</b>: ' + message;
        }
        var pageNo = 0;
        function setPageNation(page) {
            var rows = document.querySelectorAll('#OpeningStockItemDiv tr.TableData'), size = 10;
            pageNo = page || 0;
            for (var i = 0; i < rows.length; i++) rows[i].style.display = Math.floor(i / size) == pageNo ? '' : 'none';
            document.getElementById('divPager').innerHTML =
                (pageNo > 0 ? '<input type="button" class="prvbtn" value="Previous" onclick="setPageNation(pageNo - 1)" />' : '') +
                ((pageNo + 1) * size < rows.length ? '<input type="button" class="nxtbtn" value="Next" onclick="setPageNation(pageNo + 1)" />' : '');
        }
        function SetFocus() {
            document.getElementById('txtGroup').focus();
        }
        document.addEventListener('keydown', function (e) {
            var button = e.altKey && { r: 'btnSearch', c: 'btnClear' }[e.key.toLowerCase()];
            if (button) { e.preventDefault(); document.getElementById(button).click(); }
        });
        document.addEventListener('click', function (e) {
            if (!e.target.classList.contains('EditClass')) return;
            var frame = document.getElementById('frmOpeningStockEntry');
            frame.src = 'OpeningStockEntry.aspx?ItemCode=' + encodeURIComponent(e.target.getAttribute('data-id'));
            frame.style.display = '';
        });
    </script>
    
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />
    
    <style>
        body{
                font-family: 'Open Sans', sans-serif;
                font-size: 11px;
                scroll-behavior: auto; 
        
        }
        .alertdivcontent {
                float: left;
                width: 100%;
                padding: 3px;
                background-color: white;
                padding-top: 2px;
            }
    td{
       
        font-size: 12px;
    }
     .headerstyles{
               background: linear-gradient(to bottom,#00AEEF 0%,#B4E2F3 80%) !important;
               font-size: 12px !important;
               text-transform: unset !important;
               color: rgba(33, 33, 33, 1) !important;
              
           }
     .nxtbtn{
                float: right;
                margin-top: 10px;
                font-family: 'fontAwesome' !important;
       }
     .prvbtn{
               float: left;
               margin-top: 10px;
               font-family: 'fontAwesome' !important;
     }
     .NewButton{
       font-size:11px !important;
     }
     input[type=button],input[type=button],input[type=button],input[type=text],input[type=text],input[type=text]{
       
        margin:1px;
           }
   
    #ddlsegment{
        padding:2px !important;
    }
    </style>
    

</head>
<body>
    <form id="form1" runat="server" autocomplete="off">
  
        <asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
      
            <asp:UpdateProgress ID="divLoadMessage" runat="server">
                <ProgressTemplate>
                    <div class="divLoadStatus" >
                        Processing.. Please Wait...
                    </div>
                </ProgressTemplate>
            </asp:UpdateProgress>

             <div style="width:100%;float: left;box-sizing:border-box">
                <asp:UpdatePanel ID="UpdatePanel1" runat="server">
                    <ContentTemplate>
                    <div id="divError" class="alertdivcontent"></div>
             <div   class="LGBorder" style="border-top-style:none;box-sizing:border-box; border-style: solid; height: 8%; width: 100%;">
                        <table style="width: 100%">
                            <tr>
                                <td><span style="font-size:10px; font-weight:bold">Group *</span></td>
                                <td style="width:33%">
                                    <input type="text" id="txtGroup" runat="server" style="width:90%" />
                                    <input type="hidden" id="hdnGroup" runat="server" />
                                </td>
                                <td>Category</td>
                                <td style="width:27%">
                                    <input type="text" id="txtCategory" runat="server" style="width:90%" />
                                    <input type="hidden" id="hdnCategory" runat="server" />
                                </td>
                                <td >Item</td>
                                <td style="width:18%">
                                    <input type="text" id="txtItem" runat="server" style="width:90%" />
                                    <input type="hidden" id="hdnItemCode" runat="server" />
                                </td>
                                <td style="width:28%">
                                    <input type="button" id="btnSearch" runat="server" class="NewButton" value="Search[Alt+R]" />
                                    <input type="button" id="btnClear" runat="server" class="NewButton" value="Clear[Alt+C]" />
                                </td>
                            </tr>
                        </table>
                    </div>

                    <div id="OpeningStockItemDiv" runat="server" class="LGBorder" style="box-sizing:border-box; border-style: solid;height: 80%;width: 100%;padding:2px">
                        <asp:Repeater runat="server" ID="rptrItems">
                            <HeaderTemplate>
                                <table style="width:100%">
                                <thead><tr class="headerstyles"><th>#</th><th>Item</th><th>Group</th><th>Category</th><th>Stock Qty</th><th>Stock Value</th><th>Edit</th><th></th></tr></thead>
                                <tbody>
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr class="TableData"   id="lstrow" style="width:100%;color: black;font-size: 12px;">
                                    <td style="width:6%;text-align:center;border-bottom: 1px #e5e5e5 solid;">
                                        <%#Convert.ToString(Container.ItemIndex+1)%>
                                    </td>
                                    <td style="width:20%;nowrap;border-bottom: 1px #e5e5e5 solid;text-align:left">
                                        <%#Container.DataItem("Item")%>
                                        <input type="hidden" id="hdnItemCode" runat="server" value='<%#Container.DataItem("IT_CODE")%>'/>
                                    </td>

                                    <td style="width:25%;border-bottom: 1px #e5e5e5 solid;text-align:left">
                                        <%#Container.DataItem("MedGroup")%>
                                    </td>
                                    <td style="width:25%;border-bottom: 1px #e5e5e5 solid;text-align:left">
                                        <%#Container.DataItem("MedCategory")%>
                                    </td>
                                    <td style="width:8%;text-align:center;border-bottom: 1px #e5e5e5 solid;">
                                        <%#Container.DataItem("StockQty")%>
                                    </td>
                                    <td style="width:8%;text-align:right;border-bottom: 1px #e5e5e5 solid;">
                                     <%#FormatNumber(CDbl(If(IsDBNull(Container.DataItem("StockValue")), 0, Container.DataItem("StockValue"))), ADecimal, TriState.UseDefault, TriState.UseDefault, TriState.False)%>
                                       
                                    </td>
                                    <td class='' style="width:5%;border-bottom: 1px #e5e5e5 solid;text-align:center">
                                     
                                        <img class=" EditClass  NewButton" src="../img/Edit.png" data-id='<%#Container.DataItem("IT_CODE")%>' style="padding:0px;margin-top:1px"/>
                                    </td>
                                    <td style="width:1%;border-bottom: 1px #e5e5e5 solid;"></td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                            </tbody>
                                </table>
                            </FooterTemplate>
                        </asp:Repeater>
                        <div id="divPager"></div>
                    </div>

                    <input type="button" id="btnRefersh" runat="server" style="display: none"  />
                    <iframe id="frmOpeningStockEntry" style="width: 100%; display: none"></iframe>
                    
                    </ContentTemplate>
                </asp:UpdatePanel>
             </div>
            
    
       
    </form>
</body>
</html>
