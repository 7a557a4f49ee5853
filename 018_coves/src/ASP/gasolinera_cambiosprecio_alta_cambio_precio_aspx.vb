' Builds and renders the page for entering a new price change: a form with hidden key fields,
' execution date, hour and time-limit inputs, four product drop-downs each paired with a price box
' and two validators, a read-only results box, and Accept and Exit buttons. The constructor loads
' shared resources once. FrameworkInitialize then calls __BuildControlTree, which builds the form
' through the __BuildControl functions and attaches two render delegates. Those delegates write
' the surrounding HTML and place each child control by its position in the form's Controls
' collection. While rendering, the page also queries the database for the signed-in user's granted
' options and writes a script menu that shows only the entries those options enable.
Imports coves
Imports BunnyBear

Namespace Global.ASP
''' <summary>
''' Page handler for the price-change entry form, built on coves.alta_cambio_precio, which declares
''' the control fields assigned here. Each __BuildControl function creates one control, stores it in
''' its field and returns it. __BuildControlforma then adds the controls to the form in a fixed
''' order, and __Renderforma depends on that order.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class gasolinera_cambiosprecio_alta_cambio_precio_aspx
    Inherits coves.alta_cambio_precio
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Creates the message box and stores it in Mensaje before setting any property, so inherited
    ''' code that reads that field reaches this instance. ApplyStyleSheetSkin runs before the ID and
    ''' other settings, so values set explicitly afterwards take precedence over the style sheet
    ''' theme; every builder below follows the same order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlMensaje() As BunnyBear.msgBox
        Dim __ctrl As BunnyBear.msgBox

        __ctrl = New BunnyBear.msgBox
        Me.Mensaje = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Mensaje"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the heading label. The parsed literal becomes its starting text, so page code can
    ''' still replace the heading by setting Titulo.Text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlTitulo() As System.Web.UI.WebControls.Label
        Dim __ctrl As System.Web.UI.WebControls.Label

        __ctrl = New System.Web.UI.WebControls.Label
        Me.Titulo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"
        Dim __parser As System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(" Alta  Cambio de Precio"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds a hidden one-column text box. With Visible = False on the server, the control writes
    ''' no HTML at all, so it carries a value that page code can read and set but the user never
    ''' sees or edits.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumCambioDePrecio() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CNumCambioDePrecio = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumCambioDePrecio"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' Same hidden-box pattern as CNumCambioDePrecio, here for CNumEs; what the user sees for this
    ''' number is the LNumEs label.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumEs() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CNumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumEs"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' Another hidden one-column text box, for CProducto. Like the other three hidden boxes, it
    ''' renders nothing inside the layout cell that holds it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCProducto() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CProducto = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CProducto"
        __ctrl.Columns = 1
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden box for CNumUsuario. Visible is set before Columns here, unlike its siblings; the
    ''' order of these two assignments has no effect on the result.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumUsuario() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CNumUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumUsuario"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label shown beside "Usuario:" in the header row. It starts with the literal text "Undefined"
    ''' and keeps it unless page code assigns Text, so an unset user name shows that word.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlLUsuario() As System.Web.UI.WebControls.Label
        Dim __ctrl As System.Web.UI.WebControls.Label

        __ctrl = New System.Web.UI.WebControls.Label
        Me.LUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUsuario"
        __ctrl.CssClass = "Labels"
        Dim __parser As System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Undefined"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Bold label that displays the station number. It has no starting text, so it renders empty
    ''' until page code fills it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlLNumEs() As System.Web.UI.WebControls.Label
        Dim __ctrl As System.Web.UI.WebControls.Label

        __ctrl = New System.Web.UI.WebControls.Label
        Me.LNumEs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LNumEs"
        __ctrl.Font.Bold = True
        Return __ctrl
    End Function

    ''' <summary>
    ''' Bold status label that starts as "Pendiente", which is what a new price change shows until
    ''' page code changes the text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlLEstado() As System.Web.UI.WebControls.Label
        Dim __ctrl As System.Web.UI.WebControls.Label

        __ctrl = New System.Web.UI.WebControls.Label
        Me.LEstado = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LEstado"
        __ctrl.Font.Bold = True
        Dim __parser As System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Pendiente"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Execution-date box. MaxLength 10 fits a day-month-year string with a four-digit year and two
    ''' separators. The closing script of the page puts focus here on load.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCFechaDeEjecucion() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CFechaDeEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CFechaDeEjecucion"
        __ctrl.Columns = 8
        __ctrl.MaxLength = 10
        Return __ctrl
    End Function

    ''' <summary>
    ''' Rejects an empty date. It is needed because the CompareValidator that follows skips empty
    ''' input entirely, so without this validator a blank date would pass.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVFechaCaducidad() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator
        Me.VFechaCaducidad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VFechaCaducidad"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CFechaDeEjecucion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Date comparison validator. The entered text must parse as a Date under the page's culture
    ''' (set in InitializeCulture) and be later than the fixed comparison value. Text that does not
    ''' parse also fails, and the error text "dd-mm-aa" then acts as a format hint.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREFechaCaducidad() As System.Web.UI.WebControls.CompareValidator
        Dim __ctrl As System.Web.UI.WebControls.CompareValidator

        __ctrl = New System.Web.UI.WebControls.CompareValidator
        Me.REFechaCaducidad = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REFechaCaducidad"
        __ctrl.Operator = System.Web.UI.WebControls.ValidationCompareOperator.GreaterThan
        __ctrl.ValueToCompare = "01-01-2003"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Date
        __ctrl.ErrorMessage = "dd-mm-aa"
        __ctrl.ControlToValidate = "CFechaDeEjecucion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Execution-hour box limited to 4 characters, matching the hhmm pattern checked by
    ''' REHoraDeEjecucion.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCHoraDeEjecucion() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CHoraDeEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CHoraDeEjecucion"
        __ctrl.Columns = 1
        __ctrl.MaxLength = 4
        Return __ctrl
    End Function

    ''' <summary>
    ''' Rejects an empty hour, which the regular expression validator below would otherwise let
    ''' through, since it does not check empty input.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVHoraDeEjecucion() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator
        Me.VHoraDeEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VHoraDeEjecucion"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CHoraDeEjecucion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The whole input must match: two hour digits from 00 to 23, then two minute digits from 00 to
    ''' 59 (the minute alternatives together equal [0-5][0-9]). For example, "0930" passes; "2400"
    ''' fails because after 2 only 0-3 is allowed; "1260" fails on the minutes; "930" fails because
    ''' the hour needs two digits.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREHoraDeEjecucion() As System.Web.UI.WebControls.RegularExpressionValidator
        Dim __ctrl As System.Web.UI.WebControls.RegularExpressionValidator

        __ctrl = New System.Web.UI.WebControls.RegularExpressionValidator
        Me.REHoraDeEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REHoraDeEjecucion"
        __ctrl.ControlToValidate = "CHoraDeEjecucion"
        __ctrl.ErrorMessage = "hhmm"
        __ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Time-limit box, prefilled with "5". Because it starts with a value, the required validator
    ''' passes unless the user clears the box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCTiempoLimiteEjecucion() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CTiempoLimiteEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CTiempoLimiteEjecucion"
        __ctrl.Columns = 5
        __ctrl.MaxLength = 10
        __ctrl.Text = "5"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Rejects an empty time limit, which the RangeValidator below would not catch on its own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVTiempoLimiteEjecucion() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator
        Me.VTiempoLimiteEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VTiempoLimiteEjecucion"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CTiempoLimiteEjecucion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Integer range check from 0 to 32767, matching the message text. For example, "5" passes,
    ''' while "-1", "40000" and "2.5" fail because they are out of range or not whole numbers.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlRETiempoLimiteEjecucion() As System.Web.UI.WebControls.RangeValidator
        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator
        Me.RETiempoLimiteEjecucion = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "RETiempoLimiteEjecucion"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Integer
        __ctrl.ErrorMessage = "Hasta 32,767"
        __ctrl.ControlToValidate = "CTiempoLimiteEjecucion"
        __ctrl.MaximumValue = "32767"
        __ctrl.MinimumValue = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Product A drop-down. No items are added here, so the list is empty until page code fills it.
    ''' AutoPostBack sends the form as soon as the selection changes, and a list control does not
    ''' run the validators on that postback by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumProductoA() As System.Web.UI.WebControls.DropDownList
        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList
        Me.CNumProductoA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumProductoA"
        __ctrl.AutoPostBack = True
        Return __ctrl
    End Function

    ''' <summary>
    ''' Price box for product A, right-aligned through an inline style attribute. It starts at "0",
    ''' which is below the range validator's minimum, so as configured the form cannot pass
    ''' validation until a price from 0.01 to 99.99 is entered.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCPrecioProductoA() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CPrecioProductoA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPrecioProductoA"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.MaxLength = 10
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Required check on the product A price, shown in extra-small text with the Labels class so it
    ''' fits inside the price row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVPrecioProductoA() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator
        Me.VPrecioProductoA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VPrecioProductoA"
        __ctrl.CssClass = "Labels"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CPrecioProductoA"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Double range check on the product A price. For example, "12.5" and "0.01" pass, while "0",
    ''' "100" and "abc" fail. How a decimal separator is read follows the page culture.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREPrecioProductoA() As System.Web.UI.WebControls.RangeValidator
        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator
        Me.REPrecioProductoA = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REPrecioProductoA"
        __ctrl.CssClass = "Labels"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        __ctrl.ErrorMessage = "0.01 - 99.99"
        __ctrl.ControlToValidate = "CPrecioProductoA"
        __ctrl.MaximumValue = "99.99"
        __ctrl.MinimumValue = "0.01"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Product B drop-down, configured the same way as product A: empty here and posting back on
    ''' every change of selection.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumProductoB() As System.Web.UI.WebControls.DropDownList
        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList
        Me.CNumProductoB = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumProductoB"
        __ctrl.AutoPostBack = True
        Return __ctrl
    End Function

    ''' <summary>
    ''' Product B price box, with the same right alignment, 10-character limit and "0" starting
    ''' value as product A.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCPrecioProductoB() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CPrecioProductoB = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPrecioProductoB"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.MaxLength = 10
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Required check for the product B price, styled the same as the other price validators.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVPrecioProductoB() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator
        Me.VPrecioProductoB = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VPrecioProductoB"
        __ctrl.CssClass = "Labels"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CPrecioProductoB"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Range check for the product B price, with the same 0.01 to 99.99 bounds as product A.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREPrecioProductoB() As System.Web.UI.WebControls.RangeValidator
        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator
        Me.REPrecioProductoB = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REPrecioProductoB"
        __ctrl.CssClass = "Labels"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        __ctrl.ErrorMessage = "0.01 - 99.99"
        __ctrl.ControlToValidate = "CPrecioProductoB"
        __ctrl.MaximumValue = "99.99"
        __ctrl.MinimumValue = "0.01"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Product C drop-down, configured the same way as products A and B.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumProductoC() As System.Web.UI.WebControls.DropDownList
        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList
        Me.CNumProductoC = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumProductoC"
        __ctrl.AutoPostBack = True
        Return __ctrl
    End Function

    ''' <summary>
    ''' Product C price box; its starting "0" also has to be replaced before the form validates.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCPrecioProductoC() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CPrecioProductoC = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPrecioProductoC"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.MaxLength = 10
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Required check for the product C price.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVPrecioProductoC() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator
        Me.VPrecioProductoC = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VPrecioProductoC"
        __ctrl.CssClass = "Labels"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CPrecioProductoC"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Range check for the product C price, with the same bounds and message as the other products.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREPrecioProductoC() As System.Web.UI.WebControls.RangeValidator
        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator
        Me.REPrecioProductoC = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REPrecioProductoC"
        __ctrl.CssClass = "Labels"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        __ctrl.ErrorMessage = "0.01 - 99.99"
        __ctrl.ControlToValidate = "CPrecioProductoC"
        __ctrl.MaximumValue = "99.99"
        __ctrl.MinimumValue = "0.01"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Product D drop-down, the last of the four product rows.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCNumProductoD() As System.Web.UI.WebControls.DropDownList
        Dim __ctrl As System.Web.UI.WebControls.DropDownList

        __ctrl = New System.Web.UI.WebControls.DropDownList
        Me.CNumProductoD = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumProductoD"
        __ctrl.AutoPostBack = True
        Return __ctrl
    End Function

    ''' <summary>
    ''' Product D price box, configured the same way as the other three.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCPrecioProductoD() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CPrecioProductoD = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CPrecioProductoD"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
        __ctrl.Columns = 10
        __ctrl.MaxLength = 10
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Required check for the product D price.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlVPrecioProductoD() As System.Web.UI.WebControls.RequiredFieldValidator
        Dim __ctrl As System.Web.UI.WebControls.RequiredFieldValidator

        __ctrl = New System.Web.UI.WebControls.RequiredFieldValidator
        Me.VPrecioProductoD = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "VPrecioProductoD"
        __ctrl.CssClass = "Labels"
        __ctrl.ErrorMessage = "*"
        __ctrl.ControlToValidate = "CPrecioProductoD"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Range check for the product D price. Together with the other three groups, this means all
    ''' four prices must be valid for the form to pass validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlREPrecioProductoD() As System.Web.UI.WebControls.RangeValidator
        Dim __ctrl As System.Web.UI.WebControls.RangeValidator

        __ctrl = New System.Web.UI.WebControls.RangeValidator
        Me.REPrecioProductoD = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "REPrecioProductoD"
        __ctrl.CssClass = "Labels"
        __ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Double
        __ctrl.ErrorMessage = "0.01 - 99.99"
        __ctrl.ControlToValidate = "CPrecioProductoD"
        __ctrl.MaximumValue = "99.99"
        __ctrl.MinimumValue = "0.01"
        __ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
        Return __ctrl
    End Function

    ''' <summary>
    ''' Results area: multi-line, 30 columns by 7 rows, and read-only, so its text comes from server
    ''' code rather than from what the user types.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlCResultados() As System.Web.UI.WebControls.TextBox
        Dim __ctrl As System.Web.UI.WebControls.TextBox

        __ctrl = New System.Web.UI.WebControls.TextBox
        Me.CResultados = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CResultados"
        __ctrl.Columns = 30
        __ctrl.ReadOnly = True
        __ctrl.Rows = 7
        __ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.MultiLine
        Return __ctrl
    End Function

    ''' <summary>
    ''' Accept button. OnClientClick runs ConfirmarCambioPrecio first, and a false return cancels
    ''' the postback. The button keeps the default CausesValidation, so all validators on the form
    ''' must pass before it submits.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlBtnAceptar() As System.Web.UI.WebControls.Button
        Dim __ctrl As System.Web.UI.WebControls.Button

        __ctrl = New System.Web.UI.WebControls.Button
        Me.BtnAceptar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnAceptar"
        __ctrl.Text = "Aceptar"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(70, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.OnClientClick = "return ConfirmarCambioPrecio();"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Exit button. CausesValidation = False lets the user leave even when the date, hour or price
    ''' fields are empty or invalid.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlBtnCancelar() As System.Web.UI.WebControls.Button
        Dim __ctrl As System.Web.UI.WebControls.Button

        __ctrl = New System.Web.UI.WebControls.Button
        Me.BtnCancelar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnCancelar"
        __ctrl.Text = "Salir"
        __ctrl.CausesValidation = False
        __ctrl.Width = New System.Web.UI.WebControls.Unit(70, System.Web.UI.WebControls.UnitType.Pixel)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the form and adds each child in a fixed order. Each child's position in Controls is
    ''' the index __Renderforma uses: Mensaje is 0, Titulo 1, the four hidden boxes 2 to 5, and
    ''' BtnCancelar 36. Adding, removing or reordering a call here shifts every later index and
    ''' misplaces controls in the layout.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm

        __ctrl = New System.Web.UI.HtmlControls.HtmlForm
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        __ctrl.Name = "forma"
        ' The onsubmit handler calls subm() without returning its result, so that function runs on
        ' submit but cannot cancel the submission.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim parameter As BunnyBear.msgBox
        parameter = Me.__BuildControlMensaje
        Dim __parser As System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter)
        Dim parameter1 As System.Web.UI.WebControls.Label
        parameter1 = Me.__BuildControlTitulo
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter1)
        Dim parameter2 As System.Web.UI.WebControls.TextBox
        parameter2 = Me.__BuildControlCNumCambioDePrecio
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter2)
        Dim parameter3 As System.Web.UI.WebControls.TextBox
        parameter3 = Me.__BuildControlCNumEs
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter3)
        Dim parameter4 As System.Web.UI.WebControls.TextBox
        parameter4 = Me.__BuildControlCProducto
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter4)
        Dim parameter5 As System.Web.UI.WebControls.TextBox
        parameter5 = Me.__BuildControlCNumUsuario
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter5)
        Dim parameter6 As System.Web.UI.WebControls.Label
        parameter6 = Me.__BuildControlLUsuario
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter6)
        Dim parameter7 As System.Web.UI.WebControls.Label
        parameter7 = Me.__BuildControlLNumEs
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter7)
        Dim parameter8 As System.Web.UI.WebControls.Label
        parameter8 = Me.__BuildControlLEstado
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter8)
        Dim parameter9 As System.Web.UI.WebControls.TextBox
        parameter9 = Me.__BuildControlCFechaDeEjecucion
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter9)
        Dim parameter10 As System.Web.UI.WebControls.RequiredFieldValidator
        parameter10 = Me.__BuildControlVFechaCaducidad
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter10)
        Dim parameter11 As System.Web.UI.WebControls.CompareValidator
        parameter11 = Me.__BuildControlREFechaCaducidad
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter11)
        Dim parameter12 As System.Web.UI.WebControls.TextBox
        parameter12 = Me.__BuildControlCHoraDeEjecucion
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter12)
        Dim parameter13 As System.Web.UI.WebControls.RequiredFieldValidator
        parameter13 = Me.__BuildControlVHoraDeEjecucion
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter13)
        Dim parameter14 As System.Web.UI.WebControls.RegularExpressionValidator
        parameter14 = Me.__BuildControlREHoraDeEjecucion
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter14)
        Dim parameter15 As System.Web.UI.WebControls.TextBox
        parameter15 = Me.__BuildControlCTiempoLimiteEjecucion
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter15)
        Dim parameter16 As System.Web.UI.WebControls.RequiredFieldValidator
        parameter16 = Me.__BuildControlVTiempoLimiteEjecucion
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter16)
        Dim parameter17 As System.Web.UI.WebControls.RangeValidator
        parameter17 = Me.__BuildControlRETiempoLimiteEjecucion
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter17)
        Dim parameter18 As System.Web.UI.WebControls.DropDownList
        parameter18 = Me.__BuildControlCNumProductoA
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter18)
        Dim parameter19 As System.Web.UI.WebControls.TextBox
        parameter19 = Me.__BuildControlCPrecioProductoA
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter19)
        Dim parameter20 As System.Web.UI.WebControls.RequiredFieldValidator
        parameter20 = Me.__BuildControlVPrecioProductoA
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter20)
        Dim parameter21 As System.Web.UI.WebControls.RangeValidator
        parameter21 = Me.__BuildControlREPrecioProductoA
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter21)
        Dim parameter22 As System.Web.UI.WebControls.DropDownList
        parameter22 = Me.__BuildControlCNumProductoB
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter22)
        Dim parameter23 As System.Web.UI.WebControls.TextBox
        parameter23 = Me.__BuildControlCPrecioProductoB
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter23)
        Dim parameter24 As System.Web.UI.WebControls.RequiredFieldValidator
        parameter24 = Me.__BuildControlVPrecioProductoB
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter24)
        Dim parameter25 As System.Web.UI.WebControls.RangeValidator
        parameter25 = Me.__BuildControlREPrecioProductoB
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter25)
        Dim parameter26 As System.Web.UI.WebControls.DropDownList
        parameter26 = Me.__BuildControlCNumProductoC
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter26)
        Dim parameter27 As System.Web.UI.WebControls.TextBox
        parameter27 = Me.__BuildControlCPrecioProductoC
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter27)
        Dim parameter28 As System.Web.UI.WebControls.RequiredFieldValidator
        parameter28 = Me.__BuildControlVPrecioProductoC
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter28)
        Dim parameter29 As System.Web.UI.WebControls.RangeValidator
        parameter29 = Me.__BuildControlREPrecioProductoC
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter29)
        Dim parameter30 As System.Web.UI.WebControls.DropDownList
        parameter30 = Me.__BuildControlCNumProductoD
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter30)
        Dim parameter31 As System.Web.UI.WebControls.TextBox
        parameter31 = Me.__BuildControlCPrecioProductoD
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter31)
        Dim parameter32 As System.Web.UI.WebControls.RequiredFieldValidator
        parameter32 = Me.__BuildControlVPrecioProductoD
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter32)
        Dim parameter33 As System.Web.UI.WebControls.RangeValidator
        parameter33 = Me.__BuildControlREPrecioProductoD
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter33)
        Dim parameter34 As System.Web.UI.WebControls.TextBox
        parameter34 = Me.__BuildControlCResultados
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter34)
        Dim parameter35 As System.Web.UI.WebControls.Button
        parameter35 = Me.__BuildControlBtnAceptar
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter35)
        Dim parameter36 As System.Web.UI.WebControls.Button
        parameter36 = Me.__BuildControlBtnCancelar
        __parser = __ctrl
        __parser.AddParsedSubObject(parameter36)
        ' Makes the form render through __Renderforma, which writes the table markup and places
        ' children by index, instead of writing the children one after another.
        __ctrl.SetRenderMethodDelegate(AddressOf Me.__Renderforma)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Writes the form's body. It emits hidden inputs that echo request values, an optional script
    ''' block for users without a valid session value, and then the nested layout tables. Each
    ''' control is placed by its index in parameterContainer.Controls, as set by
    ''' __BuildControlforma.
    ''' </summary>
    Private Sub __Renderforma(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "			")
        ' Echoes CSobreNombre, CClave and NumEs back as hidden inputs so they are posted again on
        ' the next submit. Request(name) looks the name up across query string, form, cookies and
        ' server variables. HtmlAttributeEncode keeps quotes in a value from ending the value
        ' attribute early.
        __w.Write("<input type=""hidden"" name=""CSobreNombre"" value=""")
        __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CSobreNombre")))
        __w.Write(""" /> " & vbCrLf & "<input type=""hidden"" name=""CClave"" value=""")
        __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("CClave")))
        __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""NumEs"" value=""")
        __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(Request("NumEs")))
        __w.Write(""" />" & vbCrLf)
        ' Writes a resource block only when the session user value compares as zero or below.
        ' Session("Action") is then written with "&Bandera=1" appended, so the action text is
        ' followed directly by one more query parameter inside the emitted script.
        If Session("Usuario_COVES") <= 0 Then
            Me.WriteUTF8ResourceString(__w, 13303, 729, True)
            __w.Write(Session("Action"))
            __w.Write("&Bandera=1""	" & vbCrLf & "		document.forma.submit();		" & vbCrLf & "	}" & vbCrLf & "	else" & vbCrLf & "	{" & vbCrLf & _
                "		location='/covesR/comunes/salir.aspx';" & vbCrLf & "	}*/" & vbCrLf & "	</script>" & vbCrLf)
        End If
        ' Starts the outer table; the first row centres the title label, Controls(1).
        __w.Write(vbCrLf & "			<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & "				<tr>" & vbCrLf & "					<td align=""middle"">")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "				</tr>" & vbCrLf & "				<tr>" & vbCrLf & "					<td>")
        ' Controls 2 to 5 are the hidden text boxes. Because they are not visible, these calls
        ' write nothing, so the cell has no visible content from them.
        parameterContainer.Controls(2).RenderControl(__w)
        parameterContainer.Controls(3).RenderControl(__w)
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "						")
        parameterContainer.Controls(5).RenderControl(__w)
        ' Opens the blue header table whose first row holds the "Nuevo Cambio de Precio" caption
        ' and, after "Usuario:", the LUsuario label.
        __w.Write("</td>" & vbCrLf & "				<tr>" & vbCrLf & "					<td>" & vbCrLf & "						<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & _
            "							<tr bgColor=""#000099"">" & vbCrLf & "								<td>Nuevo Cambio de Precio</td>" & vbCrLf & _
            "								<td width=""20%"">Usuario:" & vbCrLf & "									")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "							</tr>" & vbCrLf & "							<tr>" & vbCrLf & "								<td colSpan=""2"">" & vbCrLf & _
            "									<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & "										<tr>" & vbCrLf & _
            "											<td>Num. E.S.</td>" & vbCrLf & "											<td colSpan=""2"">")
        ' Station-number label, then the status label in the next cell.
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "											<TD>Estado</TD>" & vbCrLf & "											<TD>")
        parameterContainer.Controls(8).RenderControl(__w)
        ' Writes a stored markup block from the page's string resource between the status cell and
        ' the date field. The next three calls place the date box with its required and comparison
        ' validators, so their error text appears beside the box.
        Me.WriteUTF8ResourceString(__w, 14032, 343, True)
        parameterContainer.Controls(9).RenderControl(__w)
        parameterContainer.Controls(10).RenderControl(__w)
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "											<td height=""24"">")
        ' Hour box followed by its required and pattern validators.
        parameterContainer.Controls(12).RenderControl(__w)
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & "												")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "											<TD height=""24"">Tiempo Limite de Ej.</TD>" & vbCrLf & "											<TD height=""24"">")
        ' Time-limit box with its required and range validators, followed by another stored markup
        ' block before the product rows begin.
        parameterContainer.Controls(15).RenderControl(__w)
        parameterContainer.Controls(16).RenderControl(__w)
        parameterContainer.Controls(17).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 14375, 511, True)
        ' Each product row takes four consecutive controls: drop-down, price box, required
        ' validator, range validator. Row k (0 for A) starts at index 18 + 4k; for example,
        ' product C is k = 2, using controls 26, 27, 28 and 29.
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td align=""middle"">")
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td>")
        parameterContainer.Controls(20).RenderControl(__w)
        parameterContainer.Controls(21).RenderControl(__w)
        ' Second product row, B, using indices 22 to 25 in the same cell pattern as row A.
        __w.Write("</td>" & vbCrLf & "													</tr>" & vbCrLf & "													<tr>" & vbCrLf & "														<td align=""middle"">")
        parameterContainer.Controls(22).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td align=""middle"">")
        parameterContainer.Controls(23).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td>")
        parameterContainer.Controls(24).RenderControl(__w)
        parameterContainer.Controls(25).RenderControl(__w)
        ' Third product row, C, using indices 26 to 29.
        __w.Write("</td>" & vbCrLf & "													</tr>" & vbCrLf & "													<tr>" & vbCrLf & "														<td align=""middle"">")
        parameterContainer.Controls(26).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td align=""middle"">")
        parameterContainer.Controls(27).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td>")
        parameterContainer.Controls(28).RenderControl(__w)
        parameterContainer.Controls(29).RenderControl(__w)
        ' Fourth product row, D, using indices 30 to 33, after which the inner product table
        ' closes.
        __w.Write("</td>" & vbCrLf & "													</tr>" & vbCrLf & "													<tr>" & vbCrLf & "														<td align=""middle"">")
        parameterContainer.Controls(30).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td align=""middle"">")
        parameterContainer.Controls(31).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "														<td>")
        parameterContainer.Controls(32).RenderControl(__w)
        parameterContainer.Controls(33).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "													</tr>" & vbCrLf & "												</table>" & vbCrLf & "											</td>" & vbCrLf & _
            "											<td align=""middle"" colSpan=""3"">Resultados<br />" & vbCrLf & "												")
        ' Results box, Controls(34), placed under the "Resultados" caption in a cell spanning
        ' three columns.
        parameterContainer.Controls(34).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "										</tr>" & vbCrLf & "										<tr>" & vbCrLf & "											<td colSpan=""5"">" & vbCrLf & _
            "												<hr>" & vbCrLf & "											</td>" & vbCrLf & "										</tr>" & vbCrLf & "										<tr>" & vbCrLf & _
            "											<td align=""middle"" colSpan=""3""></td>" & vbCrLf & "											<td colSpan=""2"">")
        ' Accept and Exit buttons, indices 35 and 36, separated by five non-breaking spaces.
        parameterContainer.Controls(35).RenderControl(__w)
        __w.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "												")
        parameterContainer.Controls(36).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & "										</tr>" & vbCrLf & "									</table>" & vbCrLf & "								</td>" & vbCrLf & _
            "							</tr>" & vbCrLf & "						</table>" & vbCrLf & "					</td>" & vbCrLf & "				</tr>" & vbCrLf & "			</table>" & vbCrLf & "		")
    End Sub

    ''' <summary>
    ''' InitializeCulture runs before any control is built, so culture-sensitive parsing (the date
    ''' and number validators) uses the page's culture. The form becomes the page's only parsed
    ''' child, and the page renders through __Render__control1, which writes that form as
    ''' Controls(0).
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_cambiosprecio_alta_cambio_precio_aspx)
        Me.InitializeCulture
        Dim forma1 As System.Web.UI.HtmlControls.HtmlForm
        forma1 = Me.__BuildControlforma
        Dim __parser As System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(forma1)
        __ctrl.SetRenderMethodDelegate(AddressOf Me.__Render__control1)
    End Sub

    ''' <summary>
    ''' Writes the full HTML document: the head with the style sheet and title, a script menu shaped
    ''' by the user's permissions, a logo, the form, and a script that focuses the date box.
    ''' Permissions are read from the database only when the session user value is numeric;
    ''' otherwise every flag stays False and only the menu entries written unconditionally appear.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf & "<html>" & vbCrLf & "	<head>" & vbCrLf & "		<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & "		")
        __w.Write("<title>.:Control Volumetrico:.</title>")
        Me.WriteUTF8ResourceString(__w, 14886, 337, True)
        ' Each flag starts False and becomes True only when one of the user's option rows carries
        ' the code mapped to it below; several are declared and reset but never set by that
        ' mapping.
        Dim blnTeamSql, blnSql, blnListaPrecios, blnPreciosCombustible, blnCambiosPrecio, blnCapturarRecepciones, blnAdmonRecepciones, _
            blnEnvioSucursal, blnClientes, blnRegistroBitacora, blnLimpiezaAbiertas, blnFacturar, blnContEfectivos, blnUsuarios, _
            blnListaEstaciones, blnGastos, blnListarMantenimientos, blnMantenimiento, blnArqueosIngreso, blnAutoServAudit, _
            blnAutoservIdiomas, blnComandasRecepcion, blnTanques, blnAutoServ, blnSinSotano, blnPiso, blnVisualPos, blnConexcion, _
            blnListarClientes, blnPrevOperativo, blnPanelAdmin, blnClientesCREDITO, blnListarTanques, blnCadisasa, _
            blnReportesConsolidados, blnReportesPersonalizados, blnSucursal, blnListaTarjetas, blnBonos As Boolean
        Dim ado_command As System.Data.SqlClient.SqlCommand
        Dim ado_coves As System.Data.SqlClient.SqlConnection = Nothing
        ado_command = New System.Data.SqlClient.SqlCommand
        Dim PumpNumberEnabler As Integer
        Dim ado_reader As System.Data.SqlClient.SqlDataReader = Nothing
        Dim strSQL As String
        ' The connection string comes from application state under "Conexion"; it is read on every
        ' render even if no query runs.
        Dim connCoves As String = CStr(Application("Conexion"))
        strSQL = ""
        blnTanques = False
        blnListarMantenimientos = False
        blnClientes = False
        Dim blnCortesDispensarios As Boolean = False
        blnLimpiezaAbiertas = False
        blnAutoservIdiomas = False
        blnMantenimiento = False
        blnClientesCREDITO = False
        blnListaTarjetas = False
        blnFacturar = False
        blnComandasRecepcion = False
        blnArqueosIngreso = False
        blnEnvioSucursal = False
        blnBonos = False
        blnContEfectivos = False
        blnAutoServ = False
        blnAutoServAudit = False
        Dim blnVolumetricos As Boolean = False
        blnUsuarios = False
        blnListarClientes = False
        Dim blnClavesAutoServicio As Boolean = False
        blnListaEstaciones = False
        blnCambiosPrecio = False
        blnPrevOperativo = False
        blnPanelAdmin = False
        blnGastos = False
        blnListaPrecios = False
        blnRegistroBitacora = False
        blnTeamSql = False
        blnCadisasa = False
        blnVisualPos = False
        blnPreciosCombustible = False
        blnReportesConsolidados = False
        blnReportesPersonalizados = False
        blnConexcion = False
        blnSucursal = False
        blnSql = False
        blnPiso = False
        blnListarTanques = False
        blnSinSotano = False
        blnCapturarRecepciones = False
        blnAdmonRecepciones = False
        ' IsNumeric guards the query, so a missing or non-numeric session value skips the database
        ' entirely and leaves PumpNumberEnabler at 0 and every flag False.
        If IsNumeric(Session("Usuario_COVES")) Then
          Try
            ado_coves = New SqlClient.SqlConnection(connCoves)
            ado_coves.Open()
            ado_command.Connection = ado_coves
            ' Returns one row per option granted to the user; the WHERE filter on the option table
            ' keeps only that user's option rows. The PumpNumberEnabler column is an uncorrelated
            ' count of TPosCarga rows with PumpNumberEnabler above zero, so it has the same value
            ' on every returned row.
            strSQL = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
            ado_command.CommandText = strSQL
            ' The user value is bound as a parameter instead of being joined into the SQL text.
            ado_command.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
            ado_reader = ado_command.ExecuteReader()
            While ado_reader.Read()
                ' Overwritten on each row, but always with the same count. With no rows it stays
                ' 0, which alone does not enable the Autoservicio entry because
                ' blnPreciosCombustible also stays False.
                PumpNumberEnabler = CInt(ado_reader.Item("PumpNumberEnabler"))
                ' Maps each option code to one flag. Codes not listed are ignored, and a repeated
                ' code just sets the same flag again. For example, a row with "55" sets
                ' blnCambiosPrecio, and the check further down then writes the "Cambio de Precios"
                ' menu entry.
                Select Case ado_reader.Item("opcion")
                    Case "11"
                        blnTanques = True
                    Case "12"
                        blnListarMantenimientos = True
                    Case "13"
                        blnClientes = True
                    Case "14"
                        blnLimpiezaAbiertas = True
                    Case "41"
                        blnAutoServ = True
                    Case "42"
                        blnAutoServAudit = True
                    Case "43"
                        blnUsuarios = True
                    Case "51"
                        blnGastos = True
                    Case "53"
                        blnListaEstaciones = True
                    Case "55"
                        blnCambiosPrecio = True
                    Case "57"
                        blnReportesConsolidados = True
                    Case "63"
                        blnReportesPersonalizados = True
                    Case "67"
                        blnPreciosCombustible = True
                    Case "69"
                        blnListarClientes = True
                    Case "71"
                        blnPrevOperativo = True
                    Case "73"
                        blnPanelAdmin = True
                    Case "91"
                        blnRegistroBitacora = True
                    Case "101"
                        blnCadisasa = True
                    Case "103"
                        blnPiso = True
                    Case "105"
                        blnListarTanques = True
                    Case "107"
                        blnSinSotano = True
                    Case "109"
                        blnAdmonRecepciones = True
                    Case "110"
                        blnCapturarRecepciones = True
                    Case "120"
                        blnTeamSql = True
                End Select
            End While
          Finally
            ' No Catch clause, so a connection or query error still propagates after this cleanup.
            ' The reader is closed before its connection because it holds that connection open
            ' while reading.
            If ado_reader IsNot Nothing Then ado_reader.Close()
            If ado_coves IsNot Nothing Then ado_coves.Close()
          End Try
        End If
        ' Writes a stored menu-script block from the string resource; the conditional entries that
        ' follow are appended inside the menu that block leaves open.
        Me.WriteUTF8ResourceString(__w, 15223, 2180, True)
        ' Adds the Autoservicio submenu entry. This depends on blnPreciosCombustible and on
        ' PumpNumberEnabler being 0.
        If PumpNumberEnabler = 0 And blnPreciosCombustible Then
            __w.Write(vbCrLf & "aI(""showmenu=Autoservicio;text=Autoservicio;"");" & vbCrLf)
        End If
        ' Another stored block; the two stock-level entries that follow appear only for users with
        ' code "103".
        Me.WriteUTF8ResourceString(__w, 17403, 274, False)
        If blnPiso Then
            __w.Write(vbCrLf & "aI(""text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;"");" & vbCrLf & _
                "aI(""text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;"");" & vbCrLf)
        End If
        ' The Recepciones entry depends on code "105".
        If blnListarTanques Then
            __w.Write(vbCrLf & "aI(""text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;"");" & vbCrLf)
        End If
        ' Closes the current menu with a separator, Cerrar Session and Salir, and then opens a new
        ' vertical menu named "Reportes" that the next two report entries are written into.
        __w.Write(vbCrLf & "aI(""text=---------;url=;"");" & vbCrLf & "aI(""text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;"");" & vbCrLf & _
            "aI(""text=Salir;url=/covesR/comunes/salir.asp;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & _
            "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' General reports need code "57"; personalized reports, written next, need code "63".
        If blnReportesConsolidados Then
            __w.Write(vbCrLf & "aI(""text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;"");" & vbCrLf)
        End If
        If blnReportesPersonalizados Then
            __w.Write(vbCrLf & "aI(""text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf)
        End If
        ' A stored block sits between the report entries and the administration entries that
        ' follow.
        Me.WriteUTF8ResourceString(__w, 17677, 361, True)
        ' Capturing receptions needs code "110".
        If blnCapturarRecepciones Then
            __w.Write(vbCrLf & "aI(""text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;"");" & vbCrLf)
        End If
        ' The link back to the price-change list, which is the section this page belongs to, needs
        ' code "55".
        If blnCambiosPrecio Then
            __w.Write(vbCrLf & "aI(""text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;"");" & vbCrLf)
        End If
        ' User administration needs code "43", and the log entry after it needs code "91".
        If blnUsuarios Then
            __w.Write(vbCrLf & "aI(""text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;"");" & vbCrLf)
        End If
        If blnRegistroBitacora Then
            __w.Write(vbCrLf & "aI(""text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;"");" & vbCrLf)
        End If
        ' Another stored block before the manual-reception and report-format entries.
        Me.WriteUTF8ResourceString(__w, 18038, 268, True)
        ' Manual reception needs code "109".
        If blnAdmonRecepciones Then
            __w.Write(vbCrLf & "aI(""text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;"");" & vbCrLf)
        End If
        ' The same personalized-reports flag also adds a second entry pointing to the
        ' report-format list.
        If blnReportesPersonalizados Then
            __w.Write(vbCrLf & "aI(""text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf)
        End If
        ' Everything inside this block needs code "91". The SQL activation entry also needs code
        ' "120", so a user with "120" but not "91" gets neither entry.
        If blnRegistroBitacora Then
            Me.WriteUTF8ResourceString(__w, 18306, 530, True)
            If blnTeamSql Then
                __w.Write(vbCrLf & "aI(""text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=estacion;text=Estacion de Servicio;"");" & vbCrLf)
        End If
        ' These stored blocks complete the menu script. Between them, the dispensary-status entry
        ' needs code "107".
        Me.WriteUTF8ResourceString(__w, 18836, 1242, True)
        If blnSinSotano Then
            __w.Write(vbCrLf & "aI(""text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;"");" & vbCrLf & "	")
        End If
        Me.WriteUTF8ResourceString(__w, 20078, 285, True)
        Me.WriteUTF8ResourceString(__w, 20363, 2778, True)
        ' Line breaks and an absolutely positioned logo, written before the form.
        __w.Write("<br>" & vbCrLf & "<br>" & vbCrLf & "<br>" & vbCrLf & "<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 60px""><img src=""/covesR/design/coves.gif"" width=""130""></div>")
        ' Writes the form, the page's only child, which in turn renders through __Renderforma.
        parameterContainer.Controls(0).RenderControl(__w)
        ' Focuses the date box by its name inside the form named "forma", which
        ' __BuildControlforma sets.
        __w.Write(vbCrLf & "		<script>" & vbCrLf & "			document.forma.CFechaDeEjecucion.focus();" & vbCrLf & "		</script>" & vbCrLf & "	</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Order matters here. The string resource pointer has to be set before the tree is built,
    ''' because both render delegates write stored blocks from it. After the tree is built, the file
    ''' dependencies are added. ValidateInput turns on request validation for later reads of the
    ''' request collections, including the Request lookups in __Renderforma.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Shared across all instances; marks that the string resource and file dependencies were
    ''' loaded, so only the first instance constructed in the application reads them.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Shared handle to the page's string resource, from which WriteUTF8ResourceString copies the
    ''' stored blocks by offset and length.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Shared dependency data built from the six virtual paths listed in the constructor.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the page's virtual path. Only while __initialized is still False does it read the
    ''' string resource and build the dependency list; it then sets the flag so later instances
    ''' reuse the shared values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New
        Me.AppRelativeVirtualPath = "~/gasolinera/cambiosprecio/alta_cambio_precio.aspx"
        If (Not (gasolinera_cambiosprecio_alta_cambio_precio_aspx.__initialized) = True) Then
            gasolinera_cambiosprecio_alta_cambio_precio_aspx.__stringResource = Me.ReadStringResource
            ' fileList(5) declares indexes 0 to 5, which holds the six paths: the page itself, its
            ' code file, and four shared include pages.
            Dim fileList(5) As String
            fileList(0) = "~/gasolinera/cambiosprecio/alta_cambio_precio.aspx"
            fileList(1) = "~/gasolinera/cambiosprecio/alta_cambio_precio.aspx.vb"
            fileList(2) = "~/comunes/title.asp"
            fileList(3) = "~/comunes/menu_arriba.aspx"
            fileList(4) = "~/comunes/arriba.asp"
            fileList(5) = "~/comunes/session_coves.asp"
            gasolinera_cambiosprecio_alta_cambio_precio_aspx.__fileDependencies = Me.GetWrappedFileDependencies(fileList)
            gasolinera_cambiosprecio_alta_cambio_precio_aspx.__initialized = True
        End If
        ' ScriptTimeout is in seconds, so 30000000 allows about 347 days (30,000,000 / 86,400 ≈
        ' 347.2) before the request times out.
        Me.Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the page on a single-threaded apartment thread, which the
        ' asynchronous handler methods below rely on through the AspCompat request path.
        Me.AspCompatMode = True
    End Sub

    ''' <summary>
    ''' Returning False means page events are not wired to handlers automatically by method name, so
    ''' handlers in the base class have to be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1261577127
    End Function

    ''' <summary>
    ''' The asynchronous entry point goes through the AspCompat begin method, matching AspCompatMode
    ''' = True, instead of the plain page pipeline.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overridable Function BeginProcessRequest(ByVal context As Global.System.Web.HttpContext, ByVal cb As Global.System.AsyncCallback, ByVal data As Object) As Global.System.IAsyncResult Implements Global.System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return MyBase.AspCompatBeginProcessRequest(context, cb, data)
    End Function

    ''' <summary>
    ''' Completes the AspCompat request that BeginProcessRequest started.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overridable Sub EndProcessRequest(ByVal ar As Global.System.IAsyncResult) Implements Global.System.Web.IHttpAsyncHandler.EndProcessRequest
        MyBase.AspCompatEndProcessRequest(ar)
    End Sub

    ''' <summary>
    ''' The synchronous entry point simply passes the context to the base page's ProcessRequest.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
