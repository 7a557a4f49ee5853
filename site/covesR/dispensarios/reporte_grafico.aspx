<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="reporte_grafico.aspx.vb" Inherits="coves.reporte_grafico" %>
