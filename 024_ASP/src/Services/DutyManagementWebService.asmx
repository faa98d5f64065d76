<%@ WebService Language="C#" Class="DutyManagementWebService" %>
