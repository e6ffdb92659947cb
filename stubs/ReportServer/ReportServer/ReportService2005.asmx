<%@ WebService Language="VB" Class="ReportServerStandIn.ReportingService2005" %>
