<%@ Page Language="vb" AutoEventWireup="false" Inherits="ASP.tanques_existencias_existencia_aspx" CodeBehind="existencia.aspx.vb" Debug="true"%>
