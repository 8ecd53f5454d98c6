Namespace Punto_Venta
    Partial Public Class ControlListaFn
        Public Property listFunciones As ListBox
        Dim nameControl As String = Nothing
        Public Property funcionesFiltradas As Data.DataView
        Public Delegate Sub selectedFunction(id As Object)
        Public Sub New(name As String)
            nameControl = name
            initializeControl()
        End Sub
        Public Sub initializeControl()
            listFunciones = New ListBox()
            listFunciones.Name = nameControl
            listFunciones.Location = New Point(5, 310)
            listFunciones.Size = New Size(247, 300)

        End Sub
        Public Sub setFunciones(funciones As DataView)
            funcionesFiltradas = funciones
            listFunciones.DataSource = funcionesFiltradas
            listFunciones.DisplayMember = "FuncionesTexto"
            ' Both column names must exist in the bound view, or binding fails.
            listFunciones.ValueMember = "FuncionesId"
            ' The list is refilled on each new date or event, so the handler is taken off first
            ' and one selection runs selectItem once.
            RemoveHandler listFunciones.SelectedValueChanged, AddressOf selectItem
            AddHandler listFunciones.SelectedValueChanged, AddressOf selectItem
            ' Binding selects the first row by itself, so the selection is cleared to start with
            ' nothing chosen.
            listFunciones.ClearSelected()
        End Sub
        Public Function getCount()
            Return listFunciones.Items.Count
        End Function
        ''' <summary>
        ''' Index 0 is the fixed "select" entry, since it sorts first.
        ''' </summary>
        Public Sub defaultPosition(index As Integer)
            listFunciones.SelectedIndex = index
            '' En la posición cero pondremos un valor fijo para seleccionar funciones.
        End Sub
        ''' <summary>
        ''' Al elegir una función de la lista se selecciona en la forma principal.
        ''' </summary>
        Private Sub selectItem(sender As Object, e As EventArgs)
            If listFunciones.SelectedIndex > 0 Then
                Dim seleccionar As New selectedFunction(AddressOf FPuntoVenta.seleccionarFuncion)
                seleccionar(listFunciones.SelectedValue)
            End If
        End Sub
        Public Sub Clear()
            ' Unbind first, because Items cannot be cleared while a DataSource is set.
            listFunciones.DataSource = Nothing
            listFunciones.Items.Clear()
        End Sub
    End Class
End Namespace
