Imports System.Web.UI

' The DataGrid of the site's markup (web.config maps asp:DataGrid onto it). Mono's DataGrid binds each
' auto-generated column through DataBinder.Eval, which takes a dot in a column name ("No. Tanque",
' "Folio Doc.") for a property path and fails; .NET reads the field by its name. A column whose name has a
' dot gets here a column that reads the field by its name, as .NET does.
Public Class RejillaDatos
    Inherits DataGrid

    Private Class ColumnaCampo
        Inherits DataGridColumn
        Public Campo As String

        Public Overrides Sub InitializeCell(ByVal cell As TableCell, ByVal columnIndex As Integer, ByVal itemType As ListItemType)
            MyBase.InitializeCell(cell, columnIndex, itemType)
            If itemType = ListItemType.Item OrElse itemType = ListItemType.AlternatingItem OrElse itemType = ListItemType.SelectedItem OrElse itemType = ListItemType.EditItem Then
                AddHandler cell.DataBinding, Sub(sender As Object, e As EventArgs)
                                                 Dim Valor = DataBinder.GetPropertyValue(CType(cell.NamingContainer, DataGridItem).DataItem, Campo)
                                                 cell.Text = If(Valor Is Nothing OrElse IsDBNull(Valor) OrElse Valor.ToString() = "", "&nbsp;", Valor.ToString())
                                             End Sub
            End If
        End Sub
    End Class

    Protected Overrides Function CreateColumnSet(ByVal dataSource As PagedDataSource, ByVal useDataSource As Boolean) As ArrayList
        Dim Columnas As ArrayList = MyBase.CreateColumnSet(dataSource, useDataSource)
        For i As Integer = 0 To Columnas.Count - 1
            Dim Columna = TryCast(Columnas(i), BoundColumn)
            If i >= Columns.Count AndAlso Columna IsNot Nothing AndAlso Columna.DataField.Contains(".") Then ' auto-generated
                Columnas(i) = New ColumnaCampo With {.Campo = Columna.DataField, .HeaderText = Columna.HeaderText}
            End If
        Next
        Return Columnas
    End Function
End Class
