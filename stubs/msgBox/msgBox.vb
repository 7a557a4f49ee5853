' Stand-in for the third-party server control BunnyBear.msgBox: only the members COVES calls.
' alert(text) shows a message box when the page loads. confirm(text, hiddenField) asks the question
' and, on "OK", sets the hidden field (emitted by this control) to "1" and posts the form again; the
' page reads the answer as Request.Form(hiddenField) = "1".
Imports System.Web.UI

Namespace BunnyBear
    Public Class msgBox
        Inherits Control

        Private ReadOnly Scripts As New System.Text.StringBuilder()
        Private ReadOnly Campos As New System.Collections.Generic.List(Of String)

        Private Shared Function Texto(ByVal Mensaje As String) As String
            Return "'" & Mensaje.Replace("\", "\\").Replace("\\n", "\n").Replace("'", "\'").Replace(vbCr, "").Replace(vbLf, "\n") & "'"
        End Function

        Public Sub alert(ByVal Mensaje As String)
            Scripts.Append("alert(" & Texto(Mensaje) & ");")
        End Sub

        Public Sub confirm(ByVal Mensaje As String, ByVal CampoOculto As String)
            If Not Campos.Contains(CampoOculto) Then Campos.Add(CampoOculto)
            Scripts.Append("if (confirm(" & Texto(Mensaje) & ")) { var h = document.getElementById('" & CampoOculto & "'); h.value = '1'; h.form.submit(); }")
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            For Each Campo As String In Campos
                writer.Write("<input type=""hidden"" id=""" & Campo & """ name=""" & Campo & """ value=""0"" />")
            Next
            If Scripts.Length > 0 Then
                writer.Write("<script type=""text/javascript"">window.setTimeout(function () {" & Scripts.ToString() & "}, 0);</script>")
            End If
        End Sub
    End Class
End Namespace
