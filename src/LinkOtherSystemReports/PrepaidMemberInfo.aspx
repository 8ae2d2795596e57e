<%@ Page Language="C#" AutoEventWireup="false" Inherits="ReportPrepaid_PrepaidMemberInfo" %>
<html>
<head>
    <title>Prepaid Card Information</title>
    <link href="../StyleSheet/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
        <h3><asp:Label ID="lblHeader" runat="server" /></h3>
        <table class="info">
            <tr>
                <td><asp:Label ID="lblHeaderCardNo" runat="server" /></td><td><asp:Label ID="lblCardNo" runat="server" /></td>
                <td><asp:Label ID="lblHeaderUpdateDate" runat="server" /></td><td><asp:Label ID="lblUpdateDate" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lblHeaderCardCreateDate" runat="server" /></td><td><asp:Label ID="lblCardCreateDate" runat="server" /></td>
                <td><asp:Label ID="lblHeaderCardExpireDate" runat="server" /></td><td><asp:Label ID="lblCardExpireDate" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lblHeaderMemberCode" runat="server" /></td><td><asp:Label ID="lblMemberCode" runat="server" /></td>
                <td><asp:Label ID="lblHeaderMemberGroup" runat="server" /></td><td><asp:Label ID="lblMemberGroup" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lblHeaderMemberName" runat="server" /></td><td><asp:Label ID="lblMemberName" runat="server" /></td>
                <td><asp:Label ID="lblHeaderGender" runat="server" /></td><td><asp:Label ID="lblGender" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lblHeaderBirthday" runat="server" /></td><td><asp:Label ID="lblBirthday" runat="server" /></td>
                <td><asp:Label ID="lblHeaderEmail" runat="server" /></td><td><asp:Label ID="lblEMail" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lblHeaderTelephone" runat="server" /></td><td><asp:Label ID="lblTelephone" runat="server" /></td>
                <td><asp:Label ID="lblHeaderMobileNo" runat="server" /></td><td><asp:Label ID="lblMobileNo" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lblHeaderPrepaidCurrentAmount" runat="server" /></td><td><asp:Label ID="lblPrepaidCurrentAmount" runat="server" /></td>
            </tr>
        </table>
        <p>
            <asp:Label ID="lblStartDate" runat="server" />
            <asp:DropDownList ID="cboRangeStartDay" runat="server" />
            <asp:DropDownList ID="cboRangeStartMonth" runat="server" />
            <asp:DropDownList ID="cboRangeStartYear" runat="server" />
            <asp:Label ID="lblEndDate" runat="server" />
            <asp:DropDownList ID="cboRangeEndDay" runat="server" />
            <asp:DropDownList ID="cboRangeEndMonth" runat="server" />
            <asp:DropDownList ID="cboRangeEndYear" runat="server" />
            <asp:Button ID="cmdSearchHistory" runat="server" />
        </p>
        <div id="HeaderResult" class="header" runat="server"></div>
        <div id="CreateReportDate" class="reportdate" runat="server"></div>
        <asp:LinkButton ID="cmdExportData" runat="server" />
        <div id="ResultData" runat="server"></div>
    </form>
    <div id="errorMsg" class="error" runat="server"></div>
</body>
</html>
