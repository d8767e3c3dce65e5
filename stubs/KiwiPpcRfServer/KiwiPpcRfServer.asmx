<%-- Stands in for the real KiwiPpcRf server: the web service address; the class is in bin/KiwiPpcRfServer.dll. --%>
<%@ WebService Language="VB" Class="IxnoLor.StandIn.KiwiPpcRfServer" %>
