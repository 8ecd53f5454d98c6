' Filters a table of functions down to the chosen event on one selected date. buscarFunciones
' first deletes old placeholder rows, then adds a fresh EventoId 0 row dated to the selection, so
' every result holds that placeholder and existenFunciones needs more than one row.
Namespace Punto_Venta
    Public Class FiltrarFunciones
        Public Property dtFuncion As DataTable
        Public Property fechaSeleccionada As String
        Public Property eventoId As Integer
        Public Property funcionesFiltradas As DataView
        Sub buscarFunciones()
            quitarMarcador()
            dtFuncion.Rows.Add("0", "0", "SELECCIONAR FUNCION", fechaSeleccionada, "", "", "")
            funcionesFiltradas = queryFunciones()
        End Sub
        Protected Function queryFunciones() As DataView
            ' Only the first ten characters of FuncionesFecHor, its yyyy-MM-dd part, are compared,
            ' and sorting on EventoId puts the placeholder first.
            Return New DataView(dtFuncion, "(EventoId=" & eventoId & " OR EventoId=0)" & " AND SUBSTRING(FuncionesFecHor, 1, 10) = '" & fechaSeleccionada & "'", "EventoId", DataViewRowState.CurrentRows)
        End Function
        Sub quitarMarcador()
            Dim dr() As DataRow = dtFuncion.Select("EventoId='0'")
            For Each lRow As DataRow In dr
                lRow.Delete()
            Next
        End Sub
        Public Function existenFunciones() As Boolean
            Return funcionesFiltradas.Count > 1 ''La posición cero contiene un valor por default
        End Function
        Public Function existeEvento() As Boolean
            Return eventoId > 0
        End Function

    End Class

End Namespace
