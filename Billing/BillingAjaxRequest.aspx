<%@ Page Inherits="BL_BillingAjaxRequest" AutoEventWireup="false" %>
