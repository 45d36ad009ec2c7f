Namespace capadatos.samm_datos
    Public Class seg_usuario
        Public Shared Function f_dttseg_usuarios(str_filtro As String, str_orden As String, str_campos As String, str_grupo As String) As DataTable
            Dim myDs As New DataSet
            myDs.ReadXml(Web.HttpRuntime.AppDomainAppPath & "App_Data/samm.xml")
            ' Filters current rows with a DataColumn expression and sorts them, then keeps only
            ' the comma-separated columns, so "id" returns a one-column table.
            Return New DataView(myDs.Tables("seg_usuario"), str_filtro, str_orden, DataViewRowState.CurrentRows).ToTable(False, str_campos.Split(","c))
        End Function
    End Class
End Namespace
