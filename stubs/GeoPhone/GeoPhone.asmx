<%@ WebService Class="GeoPhone.GeoPhone" Language="C#" %>
