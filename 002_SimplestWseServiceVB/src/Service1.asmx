<%@ WebService Class="SimplestWseServiceVB.Service1" Language="C#" %>
