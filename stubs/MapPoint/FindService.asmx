<%@ WebService Class="MapPoint.FindService" Language="C#" %>
