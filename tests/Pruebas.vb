Imports System.Net.Http
Module Pruebas
    Function Main() As Integer
        Dim fallidas = 0
        ' Fields split on '|': query, posted pwd, expected auth cookie, expected Location,
        ' expected body prefix.
        For Each caso In {"token=tk1&idot=5|clave1|True|/servicios_ot_informe.aspx?idot=5|", "token=tk1&idEq=7&pwd=clave1||False|/servicios_equ_hv.aspx?idEq=7|", "token=nadie&idot=3||False||{id_ot:3,id_usuario:0}"}
            Dim esperado = caso.Split("|"c)
            ' Redirects stay off so Location can be compared.
            Dim r = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}).PostAsync("http://localhost:8080/servicios_equ_informehv.aspx?" & esperado(0), New FormUrlEncodedContent({KeyValuePair.Create("pwd", esperado(1))})).Result
            ' Body is cut to the expected prefix length, so an empty prefix checks nothing; Like
            ' demands a non-empty .MONOAUTH cookie value.
            Dim obtenido = $"{esperado(0)}|{esperado(1)}|{r.Headers.ToString() Like "*.MONOAUTH=[!;]*"}|{r.Headers.Location}|{Left(r.Content.ReadAsStringAsync().Result, esperado(4).Length)}"
            If obtenido <> caso Then fallidas += 1 : Console.WriteLine("FALLA: " & obtenido)
        Next
        Console.WriteLine(fallidas & " failed")
        Return fallidas
    End Function
End Module
