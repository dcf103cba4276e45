Imports System.Globalization

Namespace samm_controles

    ''' <summary>
    ''' The multiple lookup: a list box (lstListado) where several rows can be chosen; the ids
    ''' travel as a comma list without spaces in ValorSeleccionado ("" = none).
    ''' </summary>
    Public Class controles_general_busquedaAvanzadaMultiple
        Inherits busquedaAvanzada

        Private ReadOnly Property p_lsb_listado As ListBox
            Get
                Return CType(FindControl("lstListado"), ListBox)
            End Get
        End Property

        Protected Overrides ReadOnly Property p_lsc_listado As ListControl
            Get
                Return p_lsb_listado
            End Get
        End Property

        Protected Overrides ReadOnly Property p_bol_itemVacio As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Property CssClass As String
            Get
                Return MyBase.CssClass
            End Get
            Set(ByVal value As String)
                MyBase.CssClass = value
                If p_lsb_listado IsNot Nothing Then p_lsb_listado.CssClass = "lst" & value
            End Set
        End Property

        ''' <summary>The chosen ids as "4,7"; "" when none.</summary>
        Public Shadows Property ValorSeleccionado As String
            Get
                Return String.Join(",", f_lst_seleccion())
            End Get
            Set(ByVal value As String)
                Dim v_lst As New List(Of String)
                For Each v_str As String In If(value, "").Split(","c)
                    Dim v_int As Integer
                    If Integer.TryParse(v_str.Trim(), v_int) AndAlso v_int > 0 Then v_lst.Add(v_int.ToString(CultureInfo.InvariantCulture))
                Next
                ViewState("valores") = String.Join(",", v_lst)
                If f_bol_enlazado() Then s_seleccionar(v_lst)
            End Set
        End Property

        ''' <summary>Clears the choice (the ids kept before binding too), as the single lookup does.</summary>
        Public Overrides Sub s_limpiar()
            MyBase.s_limpiar()
            ValorSeleccionado = ""
        End Sub

        Protected Overrides Function f_lst_seleccion() As List(Of String)
            If f_bol_enlazado() Then Return MyBase.f_lst_seleccion()
            Dim v_str As String = f_str_vs("valores")
            If v_str = "" Then Return New List(Of String)
            Return v_str.Split(","c).ToList()
        End Function

    End Class

End Namespace
