<%-- STAND-IN for the larger program's sign-in page: see SignIn.aspx.vb. --%>
<%@ Page Inherits="SignInStandIn" AutoEventWireup="false" %>
