<%@ Application Language="VB" Inherits="SignInStandIn" %>
