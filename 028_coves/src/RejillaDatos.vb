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
            If itemType = ListItemType.Item Or itemType = ListItemType.AlternatingItem Or itemType = ListItemType.SelectedItem Or itemType = ListItemType.EditItem Then
                AddHandler cell.DataBinding, AddressOf LeerCampo
            End If
        End Sub

        ' The cell (sender) takes the field of its row's data item; an empty or null field shows a blank.
        Private Sub LeerCampo(ByVal sender As Object, ByVal e As EventArgs)
            Dim Celda As TableCell = CType(sender, TableCell)
            Dim Valor As Object = DataBinder.GetPropertyValue(CType(Celda.NamingContainer, DataGridItem).DataItem, Campo)
            Dim Texto As String = ""
            If Not Valor Is Nothing And Not TypeOf Valor Is DBNull Then
                Texto = Valor.ToString()
            End If
            If Texto = "" Then
                Celda.Text = "&nbsp;"
            Else
                Celda.Text = Texto
            End If
        End Sub
    End Class

    Protected Overrides Function CreateColumnSet(ByVal dataSource As PagedDataSource, ByVal useDataSource As Boolean) As ArrayList
        Dim Columnas As ArrayList = MyBase.CreateColumnSet(dataSource, useDataSource)
        For i As Integer = 0 To Columnas.Count - 1
            If i >= Columns.Count And TypeOf Columnas(i) Is BoundColumn Then ' auto-generated
                Dim Columna As BoundColumn = CType(Columnas(i), BoundColumn)
                If Columna.DataField.Contains(".") Then
                    Dim Nueva As New ColumnaCampo
                    Nueva.Campo = Columna.DataField
                    Nueva.HeaderText = Columna.HeaderText
                    Columnas(i) = Nueva
                End If
            End If
        Next
        Return Columnas
    End Function
End Class
