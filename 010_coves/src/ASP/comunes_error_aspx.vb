' Builds the fixed layout of the error page: one HTML table whose rows alternate literal markup
' with six labels (Label1 to Label4, LError, LSQL), which the base page's load handler then fills
' in. FrameworkInitialize drives construction through BuildControlTree, which appends each literal
' and label in document order, so the order of the AddParsedSubObject calls is the order of the
' rendered markup. Each label builder also stores its label in the inherited field of the same
' name, so page code can set its text. Shared fields hold the file dependency list, which the
' first instance computes and later instances reuse.
Imports coves
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class comunes_error_aspx
        Inherits coves._error

        ''' <summary>
        ''' Set after the first constructor run, so later instances skip rebuilding the dependency
        ''' list.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Shared by all instances and registered again with AddWrappedFileDependencies on every
        ''' request in FrameworkInitialize.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/comunes/error.aspx"
            If Not initialized Then
                ' Bounds of (1) give two slots, indices 0 and 1, for the markup file and its code
                ' file.
                Dim dependencies(1) As String
                dependencies(0) = "~/comunes/error.aspx"
                dependencies(1) = "~/comunes/error.aspx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' Runs on every construction, not only the first, so each request gets this timeout.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False stops handlers from being wired up by their names; the base page's handlers use
        ''' Handles clauses, so they still run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Example: NewLine(2) yields CR LF followed by two tabs, indenting the next tag two levels
        ''' in the rendered source.
        ''' </summary>
        Private Shared Function NewLine(ByVal level As Integer) As String
            Return vbCrLf & New String(ControlChars.Tab, level)
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHeaderLiteral() As LiteralControl
            ' Opens html, head, body and the table, and ends inside an open centred cell so that
            ' Label1 renders there.
            Dim literal As New LiteralControl(vbCrLf & "<html>" & NewLine(1) & "<head>" &
                NewLine(2) & "<META http-equiv=""Content-Type"" content=""text/html; charset=windows-1252"">" &
                NewLine(2) & "<LINK href=""/covesR/css/Estilo1.css"" rel=""stylesheet""></LINK>" &
                NewLine(1) & "</head>" & NewLine(1) & "<body>" &
                NewLine(2) & "<table class=""TablaAncha"">" &
                NewLine(3) & "<tr>" &
                NewLine(4) & "<td align=""middle""><font color=""#0033cc"" size=""4"">Ocurrio un Error</font><br />" &
                NewLine(4) & "</td>" & NewLine(3) & "</tr>" & NewLine(3) & "<tr>" &
                NewLine(4) & "<td align=""middle"">")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabel1() As Label
            Dim lbl As New Label()
            ' Storing the label in the inherited field before returning is what lets Page_Load set
            ' its Text.
            Label1 = lbl
            ' The skin is applied before the explicit settings below, so those settings take
            ' precedence over skin values.
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "Label1"
            lbl.Font.Bold = True
            lbl.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
            lbl.Font.Size = FontUnit.Larger
            lbl.Font.Names = New String() {"Verdana"}
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildRuleLiteral() As LiteralControl
            ' Closes the current cell, adds a row holding a rule, then opens a new cell; used both
            ' after Label1 and between LError and LSQL.
            Dim literal As New LiteralControl("</td>" & NewLine(3) & "</tr>" & NewLine(3) & "<tr>" &
                NewLine(4) & "<td>" & NewLine(5) & "<hr>" & NewLine(4) & "</td>" &
                NewLine(3) & "</tr>" & NewLine(3) & "<tr>" & NewLine(4) & "<td>")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabel2() As Label
            Dim lbl As New Label()
            Label2 = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "Label2"
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildRowLiteral() As LiteralControl
            ' Closes the current cell and starts a new row and cell; used twice, after Label2 and
            ' after Label3.
            Dim literal As New LiteralControl("</td>" & NewLine(3) & "</tr>" & NewLine(3) & "<tr>" & NewLine(4) & "<td>")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabel3() As Label
            Dim lbl As New Label()
            Label3 = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "Label3"
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabel4() As Label
            Dim lbl As New Label()
            Label4 = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "Label4"
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildInlineRuleLiteral() As LiteralControl
            ' Same row sequence as BuildRuleLiteral, except the rule sits on the same line as its
            ' cell tag.
            Dim literal As New LiteralControl("</td>" & NewLine(3) & "</tr>" & NewLine(3) & "<tr>" &
                NewLine(4) & "<td><hr>" & NewLine(4) & "</td>" &
                NewLine(3) & "</tr>" & NewLine(3) & "<tr>" & NewLine(4) & "<td>")
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLError() As Label
            Dim lbl As New Label()
            LError = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "LError"
            ' LError and LSQL are both red, which sets the error text and SQL text apart from the
            ' reference labels.
            lbl.ForeColor = System.Drawing.Color.Red
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLSQL() As Label
            Dim lbl As New Label()
            LSQL = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "LSQL"
            lbl.ForeColor = System.Drawing.Color.Red
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFooterLiteral() As LiteralControl
            ' Closes the LSQL cell, adds a rule and the instruction text, then a button whose
            ' onclick calls history.go('-1') to step back in the browser without posting to the
            ' server; finally closes the table, body and html.
            Dim literal As New LiteralControl("</td>" & NewLine(3) & "</tr>" & NewLine(3) & "<tr>" &
                NewLine(4) & "<td>" & NewLine(5) & "<hr>" & NewLine(4) & "</td>" &
                NewLine(3) & "</tr>" & NewLine(3) & "<tr>" & NewLine(4) & "<td>" &
                NewLine(5) & "<P align=""center""><FONT face=""Verdana"" color=""#111111"" size=""2"">Presione Aceptar para " &
                NewLine(7) & "regresar a la página anterior</FONT></P>" &
                NewLine(4) & "</td>" & NewLine(3) & "</tr>" & NewLine(3) & "<tr>" &
                NewLine(4) & "<td align=""middle"">" &
                NewLine(5) & "<INPUT id=""Button1"" onclick=""history.go('-1')"" type=""button"" value=""Aceptar"" name=""Button1"">" &
                NewLine(4) & "</td>" & NewLine(3) & "</tr>" &
                NewLine(2) & "</table>" & NewLine(1) & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As comunes_error_aspx)
            ' Culture is set before any control is created.
            InitializeCulture()
            ' The IParserAccessor view exposes AddParsedSubObject, which appends each object to
            ' the page's child controls.
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(BuildHeaderLiteral())
            parser.AddParsedSubObject(BuildLabel1())
            parser.AddParsedSubObject(BuildRuleLiteral())
            parser.AddParsedSubObject(BuildLabel2())
            parser.AddParsedSubObject(BuildRowLiteral())
            parser.AddParsedSubObject(BuildLabel3())
            ' Row literal reused so that Label4 gets its own row after Label3.
            parser.AddParsedSubObject(BuildRowLiteral())
            parser.AddParsedSubObject(BuildLabel4())
            parser.AddParsedSubObject(BuildInlineRuleLiteral())
            parser.AddParsedSubObject(BuildLError())
            parser.AddParsedSubObject(BuildRuleLiteral())
            parser.AddParsedSubObject(BuildLSQL())
            parser.AddParsedSubObject(BuildFooterLiteral())
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, then the tree is built, then dependencies are
            ' registered.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, which checks the form, query string and cookies when
            ' they are read later, including the Request.Item reads in Page_Load.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -2117506181
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates unchanged to the base page's request processing.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
