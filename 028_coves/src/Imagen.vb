Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing

''' <summary>
''' Web image control whose picture comes from a separate page. At render time the property values
''' are packed into the query string of DibujaImagen.aspx, and the base class writes the img tag
''' that points there.
''' </summary>
Public Class Imagen
Inherits System.Web.UI.WebControls.Image
    ''' <summary>
    ''' Default bar values, used when the page never assigns Valores; each one becomes one
    ''' "_"-separated number in the URL.
    ''' </summary>
    Private mValores() As Integer = New Integer() {100, 25, 80, 50, 45}
    Private mColorFondo As Color = Color.Khaki
    Private mColorGraficas As Color = Color.LightBlue
    Private mAnchoBarras As Integer = 20
    Private mSeparacionEntreBarras As Integer = 20
    Private mEncabezado As String
    Private mPie As String
    Private mMostrarValores As Boolean

    Public Property Valores() As Integer()
        Get
            Return mValores
        End Get
        Set(ByVal value As Integer())
            mValores = value
        End Set
    End Property
    Public Property ColorFondo() As Color
        Get
            Return mColorFondo
        End Get
        Set(ByVal value As Color)
            mColorFondo = value
        End Set
    End Property
    Public Property ColorGraficas() As Color
        Get
            Return mColorGraficas
        End Get
        Set(ByVal value As Color)
            mColorGraficas = value
        End Set
    End Property
    Public Property AnchoBarras() As Integer
        Get
            Return mAnchoBarras
        End Get
        Set(ByVal value As Integer)
            mAnchoBarras = value
        End Set
    End Property
    Public Property SeparacionEntreBarras() As Integer
        Get
            Return mSeparacionEntreBarras
        End Get
        Set(ByVal value As Integer)
            mSeparacionEntreBarras = value
        End Set
    End Property
    Public Property Encabezado() As String
        Get
            Return mEncabezado
        End Get
        Set(ByVal value As String)
            mEncabezado = value
        End Set
    End Property
    Public Property Pie() As String
        Get
            Return mPie
        End Get
        Set(ByVal value As String)
            mPie = value
        End Set
    End Property
    Public Property MostrarValores() As Boolean
        Get
            Return mMostrarValores
        End Get
        Set(ByVal value As Boolean)
            mMostrarValores = value
        End Set
    End Property

    ''' <summary>
    ''' Sets a 300 by 150 pixel default size; Render sends Width.Value and Height.Value as Ancho and
    ''' Alto, so the drawn picture follows any later size change.
    ''' </summary>
    Public Sub New()
        Me.Width = Unit.Pixel(300)
        Me.Height = Unit.Pixel(150)
    End Sub
    Protected Overloads Overrides Sub Render(ByVal writer As HtmlTextWriter)
        Dim vsvalores As String
        vsvalores = ValoresACadena()

        ' Colors travel by KnownColor name, so only named known colors keep their identity; a
        ' color built from ARGB values gives KnownColor 0. Pie and Encabezado are URL-encoded,
        ' while mostrarValores becomes "True" or "False". With the defaults the URL ends in
        ' "&valores=100_25_80_50_45".
        Me.ImageUrl = "DibujaImagen.aspx?ColorFondo=" & mColorFondo.ToKnownColor.ToString() & "&ColorGraficas=" & _
            mColorGraficas.ToKnownColor.ToString() & _
            "&Ancho=" & Me.Width.Value.ToString() & "&Alto=" & Me.Height.Value.ToString() & _
            "&AnchoBarras=" & mAnchoBarras.ToString() & "&SeparacionEntreBarras=" & _
            Me.SeparacionEntreBarras.ToString() & "&Pie=" & HttpUtility.UrlEncode(mPie) & "&Encabezado=" & HttpUtility.UrlEncode(mEncabezado) & _
            "&mostrarValores=" & mMostrarValores & _
            "&valores=" & vsvalores
        MyBase.Render(writer)
    End Sub

    ''' <summary>
    ''' Joins Valores with "_" by prefixing every number and then dropping the first character:
    ''' {100, 25} builds "_100_25" and returns "100_25". An empty array has upper bound -1, so the
    ''' loop is skipped and "" is returned.
    ''' </summary>
    Private Function ValoresACadena() As String
        Dim index As Integer
        Dim vsCadena As String
        vsCadena = ""
        For index = 0 To mValores.GetUpperBound(0)
            vsCadena &= "_" & mValores(index).ToString()
        Next
        If vsCadena.Length > 0 Then vsCadena = vsCadena.Substring(1)
        Return vsCadena
    End Function

End Class
