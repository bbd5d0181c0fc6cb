<%@ WebService Language="VB" CodeBehind="Sintese.asmx.vb" Class="WsSintese.Sintese" %>
