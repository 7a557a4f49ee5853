/*
 * Creates page instances by a direct constructor call, and its private constructor keeps the
 * factory itself from being instantiated.
 */
namespace __ASP
{

    internal class FastObjectFactory_app_web_ffi4ciof
    {

        private FastObjectFactory_app_web_ffi4ciof()
        {
        }

        public static global::System.Object Create_ASP_operacion_correr_coves_aspx()
        {
            global::System.Object @__o = new global::ASP.operacion_correr_coves_aspx();
            return @__o;
        }
    }
}
