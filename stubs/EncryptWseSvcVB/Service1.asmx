<%@ WebService Class="EncryptWseSvcVB.Service1" Language="VB" %>
