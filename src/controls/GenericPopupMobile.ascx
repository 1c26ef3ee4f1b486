<%@ Control AutoEventWireup="false" Inherits="GenericPopupMobile" %>
<asp:Panel ID="pnlPopup" runat="server" Visible="false" EnableViewState="false">
    <h3><asp:Literal ID="litTitle" runat="server" /></h3>
    <p><asp:Literal ID="litMessage" runat="server" /></p>
    <input id="btnOK" runat="server" type="button" onclick="this.parentNode.style.display='none';" />
</asp:Panel>
