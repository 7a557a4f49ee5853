/*
 * Builds an ASP.NET Web Forms page for "~/operacion/correr_coves.aspx" on top of
 * coves.correr_coves, which supplies its behavior. The constructor records the page's file
 * dependencies once per type and sets a long script timeout. FrameworkInitialize then builds the
 * control tree, attaches those dependencies and turns on request validation. The tree is static
 * markup around a post form that holds one label, and each control is built by its own method.
 * Every built control is passed to an optional tracing helper, which does nothing when its
 * assembly can't be loaded.
 */
namespace ASP
{

    /// <summary>
    ///operacion_correr_coves_aspx 的类
    ///</summary>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class operacion_correr_coves_aspx : coves.correr_coves
    {

        /// <summary>
        /// Guards the one-time dependency setup, so only the first instance builds the wrapped list
        /// and later instances reuse it.
        /// </summary>
        private static bool @__initialized;

        /// <summary>
        /// Holds the wrapped dependency list, which all instances share and which is attached to
        /// each page in FrameworkInitialize.
        /// </summary>
        private static object @__fileDependencies;

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public operacion_correr_coves_aspx()
        {
            string[] dependencies;
            this.AppRelativeVirtualPath = "~/operacion/correr_coves.aspx";
            if ((global::ASP.operacion_correr_coves_aspx.@__initialized == false))
            {
                dependencies = new string[2];
                dependencies[0] = "~/operacion/correr_coves.aspx";
                dependencies[1] = "~/operacion/correr_coves.aspx.vb";
                global::ASP.operacion_correr_coves_aspx.@__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                global::ASP.operacion_correr_coves_aspx.@__initialized = true;
            }
            // ScriptTimeout is in seconds, so 30000000 is about 347 days, which lets long-running
            // requests on this page finish rather than time out.
            this.Server.ScriptTimeout = 30000000;
        }


        /// <summary>
        /// Returning false means handlers are not bound to page events by method name, so any
        /// handlers in the base class must be wired explicitly.
        /// </summary>
        protected override bool SupportAutoEvents
        {
            get
            {
                return false;
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.LiteralControl @__BuildControl__control2()
        {
            System.Web.UI.LiteralControl @__ctrl = new global::System.Web.UI.LiteralControl();
            @__ctrl.Text = @"
<html>
	<head>
	</head>
	<body>
		";
            this.__PageInspector_SetTraceData(new object[] {
                        @__ctrl,
                        null,
                        111,
                        40,
                        true});
            return @__ctrl;
        }

        /// <summary>
        /// Looks up the helper type by its assembly-qualified name with throwOnError false. A
        /// missing assembly then yields null instead of an exception, and callers treat null as
        /// tracing turned off.
        /// </summary>
        private static global::System.Reflection.MethodInfo __PageInspector_LoadHelper(string helperName)
        {
            global::System.Type helpers;
            helpers = global::System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.V" +
                    "isualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicK" +
                    "eyToken=b03f5f7f11d50a3a", false, false);
            if ((helpers != null))
            {
                return helpers.GetMethod(helperName);
            }
            return null;
        }

        /// <summary>
        /// Forwards a control and its trace arguments to the static helper, and is a no-op when the
        /// helper was not found.
        /// </summary>
        private void __PageInspector_SetTraceData(object[] parameters)
        {
            if ((global::ASP.operacion_correr_coves_aspx.__PageInspector_SetTraceDataMethod != null))
            {
                global::ASP.operacion_correr_coves_aspx.__PageInspector_SetTraceDataMethod.Invoke(null, parameters);
            }
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.LiteralControl @__BuildControl__control3()
        {
            System.Web.UI.LiteralControl @__ctrl = new global::System.Web.UI.LiteralControl();
            @__ctrl.Text = @"
			";
            this.__PageInspector_SetTraceData(new object[] {
                        @__ctrl,
                        null,
                        197,
                        5,
                        true});
            return @__ctrl;
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControlLabel1()
        {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            // Stores the label in the page's Label1 field before returning it, so page code can
            // reach it and set its text.
            this.Label1 = @__ctrl;
            // Applies any stylesheet-theme skin from the page before the ID and other properties
            // are set.
            @__ctrl.ApplyStyleSheetSkin(this);
            @__ctrl.ID = "Label1";
            this.__PageInspector_SetTraceData(new object[] {
                        @__ctrl,
                        null,
                        202,
                        50,
                        false});
            return @__ctrl;
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.HtmlControls.HtmlForm @__BuildControlForm1()
        {
            System.Web.UI.HtmlControls.HtmlForm @__ctrl;
            @__ctrl = new global::System.Web.UI.HtmlControls.HtmlForm();
            this.Form1 = @__ctrl;
            @__ctrl.ID = "Form1";
            @__ctrl.Method = "post";
            // Adds children through IParserAccessor in markup order: a whitespace literal first,
            // then the label.
            System.Web.UI.IParserAccessor @__parser = @__ctrl;
            System.Web.UI.LiteralControl @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control3();
            @__parser.AddParsedSubObject(@__ctrl1);
            System.Web.UI.WebControls.Label @__ctrl2;
            @__ctrl2 = this.@__BuildControlLabel1();
            @__parser.AddParsedSubObject(@__ctrl2);
            this.__PageInspector_SetTraceData(new object[] {
                        @__ctrl,
                        null,
                        151,
                        108,
                        false});
            return @__ctrl;
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.LiteralControl @__BuildControl__control4()
        {
            System.Web.UI.LiteralControl @__ctrl = new global::System.Web.UI.LiteralControl();
            @__ctrl.Text = "\r\n\t</body>\r\n</html>\r\n";
            this.__PageInspector_SetTraceData(new object[] {
                        @__ctrl,
                        null,
                        259,
                        21,
                        true});
            return @__ctrl;
        }

        /// <summary>
        /// Adds the three top-level children in the order they render: opening markup, the form,
        /// then closing markup. Changing this order changes the HTML output.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(global::ASP.operacion_correr_coves_aspx @__ctrl)
        {
            // Culture is set before any control is built, so the controls created below are
            // created under it.
            this.InitializeCulture();
            System.Web.UI.IParserAccessor @__parser = @__ctrl;
            System.Web.UI.LiteralControl @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control2();
            @__parser.AddParsedSubObject(@__ctrl1);
            System.Web.UI.HtmlControls.HtmlForm @__ctrl2;
            @__ctrl2 = this.@__BuildControlForm1();
            @__parser.AddParsedSubObject(@__ctrl2);
            System.Web.UI.LiteralControl @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control4();
            @__parser.AddParsedSubObject(@__ctrl3);
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize()
        {
            // The base setup runs first, and then the tree is built on this page instance. This
            // way the controls exist before the dependencies are attached and the request is
            // processed.
            base.FrameworkInitialize();
            this.@__BuildControlTree(this);
            this.AddWrappedFileDependencies(global::ASP.operacion_correr_coves_aspx.@__fileDependencies);
            // Marks the request's form, query string and cookies for validation when they are
            // read.
            this.Request.ValidateInput();
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode()
        {
            return 1157164583;
        }

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(System.Web.HttpContext context)
        {
            base.ProcessRequest(context);
        }

        /// <summary>
        /// A static initializer, so the helper lookup runs once per type, before the first
        /// constructor call.
        /// </summary>
        private static global::System.Reflection.MethodInfo __PageInspector_SetTraceDataMethod = global::ASP.operacion_correr_coves_aspx.__PageInspector_LoadHelper("SetTraceData");
    }
}
