<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="resetpassword.aspx.vb" Inherits="Obsalia_resetpassword" %>
<%@ Register Assembly="App" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title></title>
</head>
<body>
    <form runat="server">
        <p>
            <asp:Label ID="Label2" runat="server" Text="Security question:" />
            <asp:Label ID="lblQuestion" runat="server" />
        </p>
        <p>
            Answer: <asp:TextBox ID="txtAnswer" runat="server" />
            <asp:RequiredFieldValidator ID="rfvAnswer" runat="server" ControlToValidate="txtAnswer" ErrorMessage="Please enter your answer." Display="Dynamic" />
            <ajaxToolkit:ValidatorCalloutExtender ID="vceAnswer" runat="server" TargetControlID="rfvAnswer" />
        </p>
        <p>
            New password: <asp:TextBox ID="txtNewPass" runat="server" TextMode="Password" />
            <asp:RequiredFieldValidator ID="rfvNewPass" runat="server" ControlToValidate="txtNewPass" ErrorMessage="Please enter a new password." Display="Dynamic" />
            <ajaxToolkit:ValidatorCalloutExtender ID="vceNewPass" runat="server" TargetControlID="rfvNewPass" />
            <asp:RegularExpressionValidator ID="revNewPass" runat="server" ControlToValidate="txtNewPass" ValidationExpression=".{8,}" ErrorMessage="The new password must be at least 8 characters long." Display="Dynamic" />
            <ajaxToolkit:ValidatorCalloutExtender ID="vceNewPass2" runat="server" TargetControlID="revNewPass" />
            <asp:RegularExpressionValidator ID="revNewPass2" runat="server" ControlToValidate="txtNewPass" ValidationExpression=".*\d.*" ErrorMessage="The new password must contain at least one digit." Display="Dynamic" />
            <ajaxToolkit:ValidatorCalloutExtender ID="vceNewPass3" runat="server" TargetControlID="revNewPass2" />
        </p>
        <p>
            Confirm password: <asp:TextBox ID="txtConfPass" runat="server" TextMode="Password" />
            <asp:RequiredFieldValidator ID="rfvConfPass" runat="server" ControlToValidate="txtConfPass" ErrorMessage="Please confirm the new password." Display="Dynamic" />
            <ajaxToolkit:ValidatorCalloutExtender ID="vceConfPass" runat="server" TargetControlID="rfvConfPass" />
        </p>
        <p>
            <asp:Button ID="btnSubmit" runat="server" Text="Submit" OnClick="btnSubmit_Click" />
            <asp:Label ID="lblResult" runat="server" />
        </p>
    </form>
</body>
</html>
