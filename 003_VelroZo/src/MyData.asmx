<%@ WebService Language="VB" CodeBehind="MyData.asmx.vb" Class="VelroZo.MyData" %>
