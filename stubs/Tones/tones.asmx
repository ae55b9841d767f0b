<%@ WebService Language="C#" Class="Tones.tones" %>
