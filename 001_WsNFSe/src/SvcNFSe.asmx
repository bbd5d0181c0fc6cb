<%@ WebService Language="VB" CodeBehind="SvcNFSe.vb" Class="WsNFSe.SvcNFSe" %>
