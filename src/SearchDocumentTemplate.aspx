<%@ Page Language="C#" AutoEventWireup="false" Inherits="Inventory_SearchDocumentTemplate" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>Search Document Template</title>
</head>
<body>
    <form id="form1" runat="server">
        <table id="tbDocType" runat="server">
            <tr>
                <td><asp:Label ID="LbInv" runat="server" /></td>
                <td><asp:DropDownList ID="ddlInv" runat="server" /></td>
                <td><asp:Label ID="Lb9" runat="server" /></td>
                <td>
                    <asp:DropDownList ID="RdoFromDate_DdlDay" runat="server" />
                    <asp:DropDownList ID="RdoFromDate_DdlMonth" runat="server" />
                    <asp:DropDownList ID="RdoFromDate_DdlYear" runat="server" />
                </td>
            </tr>
            <tr>
                <td><asp:Label ID="LbDocumentType" runat="server" /></td>
                <td><asp:DropDownList ID="ddlDocumentType" runat="server" /></td>
                <td><asp:Label ID="Lb10" runat="server" /></td>
                <td>
                    <asp:DropDownList ID="RdoToDate_DdlDay" runat="server" />
                    <asp:DropDownList ID="RdoToDate_DdlMonth" runat="server" />
                    <asp:DropDownList ID="RdoToDate_DdlYear" runat="server" />
                    <asp:Button ID="btnsearchdoc" runat="server" />
                </td>
            </tr>
        </table>
        <table id="tbAddReduceDoc" runat="server">
            <tr>
                <td><asp:Label ID="lblAddReduceDoc" runat="server" /></td>
                <td><asp:DropDownList ID="ddlAddReduceDocument" runat="server" AutoPostBack="true" /></td>
                <td><asp:Label ID="lblAddReduceDocumentType" runat="server" /></td>
                <td><asp:DropDownList ID="ddlAddReduceDocumentType" runat="server" AutoPostBack="true" /></td>
            </tr>
        </table>
        <h3><asp:Label ID="msgResponse" runat="server" /></h3>
        <table border="1">
            <tr>
                <th>No.</th>
                <th><asp:Label ID="lh1" runat="server" /></th>
                <th><asp:Label ID="lh2" runat="server" /></th>
                <th><asp:Label ID="lh3" runat="server" /></th>
                <th><asp:Label ID="lh5" runat="server" /></th>
                <th><asp:Label ID="lh6" runat="server" /></th>
                <th><asp:Label ID="lh7" runat="server" /></th>
                <th><asp:Label ID="lh4" runat="server" /></th>
            </tr>
            <asp:Label ID="tr1" runat="server" />
        </table>
        <asp:Label ID="resultRecord" runat="server" /><br />
        <asp:Label ID="msgError" runat="server" ForeColor="Red" />
    </form>
</body>
</html>
