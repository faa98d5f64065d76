<%@ WebService Language="C#" Class="TimeZoneService" %>
