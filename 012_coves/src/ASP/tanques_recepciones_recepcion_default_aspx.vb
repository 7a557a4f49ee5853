' Serves a page that shows an image and a text label inside a single post form, on top of the
' recepcion_default code that sets the image's URL. The constructor fixes the page's virtual path
' and, on the first construction only, stores the file dependencies in shared fields.
' FrameworkInitialize then builds the control tree, registers those dependencies and turns on
' request validation. Each Build method creates one piece of markup or one control and assigns the
' page fields, so Page_Load can use Imagen once the tree exists.
Imports coves
Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tanques_recepciones_recepcion_default_aspx
        Inherits coves.recepcion_default

        ''' <summary>
        ''' Shared by all instances and never reset, so the dependency list is computed once per
        ''' process and reused by every later request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Wrapped list from GetWrappedFileDependencies, passed to AddWrappedFileDependencies in
        ''' FrameworkInitialize to tie the page to both files listed in the constructor.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/tanques/recepciones/recepcion_default.aspx"
            If Not __initialized Then
                ' Dim dependencies(1) gives two slots, index 0 for the markup file and index 1 for
                ' its code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/tanques/recepciones/recepcion_default.aspx"
                dependencies(1) = "~/tanques/recepciones/recepcion_default.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds and is set again on every construction, not just the
            ' first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False stops event handlers being wired by name, but the base class uses Handles clauses,
        ''' so Page_Init and Page_Load still run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.LiteralControl
            ' Opens the document through the body tag; it is added before Form1 so the form
            ' renders inside the body.
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf & _
                "<html>" & vbCrLf & _
                vbTab & "<head>" & vbCrLf & _
                vbTab & vbTab & "<title>recepcion_default</title>" & vbCrLf & _
                vbTab & vbTab & "<meta name=""GENERATOR"" content=""Microsoft Visual Studio.NET 7.0"">" & vbCrLf & _
                vbTab & vbTab & "<meta name=""CODE_LANGUAGE"" content=""Visual Basic 7.0"">" & vbCrLf & _
                vbTab & vbTab & "<meta name=""vs_defaultClientScript"" content=""JavaScript"">" & vbCrLf & _
                vbTab & vbTab & "<meta name=""vs_targetSchema"" content=""http://schemas.microsoft.com/intellisense/ie5"">" & vbCrLf & _
                vbTab & "</head>" & vbCrLf & _
                vbTab & "<body>" & vbCrLf & _
                vbTab & vbTab)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("Label")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLabel1() As System.Web.UI.WebControls.Label
            Dim control As New System.Web.UI.WebControls.Label()
            Label1 = control
            ' The skin is applied first, so the ID and inline style set after it are what end up
            ' on the control.
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Label1"
            ' Z-INDEX 101 is below Imagen's 102, so the image draws over the label where their
            ' absolute boxes overlap.
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 101; LEFT: 274px; POSITION: absolute; TOP: 179px")
            Dim text As System.Web.UI.LiteralControl = __BuildControl__control4()
            Dim parser As System.Web.UI.IParserAccessor = control
            ' The literal "Label" becomes the label's only child and so its shown text.
            parser.AddParsedSubObject(text)
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImagen() As System.Web.UI.WebControls.Image
            Dim control As New System.Web.UI.WebControls.Image()
            ' Page_Load in recepcion_default sets ImageUrl on this field; Load runs after
            ' FrameworkInitialize, so the field is set by then.
            Imagen = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "Imagen"
            CType(control, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 102; LEFT: 370px; POSITION: absolute; TOP: 118px")
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim control As New System.Web.UI.HtmlControls.HtmlForm()
            Form1 = control
            control.ID = "Form1"
            control.Method = "post"
            Dim parser As System.Web.UI.IParserAccessor = control
            ' The order of these calls is the render order inside the form: whitespace, label,
            ' whitespace, image, whitespace.
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControlLabel1())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(__BuildControlImagen())
            parser.AddParsedSubObject(__BuildControl__control6())
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As tanques_recepciones_recepcion_default_aspx)
            ' Culture is set up before any child control is created.
            InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Three top-level children: the opening markup, the form, then the closing markup.
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControlForm1())
            parser.AddParsedSubObject(__BuildControl__control7())
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base setup runs first, then the tree is built, so the fields exist before
            ' dependencies are added and any later event.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Enables request validation, so form, query and cookie values are checked when the
            ' page reads them.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1193106954
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Passes the request straight to the base page pipeline with no extra handling.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
