Namespace samm_web
    Public Class AppSamm
        Public a_idOT, a_idEquipo, a_idTecnico As Integer

        Public Sub New(token As String)
            Dim myTec = capadatos.samm_datos.seg_usuario.f_dttseg_usuarios("token='" & Replace(token, "'", "''") & "'", "", "id", "")
            ' a_idTecnico stays 0 unless exactly one user row carries the token, whose quotes are
            ' doubled as in the login filter.
            If myTec.Rows.Count = 1 Then a_idTecnico = myTec.Rows(0).Item("id")
        End Sub

        Public Function f_str_linkInforme() As String
            ' A positive a_idOT wins, e.g. 5 gives servicios_ot_informe.aspx?idot=5; otherwise the
            ' equipment page is linked, even when a_idEquipo is 0.
            Return If(a_idOT > 0, "servicios_ot_informe.aspx?idot=" & a_idOT, "servicios_equ_hv.aspx?idEq=" & a_idEquipo)
        End Function
    End Class

    Public Class web
        Public Shared Sub s_crearTicket(myVar As samcore.est_VariablesAutenticacion, empresa As String)
            System.Web.Security.FormsAuthentication.SetAuthCookie(myVar.str_usuario, False)
        End Sub
    End Class
End Namespace
