<%@ Application Inherits="SimplestWseServiceVB.Global" Language="C#" %>
