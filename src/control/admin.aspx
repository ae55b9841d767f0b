<%@ Page Language="C#" AutoEventWireup="false" Inherits="CalleRo.admin" %>
