<%@ WebService Language="VB" Class="Stubs.WayBillService" %>
