<%@ Page Language="vb" AutoEventWireup="false" Inherits="ASP.tanques_existencias_existencia_aspx" CodeFile="existencia.aspx.vb" Debug="true"%>
