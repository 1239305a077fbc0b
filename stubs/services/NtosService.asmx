<%@ WebService Language="VB" Class="Stubs.NtosService" %>
