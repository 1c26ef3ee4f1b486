<%@ Page AutoEventWireup="false" Inherits="mobile_CydeTec_step1" %>
<%@ Register Assembly="Stubs" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<%@ Register Src="~/controls/GenericPopupMobile.ascx" TagPrefix="uc" TagName="GenericPopupMobile" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>Redemption Step 1</title>
</head>
<body>
<form id="frmStep1" runat="server">
    <asp:ScriptManager ID="smStep1" runat="server" />
    <h2>Step 1: Your Information</h2>
    <table>
        <tr>
            <td>
                <asp:TextBox ID="txtFirstName" runat="server" />
                <ajaxToolkit:TextBoxWatermarkExtender ID="tbwFirstName" runat="server" TargetControlID="txtFirstName" WatermarkText="First Name" />
                <asp:RequiredFieldValidator ID="rfvFirstName" runat="server" ControlToValidate="txtFirstName" Display="None" ErrorMessage="First Name is required." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceFirstName" runat="server" TargetControlID="rfvFirstName" />
            </td>
        </tr>
        <tr>
            <td>
                <asp:TextBox ID="txtLastName" runat="server" />
                <ajaxToolkit:TextBoxWatermarkExtender ID="tbwLastName" runat="server" TargetControlID="txtLastName" WatermarkText="Last Name" />
                <asp:RequiredFieldValidator ID="rfvLastName" runat="server" ControlToValidate="txtLastName" Display="None" ErrorMessage="Last Name is required." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceLastName" runat="server" TargetControlID="rfvLastName" />
            </td>
        </tr>
        <tr>
            <td>
                <asp:TextBox ID="txtEmail" runat="server" />
                <ajaxToolkit:TextBoxWatermarkExtender ID="tbwEmail" runat="server" TargetControlID="txtEmail" WatermarkText="Email Address" />
                <asp:RequiredFieldValidator ID="rfvEmail" runat="server" ControlToValidate="txtEmail" Display="None" ErrorMessage="Email Address is required." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceEmail" runat="server" TargetControlID="rfvEmail" />
                <asp:RegularExpressionValidator ID="regEmail" runat="server" ControlToValidate="txtEmail" Display="None" ErrorMessage="Email Address is not a valid email address."
                    ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*" />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceEmail2" runat="server" TargetControlID="regEmail" />
            </td>
        </tr>
        <tr id="trEmailConfirm" runat="server">
            <td>
                <asp:TextBox ID="txtConfirmEmail" runat="server" />
                <ajaxToolkit:TextBoxWatermarkExtender ID="tbwConfirmEmail" runat="server" TargetControlID="txtConfirmEmail" WatermarkText="Confirm Email Address" />
                <asp:RequiredFieldValidator ID="rfvConfirmEmail" runat="server" ControlToValidate="txtConfirmEmail" Display="None" ErrorMessage="Confirm Email Address is required." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceConfirmEmail" runat="server" TargetControlID="rfvConfirmEmail" />
                <asp:RegularExpressionValidator ID="revConfirmEmail" runat="server" ControlToValidate="txtConfirmEmail" Display="None" ErrorMessage="Confirm Email Address is not a valid email address."
                    ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*" />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceConfirmEmail2" runat="server" TargetControlID="revConfirmEmail" />
                <asp:CompareValidator ID="cvConfirmEmail" runat="server" ControlToValidate="txtConfirmEmail" ControlToCompare="txtEmail" Display="None" ErrorMessage="The email addresses do not match." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceConfirmEmail3" runat="server" TargetControlID="cvConfirmEmail" />
            </td>
        </tr>
        <tr id="trEmailConfirm2" runat="server">
            <td>
                <asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
                <ajaxToolkit:TextBoxWatermarkExtender ID="tbwPassword" runat="server" TargetControlID="txtPassword" WatermarkText="Password" />
                <asp:RequiredFieldValidator ID="rfvPassword" runat="server" ControlToValidate="txtPassword" Display="None" ErrorMessage="Password is required." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vcePassword" runat="server" TargetControlID="rfvPassword" />
                <asp:RegularExpressionValidator ID="revPassword" runat="server" ControlToValidate="txtPassword" Display="None" ErrorMessage="Password must be 6 to 20 characters long."
                    ValidationExpression=".{6,20}" />
                <ajaxToolkit:ValidatorCalloutExtender ID="vcePassword2" runat="server" TargetControlID="revPassword" />
            </td>
        </tr>
        <tr id="trEmailPasswword" runat="server">
            <td>
                <asp:DropDownList ID="Question" runat="server">
                    <asp:ListItem Value="">Select a Security Question</asp:ListItem>
                    <asp:ListItem>What is your mother's maiden name?</asp:ListItem>
                    <asp:ListItem>What was the name of your first pet?</asp:ListItem>
                    <asp:ListItem>In what city were you born?</asp:ListItem>
                </asp:DropDownList>
                <asp:RequiredFieldValidator ID="rfvQuestion" runat="server" ControlToValidate="Question" Display="None" ErrorMessage="Security Question is required." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceQuestion" runat="server" TargetControlID="rfvQuestion" />
                <br />
                <asp:TextBox ID="txtAnswer" runat="server" />
                <ajaxToolkit:TextBoxWatermarkExtender ID="tbwAnswer" runat="server" TargetControlID="txtAnswer" WatermarkText="Security Answer" />
                <asp:RequiredFieldValidator ID="rfvAnswer" runat="server" ControlToValidate="txtAnswer" Display="None" ErrorMessage="Security Answer is required." />
                <ajaxToolkit:ValidatorCalloutExtender ID="vceAnswer" runat="server" TargetControlID="rfvAnswer" />
            </td>
        </tr>
        <tr>
            <td>
                <asp:Button ID="btnBack" runat="server" Text="Back" CausesValidation="false" />
                <asp:Button ID="btnNext" runat="server" Text="Next" />
            </td>
        </tr>
    </table>
    <asp:UpdatePanel ID="upSurvey" runat="server">
        <ContentTemplate></ContentTemplate>
    </asp:UpdatePanel>
    <asp:UpdateProgress ID="uprStep1" runat="server" AssociatedUpdatePanelID="upSurvey">
        <ProgressTemplate>Please wait...</ProgressTemplate>
    </asp:UpdateProgress>
    <uc:GenericPopupMobile ID="ModalPopup" runat="server" />
</form>
</body>
</html>
