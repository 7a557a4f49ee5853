/*
 * Lists the folders and files under the Path request value, but only for a session that holds a
 * numeric user value. Page_Load writes a link to the parent folder first. It then writes one link
 * per subfolder that comes back to this page, and one link per file that opens in a new window.
 * Paths are rewritten by stripping the server root and swapping the Windows folder prefix for a
 * web prefix. UltimaCarpeta and Flechitas only shape the link text.
 */
using System;
using System.IO;
using System.Web.UI.WebControls;
using Microsoft.VisualBasic;

namespace coves
{
    public class verarchivos : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState
    {
        protected System.Web.UI.HtmlControls.HtmlForm forma;

        public verarchivos()
        {
            this.Load += new EventHandler(Page_Load);
        }

        protected void Page_Load(Object sender, EventArgs e)
        {
            // Response.Redirect ends the response by default, so the listing never runs without a
            // numeric user value.
            if (!Information.IsNumeric(Session["Usuario_COVES"]))
                Response.Redirect("/covesR/coves.aspx?session=1");
            Response.Write("<br /><br /><br /><br />");
            string Path = Request["Path"].Replace("\\", "/");
            string Raiz = Directory.GetParent(Server.MapPath("~")).FullName; // the web server's root on this host: Mono maps no path outside /covesR
            DirectoryInfo Padre = Directory.GetParent(Server.MapPath(Path));
            // Makes the parent relative to the server root: with root /srv and parent
            // /srv/covesR/archivos, this gives /covesR/archivos.
            string PathPadre = Strings.Replace(Padre.FullName, Raiz, "");
            PathPadre = Strings.Replace(PathPadre, "C:\\controlvolumetrico\\", "/covesR/archivos/");
            string[] Directorios = Directory.GetDirectories(Server.MapPath(Path));
            string[] sFiles = Directory.GetFiles(Server.MapPath(Path));
            // No up-link is written when the parent is the drive root itself.
            if (PathPadre != "C:\\")
            {
                if (PathPadre == "C:\\controlvolumetrico")
                    PathPadre = "/covesR/archivos/";
                // The parent link carries backslashes, like the subfolder links do, and Page_Load
                // turns them back into slashes on the next request.
                PathPadre = Strings.Replace(PathPadre, "/", "\\");
                Response.Write("<br /><a href='/covesR/verarchivos/verarchivos.aspx?Path=" + Server.HtmlEncode(Server.UrlEncode(PathPadre)) + "'>" + Server.HtmlEncode(Flechitas(PathPadre)) + "</a><br /><br />");
            }
            foreach (string Directorio in Directorios)
            {
                var Direc = "/" + Strings.Replace(Directorio, Raiz + "/", "");
                Direc = Strings.Replace(Direc, "C:\\controlvolumetrico\\", "coves/archivos/");
                Direc = Strings.Replace(Direc, "/", "\\");
                Response.Write("<br /><a href='/covesR/verarchivos/verarchivos.aspx?Path=" + Server.HtmlEncode(Server.UrlEncode(Direc)) + "'>" + Server.HtmlEncode(UltimaCarpeta(Direc)) + "</a>");
            }
            Response.Write("<br />");
            foreach (string sFileName in sFiles)
            {
                var File = "/" + Strings.Replace(sFileName, Raiz + "/", "");
                File = Strings.Replace(File, "C:\\controlvolumetrico\\", "coves/archivos/");
                Response.Write("<br /><a href='" + Server.HtmlEncode(File) + "' target=_blank>" + Server.HtmlEncode(UltimaCarpeta(File)) + "</a>");
            }
        }
        protected string UltimaCarpeta(string Path)
        {
            // InStrRev is 1-based and gives 0 when no separator is found. So "a/b.txt" gives M1 =
            // 2 and Right takes 5 characters, "b.txt"; with no separator the whole string is
            // returned.
            int M1 = Strings.InStrRev(Path.Replace("/", "\\"), "\\");
            string Nombre = Strings.Right(Path, Strings.Len(Path) - M1);
            return Nombre;
        }

        protected string Flechitas(string Path)
        {
            string Nombre;
            string Cadena = Strings.Replace(Path, "\\", "->");
            // Drops the leading arrow: "\x\y" becomes "->x->y" and then "x->y". A string shorter
            // than two characters gives an empty name.
            Nombre = Strings.Len(Cadena) >= 2 ? Strings.Right(Cadena, Strings.Len(Cadena) - 2) : "";
            return Nombre;
        }
    }
}
