Imports coves
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class dispensarios_reporte_ventas_aspx
        Inherits Global.coves.reporte_ventas
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/dispensarios/reporte_ventas.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(5) As String
                dependencies(0) = "~/dispensarios/reporte_ventas.aspx"
                dependencies(1) = "~/dispensarios/reporte_ventas.aspx.vb"
                dependencies(2) = "~/comunes/title.asp"
                dependencies(3) = "~/comunes/menu_arriba.aspx"
                dependencies(4) = "~/comunes/arriba.asp"
                dependencies(5) = "~/comunes/session_coves.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
            Me.AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
            Dim __ctrl As Global.BunnyBear.msgBox
            __ctrl = New Global.BunnyBear.msgBox()
            Me.Mensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Mensaje"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCRV() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden
            __ctrl = New HtmlInputHidden()
            Me.CRV = __ctrl
            __ctrl.ID = "CRV"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.Name = "CRV"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(" Reportes Generales"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumEs() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.CNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEs"
            __ctrl.Visible = False
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlReportesSimplificados() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.ReportesSimplificados = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ReportesSimplificados"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlReportesCompletos() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.ReportesCompletos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ReportesCompletos"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlReportesDiferencial() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.ReportesDiferencial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ReportesDiferencial"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Undefined"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRazonSocialEs() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.LRazonSocialEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRazonSocialEs"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLSiglasEs() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.LSiglasEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LSiglasEs"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLRFCEs() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.LRFCEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LRFCEs"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLBD() As LinkButton
            Dim __ctrl As LinkButton
            __ctrl = New LinkButton()
            Me.LBD = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LBD"
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "0"
            __ctrl.Selected = True
            __ctrl.Text = "Resumen Gasolinera"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "1"
            __ctrl.Text = "Conciliacion Tanques Disp"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "16"
            __ctrl.Text = "Reportes Diferenciales"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control6() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "19"
            __ctrl.Text = "Reportes Diferenciales Diarias"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control7() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "2"
            __ctrl.Text = "Recepciones"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control8() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "18"
            __ctrl.Text = "Documentos Recepciones"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control9() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "9"
            __ctrl.Text = "Existencias"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control10() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "21"
            __ctrl.Text = "Existencias Diarias"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control11() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "3"
            __ctrl.Text = "Ventas en General"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control12() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "20"
            __ctrl.Text = "Resumen Ventas con IEPS"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control13() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "4"
            __ctrl.Text = "Ventas por Pos Carga"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control14() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "5"
            __ctrl.Text = "Reporte Totalizadores"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control15() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "7"
            __ctrl.Text = "Ventas Archivos SAT"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control16() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "8"
            __ctrl.Text = "Recepciones Archivos SAT"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control17() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "6"
            __ctrl.Text = "Bitacora"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control18() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "21"
            __ctrl.Text = "Existencias Diarias"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim item3 As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(item3)
            Dim item4 As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(item4)
            Dim item5 As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(item5)
            Dim item6 As ListItem = Me.__BuildControl__control6()
            __ctrl.Add(item6)
            Dim item7 As ListItem = Me.__BuildControl__control7()
            __ctrl.Add(item7)
            Dim item8 As ListItem = Me.__BuildControl__control8()
            __ctrl.Add(item8)
            Dim item9 As ListItem = Me.__BuildControl__control9()
            __ctrl.Add(item9)
            Dim item10 As ListItem = Me.__BuildControl__control10()
            __ctrl.Add(item10)
            Dim item11 As ListItem = Me.__BuildControl__control11()
            __ctrl.Add(item11)
            Dim item12 As ListItem = Me.__BuildControl__control12()
            __ctrl.Add(item12)
            Dim item13 As ListItem = Me.__BuildControl__control13()
            __ctrl.Add(item13)
            Dim item14 As ListItem = Me.__BuildControl__control14()
            __ctrl.Add(item14)
            Dim item15 As ListItem = Me.__BuildControl__control15()
            __ctrl.Add(item15)
            Dim item16 As ListItem = Me.__BuildControl__control16()
            __ctrl.Add(item16)
            Dim item17 As ListItem = Me.__BuildControl__control17()
            __ctrl.Add(item17)
            Dim item18 As ListItem = Me.__BuildControl__control18()
            __ctrl.Add(item18)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTipoReporte() As RadioButtonList
            Dim __ctrl As RadioButtonList
            __ctrl = New RadioButtonList()
            Me.TipoReporte = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "TipoReporte"
            __ctrl.CssClass = "Labels"
            __ctrl.AutoPostBack = True
            Me.__BuildControl__control2(__ctrl.Items)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCFechaInicial() As HtmlInputText
            Dim __ctrl As HtmlInputText
            __ctrl = New HtmlInputText()
            Me.CFechaInicial = __ctrl
            __ctrl.ID = "CFechaInicial"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
            __ctrl.Size = 10
            __ctrl.Name = "CFechaInicial"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCHoraInicial() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.CHoraInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CHoraInicial"
            __ctrl.Columns = 1
            __ctrl.MaxLength = 4
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCFechaFinal() As HtmlInputText
            Dim __ctrl As HtmlInputText
            __ctrl = New HtmlInputText()
            Me.CFechaFinal = __ctrl
            __ctrl.ID = "CFechaFinal"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
            __ctrl.Size = 10
            __ctrl.Name = "CFechaFinal"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCHoraFinal() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.CHoraFinal = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CHoraFinal"
            __ctrl.Columns = 1
            __ctrl.MaxLength = 4
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVFechaInicial() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator
            __ctrl = New RequiredFieldValidator()
            Me.VFechaInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VFechaInicial"
            __ctrl.ControlToValidate = "CFechaInicial"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVHoraInicial() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator
            __ctrl = New RequiredFieldValidator()
            Me.VHoraInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VHoraInicial"
            __ctrl.ControlToValidate = "CHoraInicial"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREFechaInicial() As CompareValidator
            Dim __ctrl As CompareValidator
            __ctrl = New CompareValidator()
            Me.REFechaInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REFechaInicial"
            __ctrl.ControlToValidate = "CFechaInicial"
            __ctrl.ErrorMessage = "dd-mm-aaaa"
            __ctrl.Type = ValidationDataType.Date
            __ctrl.ValueToCompare = "01-01-2003"
            __ctrl.Operator = ValidationCompareOperator.GreaterThan
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREHoraInicial() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator
            __ctrl = New RegularExpressionValidator()
            Me.REHoraInicial = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REHoraInicial"
            __ctrl.ControlToValidate = "CHoraInicial"
            __ctrl.ErrorMessage = "hhmm"
            __ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVFechaFinal() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator
            __ctrl = New RequiredFieldValidator()
            Me.VFechaFinal = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VFechaFinal"
            __ctrl.ControlToValidate = "CFechaFinal"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVHoraFinal() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator
            __ctrl = New RequiredFieldValidator()
            Me.VHoraFinal = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "VHoraFinal"
            __ctrl.ControlToValidate = "CHoraFinal"
            __ctrl.ErrorMessage = "*"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREFechaFinal() As CompareValidator
            Dim __ctrl As CompareValidator
            __ctrl = New CompareValidator()
            Me.REFechaFinal = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REFechaFinal"
            __ctrl.ControlToValidate = "CFechaFinal"
            __ctrl.ErrorMessage = "dd-mm-aaaa"
            __ctrl.Type = ValidationDataType.Date
            __ctrl.ValueToCompare = "01-01-2003"
            __ctrl.Operator = ValidationCompareOperator.GreaterThan
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlREHoraFinal() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator
            __ctrl = New RegularExpressionValidator()
            Me.REHoraFinal = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "REHoraFinal"
            __ctrl.ControlToValidate = "CHoraFinal"
            __ctrl.ErrorMessage = "hhmm"
            __ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLHoraCorte() As Label
            Dim __ctrl As Label
            __ctrl = New Label()
            Me.LHoraCorte = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LHoraCorte"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl("Hora de Corte"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCHoraCorte() As TextBox
            Dim __ctrl As TextBox
            __ctrl = New TextBox()
            Me.CHoraCorte = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CHoraCorte"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            __ctrl.MaxLength = 4
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRegularExpressionValidator1() As RegularExpressionValidator
            Dim __ctrl As RegularExpressionValidator
            __ctrl = New RegularExpressionValidator()
            Me.RegularExpressionValidator1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RegularExpressionValidator1"
            __ctrl.ControlToValidate = "CHoraCorte"
            __ctrl.ErrorMessage = "hhmm"
            __ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelFechas() As Panel
            Dim __ctrl As Panel
            __ctrl = New Panel()
            Me.PanelFechas = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelFechas"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab) & "<TABLE class=""TablaAncha"">" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD>Fecha Inicial</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD>" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlCFechaInicial As HtmlInputText = Me.__BuildControlCFechaInicial()
            __parser.AddParsedSubObject(ctlCFechaInicial)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(19, vbTab)))
            Dim ctlCHoraInicial As TextBox = Me.__BuildControlCHoraInicial()
            __parser.AddParsedSubObject(ctlCHoraInicial)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD>Fecha Final</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD>" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlCFechaFinal As HtmlInputText = Me.__BuildControlCFechaFinal()
            __parser.AddParsedSubObject(ctlCFechaFinal)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(19, vbTab)))
            Dim ctlCHoraFinal As TextBox = Me.__BuildControlCHoraFinal()
            __parser.AddParsedSubObject(ctlCHoraFinal)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlVFechaInicial As RequiredFieldValidator = Me.__BuildControlVFechaInicial()
            __parser.AddParsedSubObject(ctlVFechaInicial)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(19, vbTab)))
            Dim ctlVHoraInicial As RequiredFieldValidator = Me.__BuildControlVHoraInicial()
            __parser.AddParsedSubObject(ctlVHoraInicial)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(19, vbTab)))
            Dim ctlREFechaInicial As CompareValidator = Me.__BuildControlREFechaInicial()
            __parser.AddParsedSubObject(ctlREFechaInicial)
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlREHoraInicial As RegularExpressionValidator = Me.__BuildControlREHoraInicial()
            __parser.AddParsedSubObject(ctlREHoraInicial)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlVFechaFinal As RequiredFieldValidator = Me.__BuildControlVFechaFinal()
            __parser.AddParsedSubObject(ctlVFechaFinal)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(19, vbTab)))
            Dim ctlVHoraFinal As RequiredFieldValidator = Me.__BuildControlVHoraFinal()
            __parser.AddParsedSubObject(ctlVHoraFinal)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(19, vbTab)))
            Dim ctlREFechaFinal As CompareValidator = Me.__BuildControlREFechaFinal()
            __parser.AddParsedSubObject(ctlREFechaFinal)
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlREHoraFinal As RegularExpressionValidator = Me.__BuildControlREHoraFinal()
            __parser.AddParsedSubObject(ctlREHoraFinal)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD colSpan=""4"">&nbsp;</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD>" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlLHoraCorte As Label = Me.__BuildControlLHoraCorte()
            __parser.AddParsedSubObject(ctlLHoraCorte)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD>" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlCHoraCorte As TextBox = Me.__BuildControlCHoraCorte()
            __parser.AddParsedSubObject(ctlCHoraCorte)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(19, vbTab)))
            Dim ctlValidador As RegularExpressionValidator = Me.__BuildControlRegularExpressionValidator1()
            __parser.AddParsedSubObject(ctlValidador)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD></TD>" & vbCrLf & StrDup(18, vbTab) & "<TD></TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(16, vbTab) & "</TABLE>" & vbCrLf & StrDup(15, vbTab)))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPosCarga() As DropDownList
            Dim __ctrl As DropDownList
            __ctrl = New DropDownList()
            Me.PosCarga = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PosCarga"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelPosCarga() As Panel
            Dim __ctrl As Panel
            __ctrl = New Panel()
            Me.PanelPosCarga = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelPosCarga"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab) & "<TABLE class=""TablaAncha"">" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD>Posicion de Carga:" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlPosCarga As DropDownList = Me.__BuildControlPosCarga()
            __parser.AddParsedSubObject(ctlPosCarga)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD></TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD colSpan=""2"">&nbsp;</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(16, vbTab) & "</TABLE>" & vbCrLf & StrDup(15, vbTab)))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPosCargaDisp() As ListBox
            Dim __ctrl As ListBox
            __ctrl = New ListBox()
            Me.PosCargaDisp = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PosCargaDisp"
            __ctrl.SelectionMode = ListSelectionMode.Multiple
            __ctrl.Rows = 10
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPosCargaAut() As ListBox
            Dim __ctrl As ListBox
            __ctrl = New ListBox()
            Me.PosCargaAut = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PosCargaAut"
            __ctrl.SelectionMode = ListSelectionMode.Multiple
            __ctrl.Rows = 10
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRequiredFieldValidator1() As RequiredFieldValidator
            Dim __ctrl As RequiredFieldValidator
            __ctrl = New RequiredFieldValidator()
            Me.RequiredFieldValidator1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RequiredFieldValidator1"
            __ctrl.ControlToValidate = "PosCargaAut"
            __ctrl.ErrorMessage = "Agrege al Menos una Posicion de Carga"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelPosCargas() As Panel
            Dim __ctrl As Panel
            __ctrl = New Panel()
            Me.PanelPosCargas = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelPosCargas"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19057, 671, True))
            Dim ctlPosCargaDisp As ListBox = Me.__BuildControlPosCargaDisp()
            __parser.AddParsedSubObject(ctlPosCargaDisp)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19728, 1421, True))
            Dim ctlPosCargaAut As ListBox = Me.__BuildControlPosCargaAut()
            __parser.AddParsedSubObject(ctlPosCargaAut)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(23, vbTab) & "</TR>" & vbCrLf & StrDup(22, vbTab) & "</TABLE>" & vbCrLf & StrDup(21, vbTab) & "</TD>" & vbCrLf & StrDup(20, vbTab) & "</TR>" & vbCrLf & StrDup(20, vbTab) & "<TR>" & vbCrLf & StrDup(21, vbTab) & "<TD colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(22, vbTab)))
            Dim ctlValidador As RequiredFieldValidator = Me.__BuildControlRequiredFieldValidator1()
            __parser.AddParsedSubObject(ctlValidador)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(20, vbTab) & "</TR>" & vbCrLf & StrDup(19, vbTab) & "</TABLE>" & vbCrLf & StrDup(18, vbTab) & "</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(16, vbTab) & "</TABLE>" & vbCrLf & StrDup(15, vbTab)))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlChkDetallado() As CheckBox
            Dim __ctrl As CheckBox
            __ctrl = New CheckBox()
            Me.ChkDetallado = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ChkDetallado"
            __ctrl.Text = "Detallado"
            __ctrl.Checked = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelDetallado() As Panel
            Dim __ctrl As Panel
            __ctrl = New Panel()
            Me.PanelDetallado = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelDetallado"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            Dim ctlChkDetallado As CheckBox = Me.__BuildControlChkDetallado()
            __parser.AddParsedSubObject(ctlChkDetallado)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control20() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "1"
            __ctrl.Text = "Dias"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control21() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "2"
            __ctrl.Text = "Meses"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control22() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "3"
            __ctrl.Selected = True
            __ctrl.Text = "Años"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control19(ByVal __ctrl As ListItemCollection)
            Dim item20 As ListItem = Me.__BuildControl__control20()
            __ctrl.Add(item20)
            Dim item21 As ListItem = Me.__BuildControl__control21()
            __ctrl.Add(item21)
            Dim item22 As ListItem = Me.__BuildControl__control22()
            __ctrl.Add(item22)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRIntervalosGraficos() As RadioButtonList
            Dim __ctrl As RadioButtonList
            __ctrl = New RadioButtonList()
            Me.RIntervalosGraficos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RIntervalosGraficos"
            __ctrl.CssClass = "Labels"
            Me.__BuildControl__control19(__ctrl.Items)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control24() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "1"
            __ctrl.Selected = True
            __ctrl.Text = "Agrupado por Ventas"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control25() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "2"
            __ctrl.Text = "Agrupado por Productos"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control23(ByVal __ctrl As ListItemCollection)
            Dim item24 As ListItem = Me.__BuildControl__control24()
            __ctrl.Add(item24)
            Dim item25 As ListItem = Me.__BuildControl__control25()
            __ctrl.Add(item25)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRAgrupadoGraficos() As RadioButtonList
            Dim __ctrl As RadioButtonList
            __ctrl = New RadioButtonList()
            Me.RAgrupadoGraficos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RAgrupadoGraficos"
            __ctrl.CssClass = "Labels"
            Me.__BuildControl__control23(__ctrl.Items)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control27() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "1"
            __ctrl.Selected = True
            __ctrl.Text = "Barras"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control28() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "2"
            __ctrl.Text = "Lineas"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control26(ByVal __ctrl As ListItemCollection)
            Dim item27 As ListItem = Me.__BuildControl__control27()
            __ctrl.Add(item27)
            Dim item28 As ListItem = Me.__BuildControl__control28()
            __ctrl.Add(item28)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRGraficaGraficos() As RadioButtonList
            Dim __ctrl As RadioButtonList
            __ctrl = New RadioButtonList()
            Me.RGraficaGraficos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RGraficaGraficos"
            __ctrl.CssClass = "Labels"
            Me.__BuildControl__control26(__ctrl.Items)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelGraficos() As Panel
            Dim __ctrl As Panel
            __ctrl = New Panel()
            Me.PanelGraficos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelGraficos"
            __ctrl.Visible = False
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab) & "<TABLE id=""TGraficos"" class=""TablaAngosta"">" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD>Intervalos</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD>" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlIntervalos As RadioButtonList = Me.__BuildControlRIntervalosGraficos()
            __parser.AddParsedSubObject(ctlIntervalos)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD colSpan=""2"">&nbsp;</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD>Tipo de Grafica</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD>" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlAgrupado As RadioButtonList = Me.__BuildControlRAgrupadoGraficos()
            __parser.AddParsedSubObject(ctlAgrupado)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD colSpan=""2"">&nbsp;</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(17, vbTab) & "<TR>" & vbCrLf & StrDup(18, vbTab) & "<TD>Grafica en</TD>" & vbCrLf & StrDup(18, vbTab) & "<TD>" & vbCrLf & StrDup(19, vbTab)))
            Dim ctlGrafica As RadioButtonList = Me.__BuildControlRGraficaGraficos()
            __parser.AddParsedSubObject(ctlGrafica)
            __parser.AddParsedSubObject(New LiteralControl("</TD>" & vbCrLf & StrDup(17, vbTab) & "</TR>" & vbCrLf & StrDup(16, vbTab) & "</TABLE>" & vbCrLf & StrDup(15, vbTab)))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRadioVentas() As CheckBox
            Dim __ctrl As CheckBox
            __ctrl = New CheckBox()
            Me.RadioVentas = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "RadioVentas"
            __ctrl.Text = "Todas las Ventas"
            __ctrl.Checked = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlPanelVentas() As Panel
            Dim __ctrl As Panel
            __ctrl = New Panel()
            Me.PanelVentas = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "PanelVentas"
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            Dim ctlRadioVentas As CheckBox = Me.__BuildControlRadioVentas()
            __parser.AddParsedSubObject(ctlRadioVentas)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnAceptar() As Button
            Dim __ctrl As Button
            __ctrl = New Button()
            Me.BtnAceptar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAceptar"
            __ctrl.Text = "Aceptar"
            __ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnCancelar() As Button
            Dim __ctrl As Button
            __ctrl = New Button()
            Me.BtnCancelar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnCancelar"
            __ctrl.Text = "Cancelar"
            __ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As HtmlForm
            __ctrl = New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim ctlMensaje As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(ctlMensaje)
            Dim ctlCRV As HtmlInputHidden = Me.__BuildControlCRV()
            __parser.AddParsedSubObject(ctlCRV)
            Dim ctlTitulo As Label = Me.__BuildControlTitulo()
            __parser.AddParsedSubObject(ctlTitulo)
            Dim ctlCNumEs As TextBox = Me.__BuildControlCNumEs()
            __parser.AddParsedSubObject(ctlCNumEs)
            Dim ctlSimplificados As TextBox = Me.__BuildControlReportesSimplificados()
            __parser.AddParsedSubObject(ctlSimplificados)
            Dim ctlCompletos As TextBox = Me.__BuildControlReportesCompletos()
            __parser.AddParsedSubObject(ctlCompletos)
            Dim ctlDiferencial As TextBox = Me.__BuildControlReportesDiferencial()
            __parser.AddParsedSubObject(ctlDiferencial)
            Dim ctlLUsuario As Label = Me.__BuildControlLUsuario()
            __parser.AddParsedSubObject(ctlLUsuario)
            Dim ctlLRazonSocialEs As Label = Me.__BuildControlLRazonSocialEs()
            __parser.AddParsedSubObject(ctlLRazonSocialEs)
            Dim ctlLSiglasEs As Label = Me.__BuildControlLSiglasEs()
            __parser.AddParsedSubObject(ctlLSiglasEs)
            Dim ctlLRFCEs As Label = Me.__BuildControlLRFCEs()
            __parser.AddParsedSubObject(ctlLRFCEs)
            Dim ctlLBD As LinkButton = Me.__BuildControlLBD()
            __parser.AddParsedSubObject(ctlLBD)
            Dim ctlTipoReporte As RadioButtonList = Me.__BuildControlTipoReporte()
            __parser.AddParsedSubObject(ctlTipoReporte)
            Dim ctlPanelFechas As Panel = Me.__BuildControlPanelFechas()
            __parser.AddParsedSubObject(ctlPanelFechas)
            Dim ctlPanelPosCarga As Panel = Me.__BuildControlPanelPosCarga()
            __parser.AddParsedSubObject(ctlPanelPosCarga)
            Dim ctlPanelPosCargas As Panel = Me.__BuildControlPanelPosCargas()
            __parser.AddParsedSubObject(ctlPanelPosCargas)
            Dim ctlPanelDetallado As Panel = Me.__BuildControlPanelDetallado()
            __parser.AddParsedSubObject(ctlPanelDetallado)
            Dim ctlPanelGraficos As Panel = Me.__BuildControlPanelGraficos()
            __parser.AddParsedSubObject(ctlPanelGraficos)
            Dim ctlPanelVentas As Panel = Me.__BuildControlPanelVentas()
            __parser.AddParsedSubObject(ctlPanelVentas)
            Dim ctlBtnAceptar As Button = Me.__BuildControlBtnAceptar()
            __parser.AddParsedSubObject(ctlBtnAceptar)
            Dim ctlBtnCancelar As Button = Me.__BuildControlBtnCancelar()
            __parser.AddParsedSubObject(ctlBtnCancelar)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
            __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("CClave")))
            __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
            __w.Write(HttpUtility.HtmlAttributeEncode(Request("NumEs")))
            __w.Write(""" />" & vbCrLf)
            If Session("Usuario_COVES") <= 0 Then
                Me.WriteUTF8ResourceString(__w, 21149, 729, True)
                __w.Write(Session("Action"))
                __w.Write("&Bandera=1""" & vbTab & vbCrLf & StrDup(2, vbTab) & "document.forma.submit();" & StrDup(2, vbTab) & vbCrLf & vbTab & "}" & vbCrLf & vbTab & "else" & vbCrLf & vbTab & "{" & vbCrLf & StrDup(2, vbTab) & "location='/covesR/comunes/salir.aspx';" & vbCrLf & vbTab & "}*/" & vbCrLf & vbTab & "</script>" & vbCrLf)
            End If
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Datos Estacion de Servicio</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Razón Social</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Nombre Corto</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<td>RFC</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<TD>Base de Datos</TD>" & vbCrLf & StrDup(11, vbTab) & "<TD>" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(11).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 21878, 466, True)
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<TD vAlign=""top"" align=""left"">" & vbCrLf & StrDup(12, vbTab) & "<TABLE class=""TablaAncha"">" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<TD>")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<TD>")
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<TD>")
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<TD>")
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<TD>")
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(13, vbTab) & "<TR>" & vbCrLf & StrDup(14, vbTab) & "<TD>")
            parameterContainer.Controls(18).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(13, vbTab) & "</TR>" & vbCrLf & StrDup(12, vbTab) & "</TABLE>" & vbCrLf & StrDup(11, vbTab) & "</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(10, vbTab) & "<TR>" & vbCrLf & StrDup(11, vbTab) & "<TD></TD>" & vbCrLf & StrDup(11, vbTab) & "<TD align=""right"">")
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write("&nbsp;" & vbCrLf & StrDup(12, vbTab))
            parameterContainer.Controls(20).RenderControl(__w)
            __w.Write("</TD>" & vbCrLf & StrDup(10, vbTab) & "</TR>" & vbCrLf & StrDup(9, vbTab) & "</TABLE>" & vbCrLf & StrDup(8, vbTab) & "</TD>" & vbCrLf & StrDup(7, vbTab) & "</TR>" & vbCrLf & StrDup(6, vbTab) & "</TABLE>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As dispensarios_reporte_ventas_aspx)
            __ctrl.EnableEventValidation = False
            Me.InitializeCulture()
            Dim ctlForma As HtmlForm = Me.__BuildControlforma()
            Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            __parser.AddParsedSubObject(ctlForma)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<title>.:Control Volumetrico:.</title>")
            Me.WriteUTF8ResourceString(__w, 22344, 337, True)
            Dim bOpc120, bOpc67, bOpc55, bOpc110, bOpc109, bOpc13 As Boolean
            Dim cmd As SqlCommand
            Dim cn As SqlConnection = Nothing
            cmd = New SqlCommand()
            Dim bOpc91, bOpc14, bOpc43, bOpc53, bOpc51, bOpc12, bOpc42, bOpc11, bOpc41, bOpc107, bOpc103, bOpc69, bOpc71, bOpc73 As Boolean
            Dim PumpNumberEnabler As Integer
            Dim bOpc105 As Boolean
            Dim dr As SqlDataReader = Nothing
            Dim bOpc101, bOpc57, bOpc63 As Boolean
            Dim strSQL As String
            Dim strConexion As String = CStr(Application("Conexion"))
            strSQL = ""
            bOpc11 = False
            bOpc12 = False
            bOpc13 = False
            bOpc14 = False
            bOpc41 = False
            bOpc42 = False
            bOpc43 = False
            bOpc69 = False
            bOpc53 = False
            bOpc55 = False
            bOpc71 = False
            bOpc73 = False
            bOpc51 = False
            bOpc91 = False
            bOpc120 = False
            bOpc101 = False
            bOpc67 = False
            bOpc57 = False
            bOpc63 = False
            bOpc103 = False
            bOpc105 = False
            bOpc107 = False
            bOpc110 = False
            bOpc109 = False
            If IsNumeric(Session("Usuario_COVES")) Then
              Try
                cn = New SqlConnection(strConexion)
                cn.Open()
                cmd.Connection = cn
                strSQL = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
                cmd.CommandText = strSQL
                cmd.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
                dr = cmd.ExecuteReader()
                While dr.Read()
                    PumpNumberEnabler = CInt(dr("PumpNumberEnabler"))
                    Select Case dr("opcion")
                        Case "11"
                            bOpc11 = True
                        Case "12"
                            bOpc12 = True
                        Case "13"
                            bOpc13 = True
                        Case "14"
                            bOpc14 = True
                        Case "41"
                            bOpc41 = True
                        Case "42"
                            bOpc42 = True
                        Case "43"
                            bOpc43 = True
                        Case "51"
                            bOpc51 = True
                        Case "53"
                            bOpc53 = True
                        Case "55"
                            bOpc55 = True
                        Case "57"
                            bOpc57 = True
                        Case "63"
                            bOpc63 = True
                        Case "67"
                            bOpc67 = True
                        Case "69"
                            bOpc69 = True
                        Case "71"
                            bOpc71 = True
                        Case "73"
                            bOpc73 = True
                        Case "91"
                            bOpc91 = True
                        Case "101"
                            bOpc101 = True
                        Case "103"
                            bOpc103 = True
                        Case "105"
                            bOpc105 = True
                        Case "107"
                            bOpc107 = True
                        Case "109"
                            bOpc109 = True
                        Case "110"
                            bOpc110 = True
                        Case "120"
                            bOpc120 = True
                    End Select
                End While
              Finally
                If dr IsNot Nothing Then dr.Close()
                If cn IsNot Nothing Then cn.Close()
              End Try
            End If
            Me.WriteUTF8ResourceString(__w, 22681, 2180, True)
            If PumpNumberEnabler = 0 And bOpc67 Then
                __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 24861, 274, False)
            If bOpc103 Then
                __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
            End If
            If bOpc105 Then
                __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If bOpc57 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
            End If
            If bOpc63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 25135, 361, True)
            If bOpc110 Then
                __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
            End If
            If bOpc55 Then
                __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
            End If
            If bOpc43 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
            End If
            If bOpc91 Then
                __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 25496, 268, True)
            If bOpc109 Then
                __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
            End If
            If bOpc63 Then
                __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
            End If
            If bOpc91 Then
                Me.WriteUTF8ResourceString(__w, 25764, 530, True)
                If bOpc120 Then
                    __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 26294, 1242, True)
            If bOpc107 Then
                __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & vbTab)
            End If
            Me.WriteUTF8ResourceString(__w, 27536, 285, True)
            Me.WriteUTF8ResourceString(__w, 27821, 568, False)
            __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1585680254
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AspCompatBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AspCompatEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
