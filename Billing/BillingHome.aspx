<%@ Page MasterPageFile="~/Billing/BillingHome.master" Inherits="System.Web.UI.Page" %>
<asp:Content ContentPlaceHolderID="Masterhead" runat="server">
    <meta name="description" content="Billing home" />
</asp:Content>
<asp:Content ContentPlaceHolderID="DoctorContentPlaceHolder" runat="server">
    <div class="HomeContent">
        <h2>Billing home</h2>
        <p>Choose a task from the menu on the left.</p>
    </div>
</asp:Content>
