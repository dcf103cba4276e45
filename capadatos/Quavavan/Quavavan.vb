Namespace capadatos.Quavavan

    ''' <summary>Helpers for SQL text built by the forms.</summary>
    Public Class Quavavan

        ''' <summary>A SQL datetime literal ('yyyy-MM-dd HH:mm:ss', quoted) for a date and hour, spliced after a comparison.</summary>
        Public Shared Function f_str_fechaBD_hora(p_dat_fecha As Date) As String
            Return "'" & p_dat_fecha.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

    End Class

End Namespace
