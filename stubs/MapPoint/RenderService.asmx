<%@ WebService Class="MapPoint.RenderService" Language="C#" %>
