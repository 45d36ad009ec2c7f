Module Pruebas
    Function Main() As Integer
        Dim fallidas = 0
        For Each caso In {"token=tk1&idot=5&pwd=clave1|True|/servicios_ot_informe.aspx?idot=5|", "token=tk1&idEq=7&pwd=x|False|/servicios_equ_hv.aspx?idEq=7|", "token=nadie&idot=3|False||{id_ot:3,id_usuario:0}"}
            Dim esperado = caso.Split("|"c)
            Dim r = New Net.Http.HttpClient(New Net.Http.HttpClientHandler With {.AllowAutoRedirect = False}).GetAsync("http://localhost:8080/servicios_equ_informehv.aspx?" & esperado(0)).Result
            Dim obtenido = $"{esperado(0)}|{r.Headers.ToString() Like "*.MONOAUTH=[!;]*"}|{r.Headers.Location}|{Left(r.Content.ReadAsStringAsync().Result, esperado(3).Length)}"
            If obtenido <> caso Then fallidas += 1 : Console.WriteLine("FALLA: " & obtenido)
        Next
        Console.WriteLine($"{3 - fallidas} passed, {fallidas} failed")
        Return fallidas
    End Function
End Module
