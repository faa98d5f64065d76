<%@ Control Language="C#" AutoEventWireup="true" Inherits="Navigation" %>
