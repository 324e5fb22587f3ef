<%@ WebService Class="MapPoint.RouteService" Language="C#" %>
