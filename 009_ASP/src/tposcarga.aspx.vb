' Builds the page's markup as a tree of controls: a header that asks the browser to refresh every
' second, a post-back form holding a two-row table of twenty hidden instances of one user control,
' and the closing body and html tags. FrameworkInitialize is the entry point. It calls
' __BuildControlTree, which adds the header, the form from __BuildControlForm1, and the footer to
' the page, in that order. The form builder interleaves literal table markup with the user
' controls, so the order of those calls is also the order of the rendered HTML. Shared fields
' cache the file-dependency list once per type and the reflection handle to an optional trace
' helper. Each builder reports the control it creates to that helper when the helper could be
' loaded.
Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
''' <summary>
''' The page type that serves the tposcarga page. It inherits its fields P1 to P20 and Form1 from
''' coves.tposcarga, which lets the base class reach each control built here through those fields.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class comunes_tposcarga_aspx
    Inherits coves.tposcarga

    ''' <summary>
    ''' Shared by all instances of this type. It stays False until the first constructor run has
    ''' filled __fileDependencies, and later constructions then skip that work.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' The wrapped dependency list, built once in the constructor and handed to
    ''' AddWrappedFileDependencies on every request in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Resolved once, when the type is first initialized. It is Nothing when the helper type or its
    ''' SetTraceData method cannot be found, and __PageInspector_SetTraceData then does nothing.
    ''' </summary>
    Private Shared __PageInspector_SetTraceDataMethod As MethodInfo = __PageInspector_LoadHelper("SetTraceData")

    ''' <summary>
    ''' Sets the page's virtual path, fills the shared dependency list on first use, and raises the
    ''' script timeout for every request this instance serves.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/comunes/tposcarga.aspx"
        ' Only the first instance pays for building the dependency list. Every later instance
        ' reuses the shared value that this branch stores.
        If Not comunes_tposcarga_aspx.__initialized Then
            ' VB array bounds are inclusive, so dependencies(3) holds four paths, indexes 0 to 3:
            ' the page markup, the small user control's markup and code, and the page code.
            Dim dependencies(3) As String
            dependencies(0) = "~/comunes/tposcarga.aspx"
            dependencies(1) = "~/comunes/control_autoservicio_chico.ascx"
            dependencies(2) = "~/comunes/control_autoservicio_chico.ascx.vb"
            dependencies(3) = "~/comunes/tposcarga.aspx.vb"
            ' The list is converted to its wrapped form once here, so that FrameworkInitialize can
            ' pass the stored object straight to AddWrappedFileDependencies.
            comunes_tposcarga_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            comunes_tposcarga_aspx.__initialized = True
        End If
        ' ScriptTimeout is measured in seconds, so 30000000 allows a request to run for about 347
        ' days before the server cuts it off.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of page event handlers by method name. Handlers
    ''' in the base class must be attached explicitly, for example with Handles.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Emits the opening html, the head with a meta refresh whose content is 1, and the opening
    ''' body tag with zero margins and a blue background. Because of that meta tag, browsers reload
    ''' the page every second.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As LiteralControl
        Dim __ctrl As New LiteralControl(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<META content=""1"" http-equiv=""refresh"">" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body leftMargin=""0"" topMargin=""0"" bgColor=""#4176b8"">" & vbCrLf & vbTab & vbTab)
        ' The first array element is the control just built. The remaining values are passed
        ' through to the helper unchanged, and the call has no effect when the helper is absent.
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 284, 130, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Looks the helper type up by its full assembly-qualified name. Passing False for throwOnError
    ''' makes Type.GetType return Nothing, rather than throw, when that assembly is not loadable.
    ''' The result is then Nothing, so callers must tolerate a missing method.
    ''' </summary>
    Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As MethodInfo
        Dim helperClass As Type = Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
        If helperClass IsNot Nothing Then
            Return helperClass.GetMethod(helperName)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Calls the cached static method with a Nothing target and the given argument array. When the
    ''' method could not be resolved, the call is skipped silently, so page building never depends
    ''' on the helper being present.
    ''' </summary>
    Private Sub __PageInspector_SetTraceData(ByVal parameters() As Object)
        If __PageInspector_SetTraceDataMethod IsNot Nothing Then
            __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    ''' <summary>
    ''' Opens the full-width table, its first row and the first centered cell. The P1 control is
    ''' placed right after this markup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As LiteralControl
        Dim __ctrl As New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 460, 61, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Creates P1, stores it in the inherited field so that base-class code can reach it, and hands
    ''' it back for the form to add as a child.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP1() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P1 = __ctrl
        ' Binds the new user control to the page being built before it joins the tree, so that its
        ' own initialization runs in the context of this page.
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P1"
        ' A control with Visible False renders nothing. P1 therefore stays out of the HTML unless
        ' some other code sets Visible to True before rendering. Its empty cell is still emitted,
        ' because the surrounding td markup is separate literal text.
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 521, 74, False})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Closes the current cell and opens the next centered one. The same separator text appears
    ''' between each pair of neighboring controls in a row, for nine separators per row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 595, 31, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Same steps as for P1, with ID P2 and the P2 field. The IDs must stay distinct, because they
    ''' name the controls within the page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP2() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P2 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P2"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 626, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control5() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 700, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP3() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P3 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P3"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 731, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 805, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP4() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P4 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P4"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 836, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control7() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 910, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP5() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P5 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P5"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 941, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1015, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP6() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P6 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P6"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1046, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control9() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1120, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP7() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P7 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P7"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1151, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1225, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP8() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P8 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P8"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1256, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control11() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1330, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP9() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P9 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P9"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1361, 74, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control12() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1435, 31, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' P10 fills the tenth and last cell of the first row. The next literal closes that row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP10() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P10 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P10"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1466, 75, False})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Closes the tenth cell and the first row, then opens the second row and its first cell. The
    ''' result is a layout of ten cells in row one (P1 to P10) and ten in row two (P11 to P20).
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control13() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1541, 52, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' P11 opens the second row. Its steps match P1, with ID P11.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP11() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P11 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P11"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1593, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control14() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1668, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP12() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P12 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P12"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1699, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1774, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP13() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P13 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P13"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1805, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control16() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1880, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP14() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P14 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P14"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1911, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1986, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP15() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P15 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P15"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2017, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2092, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP16() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P16 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P16"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2123, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control19() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2198, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP17() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P17 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P17"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2229, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control20() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2304, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP18() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P18 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P18"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2335, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2410, 31, True})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP19() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P19 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P19"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2441, 75, False})
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control22() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">")
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2516, 31, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' P20 fills the tenth cell of the second row, after the ninth separator of that row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlP20() As comunes_control_autoservicio_chico_ascx
        Dim __ctrl As New comunes_control_autoservicio_chico_ascx()
        Me.P20 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "P20"
        __ctrl.Visible = False
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2547, 75, False})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Closes the last cell, the second row and the table. It must be added after P20 so that the
    ''' table markup is balanced.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control23() As LiteralControl
        Dim __ctrl As New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab)
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2622, 33, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the post-back form and fills it with 41 children. These are the opening table
    ''' literal, then the twenty controls alternating with nineteen separator and row-break
    ''' literals, then the closing literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlForm1() As HtmlForm
        Dim __ctrl As New HtmlForm()
        Me.Form1 = __ctrl
        __ctrl.ID = "Form1"
        __ctrl.Method = "post"
        ' The table-opening literal is built before the cast and added first, so that it renders
        ' before any control inside the form.
        Dim tableStart As LiteralControl = Me.__BuildControl__control3()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(tableStart)
        __parser.AddParsedSubObject(Me.__BuildControlP1())
        __parser.AddParsedSubObject(Me.__BuildControl__control4())
        __parser.AddParsedSubObject(Me.__BuildControlP2())
        __parser.AddParsedSubObject(Me.__BuildControl__control5())
        __parser.AddParsedSubObject(Me.__BuildControlP3())
        __parser.AddParsedSubObject(Me.__BuildControl__control6())
        __parser.AddParsedSubObject(Me.__BuildControlP4())
        __parser.AddParsedSubObject(Me.__BuildControl__control7())
        __parser.AddParsedSubObject(Me.__BuildControlP5())
        __parser.AddParsedSubObject(Me.__BuildControl__control8())
        __parser.AddParsedSubObject(Me.__BuildControlP6())
        __parser.AddParsedSubObject(Me.__BuildControl__control9())
        __parser.AddParsedSubObject(Me.__BuildControlP7())
        __parser.AddParsedSubObject(Me.__BuildControl__control10())
        __parser.AddParsedSubObject(Me.__BuildControlP8())
        __parser.AddParsedSubObject(Me.__BuildControl__control11())
        __parser.AddParsedSubObject(Me.__BuildControlP9())
        __parser.AddParsedSubObject(Me.__BuildControl__control12())
        __parser.AddParsedSubObject(Me.__BuildControlP10())
        ' This position holds the row-break literal rather than a plain separator. Moving it would
        ' shift the split between the two rows of ten.
        __parser.AddParsedSubObject(Me.__BuildControl__control13())
        __parser.AddParsedSubObject(Me.__BuildControlP11())
        __parser.AddParsedSubObject(Me.__BuildControl__control14())
        __parser.AddParsedSubObject(Me.__BuildControlP12())
        __parser.AddParsedSubObject(Me.__BuildControl__control15())
        __parser.AddParsedSubObject(Me.__BuildControlP13())
        __parser.AddParsedSubObject(Me.__BuildControl__control16())
        __parser.AddParsedSubObject(Me.__BuildControlP14())
        __parser.AddParsedSubObject(Me.__BuildControl__control17())
        __parser.AddParsedSubObject(Me.__BuildControlP15())
        __parser.AddParsedSubObject(Me.__BuildControl__control18())
        __parser.AddParsedSubObject(Me.__BuildControlP16())
        __parser.AddParsedSubObject(Me.__BuildControl__control19())
        __parser.AddParsedSubObject(Me.__BuildControlP17())
        __parser.AddParsedSubObject(Me.__BuildControl__control20())
        __parser.AddParsedSubObject(Me.__BuildControlP18())
        __parser.AddParsedSubObject(Me.__BuildControl__control21())
        __parser.AddParsedSubObject(Me.__BuildControlP19())
        __parser.AddParsedSubObject(Me.__BuildControl__control22())
        __parser.AddParsedSubObject(Me.__BuildControlP20())
        __parser.AddParsedSubObject(Me.__BuildControl__control23())
        ' The form itself is reported to the trace helper only after all of its children have been
        ' added.
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 414, 2248, False})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Closes the body and html tags opened in the header literal. It is added to the page after
    ''' the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control24() As LiteralControl
        Dim __ctrl As New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 2662, 21, True})
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the page's top-level children in render order: the header literal, the form, then the
    ''' footer literal. The parameter is the page itself, passed in by FrameworkInitialize.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As comunes_tposcarga_aspx)
        ' Culture is set up before any control is created, so culture-dependent work during
        ' construction sees the right settings.
        Me.InitializeCulture()
        Dim header As LiteralControl = Me.__BuildControl__control2()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(header)
        __parser.AddParsedSubObject(Me.__BuildControlForm1())
        __parser.AddParsedSubObject(Me.__BuildControl__control24())
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(comunes_tposcarga_aspx.__fileDependencies)
        ' Turns on request validation for this request. Later reads of form, query-string or
        ' cookie values then raise an error if they contain markup the framework treats as
        ' dangerous.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed integer that the framework uses as this page type's hash code. It must stay
    ''' the same for a given markup layout.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1440692585
    End Function

    ''' <summary>
    ''' Adds nothing of its own and passes the request straight to the base page's processing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
