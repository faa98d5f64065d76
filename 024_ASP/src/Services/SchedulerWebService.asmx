<%@ WebService Language="C#" Class="SchedulerWebService" %>
