<%@ WebService Language="C#" Class="PageLoaderService" %>
