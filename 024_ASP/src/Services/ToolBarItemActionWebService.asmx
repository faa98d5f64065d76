<%@ WebService Language="C#" Class="ToolBarItemActionWebService" %>
