Namespace Punto_Venta
    Partial Public Class ControlCalendario
        Dim filtrarFunciones As New FiltrarFunciones()
        Public Property calendarioControl As MonthCalendar
        Dim nameControl As String = Nothing
        Sub New(nameControl As String)
            Me.nameControl = nameControl
            initializeControl()
        End Sub
        Protected Sub initializeControl()
            calendarioControl = New MonthCalendar()
            calendarioControl.Name = nameControl
            calendarioControl.Location = New Point(5, 135)
            calendarioControl.MinDate = getMinDate()
            AddHandler calendarioControl.DateSelected, AddressOf changeDate
        End Sub
        Protected Function getMinDate() As Date
            Dim currentDate = Date.Now
            ' Drops the time of day so that today itself stays selectable as the minimum date.
            Return New DateTime(currentDate.Year, currentDate.Month, currentDate.Day)
        End Function
        Protected Sub setData()
            ' A missing selection converts to 0, which existeEvento treats as no event.
            filtrarFunciones.eventoId = FPuntoVenta.CBEvento.SelectedValue
        End Sub
        Public Sub setDataTable(table As DataTable)
            filtrarFunciones.dtFuncion = table
        End Sub
        Public Delegate Function llenarComboDlg(funcionesFiltradas As DataView) As Boolean

        ''' <summary>
        ''' Al elegir un día se buscan las funciones del evento elegido en esa fecha, con el
        ''' formato de FuncionesFecHor (yyyy-MM-dd), y se llenan el combo y la lista.
        ''' </summary>
        Private Sub changeDate(sender As Object, e As DateRangeEventArgs)
            filtrarFunciones.fechaSeleccionada = e.Start.ToString("yyyy-MM-dd")
            setData()
            If filtrarFunciones.existeEvento() AndAlso filtrarFunciones.dtFuncion IsNot Nothing Then
                filtrarFunciones.buscarFunciones()
                If filtrarFunciones.existenFunciones() Then
                    callback(AddressOf FPuntoVenta.llenarComboFuncionesCalendario)
                    Return
                End If
            End If
            ' Sin evento o sin funciones ese día, la lista queda vacía.
            FPuntoVenta.llenarComboFuncionesCalendario(Nothing)
        End Sub

        ''' <summary>
        ''' Hands the current filtered view to the supplied delegate and returns its result.
        ''' </summary>
        Private Function callback(llenarComboEvt As llenarComboDlg) As Boolean
            Return llenarComboEvt(filtrarFunciones.funcionesFiltradas)
        End Function
    End Class
End Namespace
