' Stand-in for the SearchCustomControl library: a text box that filters a list of DataSource
' rows by DisplayMember as the cashier types; picking an item sets SelectedValue/SelectedText.
Namespace SearchCustomControl

    Public Class SearchUserControl
        Inherits UserControl

        Public Event ListBoxSelectedChanged As EventHandler
        Public Event ListboxKeyup As KeyEventHandler

        Private ReadOnly TBBuscar As New TextBox With {.Dock = DockStyle.Top}
        Private ReadOnly LBLista As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Private Vista As DataView
        Private Seleccion As DataRowView
        Private Alto As Integer = 24

        Public Sub New()
            Controls.Add(LBLista)
            Controls.Add(TBBuscar)
            LBLista.Visible = False
            AddHandler TBBuscar.TextChanged, AddressOf Filtrar
            AddHandler TBBuscar.KeyDown, Sub(s, e) If e.KeyCode = Keys.Down AndAlso LBLista.Items.Count > 0 Then DroppedDown = True : LBLista.Focus()
            AddHandler LBLista.Click, Sub(s, e) Elegir(True)
            AddHandler LBLista.KeyUp, AddressOf ListaKeyUp
        End Sub

        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""

        Public Property DataSource As Object
            Get
                Return If(Vista Is Nothing, Nothing, Vista.Table)
            End Get
            Set(value As Object)
                Seleccion = Nothing
                Vista = If(TypeOf value Is DataTable, New DataView(CType(value, DataTable)), TryCast(value, DataView))
                LBLista.DataSource = Vista
                TBBuscar.Text = ""
                DroppedDown = False
            End Set
        End Property

        Public Property SelectedValue As Object
            Get
                Return If(Seleccion Is Nothing OrElse ValueMember = "", Nothing, Seleccion(ValueMember))
            End Get
            Set(value As Object)
                Seleccion = Nothing
                If Vista IsNot Nothing AndAlso value IsNot Nothing Then
                    Seleccion = Vista.Cast(Of DataRowView)().FirstOrDefault(Function(r) r(ValueMember).ToString() = value.ToString())
                End If
            End Set
        End Property

        Public Property SelectedText As String
            Get
                Return If(Seleccion Is Nothing OrElse DisplayMember = "", "", Seleccion(DisplayMember).ToString())
            End Get
            Set(value As String)
                TBBuscar.Text = value
            End Set
        End Property

        Public Property DroppedDown As Boolean
            Get
                Return LBLista.Visible
            End Get
            Set(value As Boolean)
                LBLista.Visible = value
                Height = If(value, Alto + 200, Alto)
                If value Then BringToFront()
            End Set
        End Property

        Public Property HeightSize As Integer
            Get
                Return Alto
            End Get
            Set(value As Integer)
                Alto = value
                Height = value
            End Set
        End Property

        Public Property WidthSize As Integer
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Sub Filtrar(sender As Object, e As EventArgs)
            If Vista Is Nothing OrElse DisplayMember = "" OrElse Not TBBuscar.Focused Then Return
            Vista.RowFilter = "[" & DisplayMember & "] LIKE '%" & TBBuscar.Text.Replace("'", "''").Replace("[", "").Replace("]", "").Replace("%", "").Replace("*", "") & "%'"
            LBLista.DisplayMember = DisplayMember
            DroppedDown = Vista.Count > 0
        End Sub

        Private Sub Elegir(avisar As Boolean)
            Seleccion = TryCast(LBLista.SelectedItem, DataRowView)
            If Seleccion Is Nothing Then Return
            RemoveHandler TBBuscar.TextChanged, AddressOf Filtrar
            TBBuscar.Text = SelectedText
            AddHandler TBBuscar.TextChanged, AddressOf Filtrar
            If avisar Then
                DroppedDown = False
                RaiseEvent ListBoxSelectedChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub ListaKeyUp(sender As Object, e As KeyEventArgs)
            Elegir(False)
            If e.KeyCode = Keys.Enter Then DroppedDown = False
            RaiseEvent ListboxKeyup(Me, e)
        End Sub

    End Class

End Namespace
