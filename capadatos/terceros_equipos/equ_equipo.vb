Namespace capadatos.samm_datos

    ''' <summary>Equipment (table equ_equipo): a unit of an equipment catalogue item, at a third party's branch.</summary>
    <Serializable>
    Public Class equ_equipo
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "equ_equipo"
            End Get
        End Property

        Public Property a_str_equipo_serial As String
        ''' <summary>The catalogue item (`cat_catalogo.equipo`).</summary>
        Public Property a_int_id_catalogo_equipo As Integer
        ''' <summary>1 = in service.</summary>
        Public Property a_int_id_estadoEquipo As Integer
        Public Property a_int_id_tercero As Integer
        Public Property a_int_id_tercero_comprador As Integer
        Public Property a_int_id_sucursal As Integer
        Public Property a_int_id_zona As Integer
        Public Property a_str_nombreContacto As String
        Public Property a_str_telefonoContacto As String
        Public Property a_str_ubicacion As String
        Public Property a_dbl_horometroActual As Double
        Public Property a_dat_ultimaLectura_fh As Date

        ''' <summary>The equipment's own id (movements record it as their equipment).</summary>
        Public ReadOnly Property a_int_id_equipo As Integer
            Get
                Return a_int_id
            End Get
        End Property

        ''' <summary>A blank equipment.</summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>id &gt; 0 loads the equipment; 0 or -1 gives a blank one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Loads the equipment p_int_id (0 or -1 gives a blank one).</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

    End Class

End Namespace
