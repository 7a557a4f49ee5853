' Builds the server-side control tree for a page that shows one event record: a table of bold
' labels for date, origin, time, category, type, identifier, user and machine, a multi-line
' description box, an image, up and down image buttons, a hidden ID label and a msgBox control.
' The constructor fills type-wide shared state once, and FrameworkInitialize then calls
' __BuildControlTree. That method joins literal HTML fragments and server controls into the page
' in document order, with the form and its contents built by __BuildControlForm1. Each control
' builder stores its control in an inherited member of coves.suceso, so code working through the
' base type reaches the same instance. Each builder also reports its control to an optional
' tracing helper, which is found by reflection and skipped when absent.
Imports coves
Namespace Global.ASP
    <Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()>
    Public Class gasolinera_visor_suceso_aspx
        Inherits Global.coves.suceso

        ''' <summary>
        ''' Guards the one-time setup of the two shared fields below. It stays False until the first
        ''' instance's constructor finishes that setup, and later instances then reuse the cached
        ''' values.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds what ReadStringResource returned on first construction. FrameworkInitialize hands
        ''' it to SetStringResourcePointer at offset 0 for every instance.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' The wrapped list of files this page depends on. It is computed once in the constructor
        ''' and re-attached to each instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Resolved once, when the type is first used. It stays Nothing when the tracing assembly
        ''' cannot be loaded, and then every call to __PageInspector_SetTraceData does nothing.
        ''' </summary>
        Private Shared __PageInspector_SetTraceDataMethod As Global.System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Sub New()
            MyBase.New()
            ' The app-relative path of this page, which is also the first entry in the dependency
            ' list below.
            Me.AppRelativeVirtualPath = "~/gasolinera/visor/suceso.aspx"
            ' Only the first instance does this work; every later instance skips the block and
            ' uses the shared values.
            If (gasolinera_visor_suceso_aspx.__initialized = False) Then
                gasolinera_visor_suceso_aspx.__stringResource = Me.ReadStringResource()
                ' The 1 is the upper bound, so the array has two slots, indices 0 and 1: one for
                ' the markup file and one for its code file.
                Dim dependencies() As String = New String(1) {}
                dependencies(0) = "~/gasolinera/visor/suceso.aspx"
                dependencies(1) = "~/gasolinera/visor/suceso.aspx.vb"
                gasolinera_visor_suceso_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                gasolinera_visor_suceso_aspx.__initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30,000,000 is about 347 days. It is
            ' assigned on every construction because it sits outside the one-time block.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not bound by their names, so any
        ''' page event handler has to be attached explicitly, for example with a Handles clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control2() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Emits the document start, head and stylesheet link up to the opening body tag.
            ' __BuildControlTree adds it before Form1, so this markup lies outside the form.
            __ctrl = New Global.System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<title>Sucesos</title>" & vbCrLf & vbTab & vbTab & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
            ' Passes the fragment to the tracing helper. The last flag is True here and in every
            ' literal builder, and False for each server control.
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 172, 195, True})
            Return __ctrl
        End Function

        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As Global.System.Reflection.MethodInfo
            ' With throwOnError set to False, GetType returns Nothing instead of throwing when the
            ' assembly or type is missing. The second False keeps the name match case-sensitive.
            Dim helperClass As Global.System.Type = Global.System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If helperClass IsNot Nothing Then
                ' Returns the public method with this name, or Nothing when there is none, which
                ' the caller treats the same as a missing helper.
                Return helperClass.GetMethod(helperName)
            End If
            Return Nothing
        End Function

        Private Sub __PageInspector_SetTraceData(ByVal parameters() As Object)
            If __PageInspector_SetTraceDataMethod IsNot Nothing Then
                ' The target is Nothing, so the helper is called as a Shared method. Each element
                ' of the parameters array becomes one argument.
                __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control3() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Opens the outer table and a header cell captioned Suceso. The cell stays open: the
            ' hidden ID label and the msgBox are inserted into it, and __BuildControl__control5
            ' closes it.
            __ctrl = New Global.System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaSecAzul"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#000099"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Suceso&nbsp;&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 413, 98, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLSucesoID() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            ' Stores the new control in the inherited member, so code working with the page
            ' through that member acts on this exact instance.
            Me.LSucesoID = __ctrl
            ' The skin is applied before any property is set, so the values assigned below
            ' override whatever the skin sets.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LSucesoID"
            ' An invisible label renders no markup but still takes part in view state, so a value
            ' kept in its Text survives postbacks without being shown.
            __ctrl.Visible = False
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 511, 69, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control4() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Places a non-breaking space between the hidden ID label and the message box inside
            ' the header cell.
            __ctrl = New Global.System.Web.UI.LiteralControl("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 580, 14, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
            Dim __ctrl As Global.BunnyBear.msgBox
            __ctrl = New Global.BunnyBear.msgBox()
            Me.Mensaje = __ctrl
            ' These calls go through Control, so the Control versions of ApplyStyleSheetSkin and
            ' ID are used whatever msgBox itself declares.
            CType(__ctrl, Global.System.Web.UI.Control).ApplyStyleSheetSkin(Me)
            CType(__ctrl, Global.System.Web.UI.Control).ID = "Mensaje"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 594, 53, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control5() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Closes the header row and opens the nested TablaAncha table. Each field row pairs a
            ' caption cell with an open value cell, which the next label builder fills.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Fecha</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 647, 122, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLFecha() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LFecha = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LFecha"
            ' Bold is set after the skin is applied, so every value label renders bold even if the
            ' skin says otherwise.
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 769, 67, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control6() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Closes the Fecha value cell and adds the Origen caption cell on the same row.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Origen</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 836, 44, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLOrigen() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LOrigen = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LOrigen"
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 880, 68, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control7() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' This cell spans two rows, so the up button sits beside both the Fecha/Origen row and
            ' the Hora/Categoria row.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" rowSpan=""2"">")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 948, 46, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlBtnArriba() As Global.System.Web.UI.WebControls.ImageButton
            Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton
            __ctrl = New Global.System.Web.UI.WebControls.ImageButton()
            Me.BtnArriba = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnArriba"
            ' The image is addressed by a site-absolute path, so it resolves the same way wherever
            ' the page is placed.
            __ctrl.ImageUrl = "/covesR/design/BtnArriba.jpg"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 994, 105, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control8() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Ends the first field row and starts the second. That row has only four cells because
            ' the button cell above spans into it.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Hora</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1099, 69, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLHora() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LHora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LHora"
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1168, 66, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control9() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Categoria</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1234, 47, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLCategoria() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LCategoria = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LCategoria"
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1281, 71, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control10() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Ends the second field row and starts the third, captioned Tipo.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Tipo</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1352, 69, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLTipo() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LTipo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LTipo"
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1421, 66, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control11() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>ID. Suceso</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1487, 48, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLIDSuceso() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LIDSuceso = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LIDSuceso"
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1535, 70, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control12() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' A second two-row cell: the down button sits beside the Tipo/ID row and the
            ' Usuario/Equipo row. Each field row therefore fills five columns: caption, value,
            ' caption, value and button.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"" rowSpan=""2"">")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1605, 46, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlBtnAbajo() As Global.System.Web.UI.WebControls.ImageButton
            Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton
            __ctrl = New Global.System.Web.UI.WebControls.ImageButton()
            Me.BtnAbajo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnAbajo"
            __ctrl.ImageUrl = "/covesR/design/BtnAbajo.jpg"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1651, 103, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control13() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Ends the third field row and starts the fourth, captioned Usuario, which again has
            ' four cells below the spanning button cell.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Usuario</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1754, 72, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLUsuario() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1826, 69, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control14() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Equipo</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1895, 44, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlLEquipo() As Global.System.Web.UI.WebControls.Label
            Dim __ctrl As Global.System.Web.UI.WebControls.Label
            __ctrl = New Global.System.Web.UI.WebControls.Label()
            Me.LEquipo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LEquipo"
            __ctrl.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1939, 68, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control15() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Adds an empty spacer row and a Descripcion caption row, each spanning all five
            ' columns. It then opens a cell spanning four columns for the text box, leaving the
            ' fifth for the image.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""5""></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""5"">Descripcion</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""4"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2007, 196, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlCMensaje() As Global.System.Web.UI.WebControls.TextBox
            Dim __ctrl As Global.System.Web.UI.WebControls.TextBox
            __ctrl = New Global.System.Web.UI.WebControls.TextBox()
            Me.CMensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CMensaje"
            ' MultiLine makes the box render as a textarea, sized by Rows and Columns to 10 lines
            ' by 50 characters.
            __ctrl.TextMode = Global.System.Web.UI.WebControls.TextBoxMode.MultiLine
            __ctrl.Rows = 10
            __ctrl.Columns = 50
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2203, 100, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control16() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2303, 45, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlImagen() As Global.System.Web.UI.WebControls.Image
            Dim __ctrl As Global.System.Web.UI.WebControls.Image
            __ctrl = New Global.System.Web.UI.WebControls.Image()
            Me.Imagen = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Imagen"
            ' Starts with Error.gif at a fixed 51 by 52 pixels.
            __ctrl.ImageUrl = "/covesR/design/Error.gif"
            __ctrl.Height = New Global.System.Web.UI.WebControls.Unit(52.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
            __ctrl.Width = New Global.System.Web.UI.WebControls.Unit(51.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2348, 113, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control17() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Closes the description row, the nested table, the outer cell and row, and the outer
            ' table. The closing form tag is rendered by the HtmlForm itself, not by this literal.
            __ctrl = New Global.System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2461, 75, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControlForm1() As Global.System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlForm
            __ctrl = New Global.System.Web.UI.HtmlControls.HtmlForm()
            Me.Form1 = __ctrl
            __ctrl.ID = "Form1"
            ' With post, the image buttons send their postback data in the request body.
            __ctrl.Method = "post"
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            ' Children render in the order they are added. Literal fragments open and close the
            ' tags around each server control, so moving or dropping one call breaks the HTML
            ' nesting.
            __parser.AddParsedSubObject(Me.__BuildControl__control3())
            __parser.AddParsedSubObject(Me.__BuildControlLSucesoID())
            __parser.AddParsedSubObject(Me.__BuildControl__control4())
            __parser.AddParsedSubObject(Me.__BuildControlMensaje())
            __parser.AddParsedSubObject(Me.__BuildControl__control5())
            __parser.AddParsedSubObject(Me.__BuildControlLFecha())
            __parser.AddParsedSubObject(Me.__BuildControl__control6())
            __parser.AddParsedSubObject(Me.__BuildControlLOrigen())
            __parser.AddParsedSubObject(Me.__BuildControl__control7())
            __parser.AddParsedSubObject(Me.__BuildControlBtnArriba())
            __parser.AddParsedSubObject(Me.__BuildControl__control8())
            __parser.AddParsedSubObject(Me.__BuildControlLHora())
            __parser.AddParsedSubObject(Me.__BuildControl__control9())
            __parser.AddParsedSubObject(Me.__BuildControlLCategoria())
            __parser.AddParsedSubObject(Me.__BuildControl__control10())
            __parser.AddParsedSubObject(Me.__BuildControlLTipo())
            __parser.AddParsedSubObject(Me.__BuildControl__control11())
            __parser.AddParsedSubObject(Me.__BuildControlLIDSuceso())
            __parser.AddParsedSubObject(Me.__BuildControl__control12())
            __parser.AddParsedSubObject(Me.__BuildControlBtnAbajo())
            __parser.AddParsedSubObject(Me.__BuildControl__control13())
            __parser.AddParsedSubObject(Me.__BuildControlLUsuario())
            __parser.AddParsedSubObject(Me.__BuildControl__control14())
            __parser.AddParsedSubObject(Me.__BuildControlLEquipo())
            __parser.AddParsedSubObject(Me.__BuildControl__control15())
            __parser.AddParsedSubObject(Me.__BuildControlCMensaje())
            __parser.AddParsedSubObject(Me.__BuildControl__control16())
            __parser.AddParsedSubObject(Me.__BuildControlImagen())
            __parser.AddParsedSubObject(Me.__BuildControl__control17())
            ' Reports the finished form once all its children have been added.
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 367, 2176, False})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Function __BuildControl__control18() As Global.System.Web.UI.LiteralControl
            Dim __ctrl As Global.System.Web.UI.LiteralControl
            ' Closes body and html. It is added after Form1 so the document ends after the form's
            ' own closing tag.
            __ctrl = New Global.System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2543, 21, True})
            Return __ctrl
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_visor_suceso_aspx)
            ' Culture is set before any control is created, so any culture-dependent setup in the
            ' builders sees the final culture.
            Me.InitializeCulture()
            Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
            ' The page has three direct children in this order: the head literal, the form, and
            ' the closing literal.
            __parser.AddParsedSubObject(Me.__BuildControl__control2())
            __parser.AddParsedSubObject(Me.__BuildControlForm1())
            __parser.AddParsedSubObject(Me.__BuildControl__control18())
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, so the page is ready before its control tree is
            ' attached.
            MyBase.FrameworkInitialize()
            ' The string resource is attached before the tree is built, ahead of any rendering.
            Me.SetStringResourcePointer(gasolinera_visor_suceso_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Attaches the dependency list computed once in the constructor to this instance.
            Me.AddWrappedFileDependencies(gasolinera_visor_suceso_aspx.__fileDependencies)
            ' Turns on request validation for Form, QueryString and Cookies. The check runs when
            ' those collections are read, so markup-like text submitted in CMensaje raises
            ' HttpRequestValidationException at that point.
            Me.Request.ValidateInput()
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value for this page type, returned the same way for every instance.
            Return -1301348682
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
            ' Runs the base request pipeline unchanged; control creation happens through
            ' FrameworkInitialize during that pipeline.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
