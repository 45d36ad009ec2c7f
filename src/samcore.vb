Namespace samcore
    Public Structure est_VariablesAutenticacion
        Public bln_autenticado As Boolean
        Public str_usuario As String
    End Structure

    Public Interface IUsuario
        Function f_est_validarUsuario(usuario As String, clave As String, empresa As String, sesion As String) As est_VariablesAutenticacion
    End Interface

    Public Class FabricaUsuario
        ''' <summary>
        ''' Returns a new Usuario on each call.
        ''' </summary>
        Public Shared Function f_obtenerUsuario() As IUsuario
            Return New Usuario
        End Function
    End Class

    Public Class Usuario
        Implements IUsuario

        Public Function f_est_validarUsuario(usuario As String, clave As String, empresa As String, sesion As String) As est_VariablesAutenticacion Implements IUsuario.f_est_validarUsuario
            ' Authenticated only when exactly one row matches both usuario and clave, so no match
            ' or duplicate rows give False; single quotes are doubled to stay inside the filter
            ' literal, e.g. O'Neil becomes O''Neil. str_usuario is echoed back either way.
            Return New est_VariablesAutenticacion With {.str_usuario = usuario, .bln_autenticado = capadatos.samm_datos.seg_usuario.f_dttseg_usuarios("usuario='" & Replace(usuario, "'", "''") & "' AND clave='" & Replace(clave, "'", "''") & "'", "", "id", "").Rows.Count = 1}
        End Function
    End Class
End Namespace
