<%@ WebService Language="C#" Class="UserWebService" %>
