Imports System.Web.UI

Imports samm_web

Imports samcore
Imports capadatos

Partial Class servicios_equ_informehv
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Acts only on the first request and only when a token is in the query string.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not (IsPostBack) Then
            'Verificar Ticket
            If IsNothing(Request.QueryString("token")) = False Then

                Dim myApp As New AppSamm(Request.QueryString("token"))

                myApp.a_idOT = Request.QueryString("idot")

                ' idEq is read only when the work order id is 0.
                If myApp.a_idOT = 0 Then
                    myApp.a_idEquipo = Request.QueryString("idEq")
                End If

                Dim myTec As DataTable

                If myApp.a_idTecnico > 0 Then

                    ' Authentication goes ahead only if exactly one user row matches the
                    ' technician id.
                    myTec = samm_datos.seg_usuario.f_dttseg_usuarios("id='" & myApp.a_idTecnico & "'", "", "usuario,clave", "")

                    If myTec.Rows.Count = 1 Then

                        Dim myVar As est_VariablesAutenticacion
                        Dim myUsr As IUsuario


                        myUsr = FabricaUsuario.f_obtenerUsuario()

                        myVar = myUsr.f_est_validarUsuario(myTec.Rows(0).Item("usuario"), Request.Form("pwd"), "01", Session.SessionID)

                        If myVar.bln_autenticado Then
                            ' The ticket is created only on successful validation, but the
                            ' redirect below runs either way.
                            samm_web.web.s_crearTicket(myVar, "01")
                        End If

                    End If

                    ' Redirect ends the request by default, so the line below runs only when the
                    ' technician id is 0 or less.
                    Response.Redirect(myApp.f_str_linkInforme)

                End If

                ' Writes the work order and technician ids as brace-wrapped text.
                Response.Write("{id_ot:" & myApp.a_idOT & ",id_usuario:" & myApp.a_idTecnico & "}")

            End If
        End If

    End Sub

End Class
