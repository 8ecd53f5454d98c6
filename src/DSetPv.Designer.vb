Namespace Punto_Venta
Partial Public Class DSetPv
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DTFuncionRow
        Inherits Global.System.Data.DataRow
        
        Private tableDTFuncion As DTFuncionDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FuncionesTip() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTFuncion.FuncionesTipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FuncionesTip' de la tabla 'DTFuncion' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTFuncion.FuncionesTipColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FuncionesInfo() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTFuncion.FuncionesInfoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FuncionesInfo' de la tabla 'DTFuncion' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTFuncion.FuncionesInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEventoIdNull() As Boolean
            Return Me.IsNull(Me.tableDTFuncion.EventoIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEventoIdNull()
            Me(Me.tableDTFuncion.EventoIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesIdNull() As Boolean
            Return Me.IsNull(Me.tableDTFuncion.FuncionesIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesIdNull()
            Me(Me.tableDTFuncion.FuncionesIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesTextoNull() As Boolean
            Return Me.IsNull(Me.tableDTFuncion.FuncionesTextoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesTextoNull()
            Me(Me.tableDTFuncion.FuncionesTextoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesFecHorNull() As Boolean
            Return Me.IsNull(Me.tableDTFuncion.FuncionesFecHorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesFecHorNull()
            Me(Me.tableDTFuncion.FuncionesFecHorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesStaNull() As Boolean
            Return Me.IsNull(Me.tableDTFuncion.FuncionesStaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesStaNull()
            Me(Me.tableDTFuncion.FuncionesStaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesTipNull() As Boolean
            Return Me.IsNull(Me.tableDTFuncion.FuncionesTipColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesTipNull()
            Me(Me.tableDTFuncion.FuncionesTipColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesInfoNull() As Boolean
            Return Me.IsNull(Me.tableDTFuncion.FuncionesInfoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesInfoNull()
            Me(Me.tableDTFuncion.FuncionesInfoColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class DTZonasRow
        Inherits Global.System.Data.DataRow
        
        Private tableDTZonas As DTZonasDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDTZonas = CType(Me.Table,DTZonasDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EventoId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTZonas.EventoIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'EventoId' de la tabla 'DTZonas' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTZonas.EventoIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FuncionesId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTZonas.FuncionesIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FuncionesId' de la tabla 'DTZonas' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTZonas.FuncionesIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Zonas() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTZonas.ZonasColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'Zonas' de la tabla 'DTZonas' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTZonas.ZonasColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEventoIdNull() As Boolean
            Return Me.IsNull(Me.tableDTZonas.EventoIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEventoIdNull()
            Me(Me.tableDTZonas.EventoIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesIdNull() As Boolean
            Return Me.IsNull(Me.tableDTZonas.FuncionesIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesIdNull()
            Me(Me.tableDTZonas.FuncionesIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsZonasNull() As Boolean
            Return Me.IsNull(Me.tableDTZonas.ZonasColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetZonasNull()
            Me(Me.tableDTZonas.ZonasColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class DTCarreraRow
        Inherits Global.System.Data.DataRow
        
        Private tableDTCarrera As DTCarreraDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDTCarrera = CType(Me.Table,DTCarreraDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property id() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableDTCarrera.idColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'id' de la tabla 'DTCarrera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTCarrera.idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property nombre() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTCarrera.nombreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'nombre' de la tabla 'DTCarrera' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTCarrera.nombreColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsidNull() As Boolean
            Return Me.IsNull(Me.tableDTCarrera.idColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetidNull()
            Me(Me.tableDTCarrera.idColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsnombreNull() As Boolean
            Return Me.IsNull(Me.tableDTCarrera.nombreColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetnombreNull()
            Me(Me.tableDTCarrera.nombreColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DTDescuentosRow
        Inherits Global.System.Data.DataRow
        
        Private tableDTDescuentos As DTDescuentosDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDTDescuentos = CType(Me.Table,DTDescuentosDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EventoId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.EventoIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'EventoId' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.EventoIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FuncionesId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.FuncionesIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FuncionesId' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.FuncionesIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ZonasId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.ZonasIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'ZonasId' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.ZonasIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SubzonaId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.SubzonaIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'SubzonaId' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.SubzonaIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FilasId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.FilasIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FilasId' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.FilasIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LugaresId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.LugaresIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'LugaresId' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.LugaresIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosId() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosId' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosDes() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosDesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosDes' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosDesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosPat() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosPatColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosPat' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosPatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosCan() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosCanColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosCan' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosCanColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosValRef() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosValRefColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosValRef' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosValRefColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosValIdRef() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosValIdRefColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosValIdRef' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosValIdRefColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosExis() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosExisColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosExis' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosExisColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentosUso() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentosUsoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentosUso' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentosUsoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CuponesCod() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.CuponesCodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'CuponesCod' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.CuponesCodColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DescuentoCargo() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.DescuentoCargoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'DescuentoCargo' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.DescuentoCargoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IdLugar() As String
            Get
                Try 
                    Return CType(Me(Me.tableDTDescuentos.IdLugarColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IdLugar' de la tabla 'DTDescuentos' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDTDescuentos.IdLugarColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEventoIdNull() As Boolean
            Return Me.IsNull(Me.tableDTDescuentos.EventoIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEventoIdNull()
            Me(Me.tableDTDescuentos.EventoIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsFuncionesIdNull() As Boolean
            Return Me.IsNull(Me.tableDTDescuentos.FuncionesIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetFuncionesIdNull()
            Me(Me.tableDTDescuentos.FuncionesIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsZonasIdNull() As Boolean
            Return Me.IsNull(Me.tableDTDescuentos.ZonasIdColumn)
        End Function
        
    End Class
    
    
    Partial Public Class DTFuncionRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDTFuncion = CType(Me.Table,DTFuncionDataTable)
        End Sub
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class DTFuncionDataTable
        Inherits Global.System.Data.DataTable
        
        Friend ReadOnly EventoIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesTextoColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesFecHorColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesStaColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesTipColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesInfoColumn As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("DTFuncion")
            Me.EventoIdColumn = Me.Columns.Add("EventoId", GetType(String))
            Me.FuncionesIdColumn = Me.Columns.Add("FuncionesId", GetType(String))
            Me.FuncionesTextoColumn = Me.Columns.Add("FuncionesTexto", GetType(String))
            Me.FuncionesFecHorColumn = Me.Columns.Add("FuncionesFecHor", GetType(String))
            Me.FuncionesStaColumn = Me.Columns.Add("FuncionesSta", GetType(String))
            Me.FuncionesTipColumn = Me.Columns.Add("FuncionesTip", GetType(String))
            Me.FuncionesInfoColumn = Me.Columns.Add("FuncionesInfo", GetType(String))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DTFuncionRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DTFuncionRow(builder)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class DTZonasDataTable
        Inherits Global.System.Data.DataTable
        
        Friend ReadOnly EventoIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly ZonasColumn As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("DTZonas")
            Me.EventoIdColumn = Me.Columns.Add("EventoId", GetType(String))
            Me.FuncionesIdColumn = Me.Columns.Add("FuncionesId", GetType(String))
            Me.ZonasColumn = Me.Columns.Add("Zonas", GetType(String))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DTZonasRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DTZonasRow(builder)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class DTCarreraDataTable
        Inherits Global.System.Data.DataTable
        
        Friend ReadOnly idColumn As Global.System.Data.DataColumn
        Friend ReadOnly nombreColumn As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("DTCarrera")
            Me.idColumn = Me.Columns.Add("id", GetType(Integer))
            Me.nombreColumn = Me.Columns.Add("nombre", GetType(String))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DTCarreraRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DTCarreraRow(builder)
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class DTDescuentosDataTable
        Inherits Global.System.Data.DataTable
        
        Friend ReadOnly EventoIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly FuncionesIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly ZonasIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly SubzonaIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly FilasIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly LugaresIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosIdColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosDesColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosPatColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosCanColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosValRefColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosValIdRefColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosExisColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentosUsoColumn As Global.System.Data.DataColumn
        Friend ReadOnly CuponesCodColumn As Global.System.Data.DataColumn
        Friend ReadOnly DescuentoCargoColumn As Global.System.Data.DataColumn
        Friend ReadOnly IdLugarColumn As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New("DTDescuentos")
            Me.EventoIdColumn = Me.Columns.Add("EventoId", GetType(String))
            Me.FuncionesIdColumn = Me.Columns.Add("FuncionesId", GetType(String))
            Me.ZonasIdColumn = Me.Columns.Add("ZonasId", GetType(String))
            Me.SubzonaIdColumn = Me.Columns.Add("SubzonaId", GetType(String))
            Me.FilasIdColumn = Me.Columns.Add("FilasId", GetType(String))
            Me.LugaresIdColumn = Me.Columns.Add("LugaresId", GetType(String))
            Me.DescuentosIdColumn = Me.Columns.Add("DescuentosId", GetType(String))
            Me.DescuentosDesColumn = Me.Columns.Add("DescuentosDes", GetType(String))
            Me.DescuentosPatColumn = Me.Columns.Add("DescuentosPat", GetType(String))
            Me.DescuentosCanColumn = Me.Columns.Add("DescuentosCan", GetType(String))
            Me.DescuentosValRefColumn = Me.Columns.Add("DescuentosValRef", GetType(String))
            Me.DescuentosValIdRefColumn = Me.Columns.Add("DescuentosValIdRef", GetType(String))
            Me.DescuentosExisColumn = Me.Columns.Add("DescuentosExis", GetType(String))
            Me.DescuentosUsoColumn = Me.Columns.Add("DescuentosUso", GetType(String))
            Me.CuponesCodColumn = Me.Columns.Add("CuponesCod", GetType(String))
            Me.DescuentoCargoColumn = Me.Columns.Add("DescuentoCargo", GetType(String))
            Me.IdLugarColumn = Me.Columns.Add("IdLugar", GetType(String))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DTDescuentosRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DTDescuentosRow(builder)
        End Function
    End Class
    
End Class
End Namespace
