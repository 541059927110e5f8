' Stand-in for the city hall's NFS-e SOAP web service, which can't be had here. It answers the
' four operations of the program's client (getToken, getActivity, getNextInvoice, setInvoice) at
' the address given as its argument, for the one account held in its App.config, and prints each
' operation and its answer.

Module Program

    Const Ns As String = "http://tempuri.org/"
    Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    ReadOnly conta As Specialized.NameValueCollection = ConfigurationManager.AppSettings
    ReadOnly tokens As New HashSet(Of String)
    ReadOnly notasAceitas As New Dictionary(Of String, Integer)
    Dim proximaNota As Integer

    ''' <summary>The fields of an invoice that the service checks.</summary>
    <DataContract>
    Class Nota
        <DataMember> Public im As String
        <DataMember> Public NumeroNota As String
        <DataMember> Public baseCalculo As String
        <DataMember> Public aliquota As String
        <DataMember> Public valorIss As String
    End Class

    Sub Main(args As String())
        proximaNota = CInt(conta("proximaNota"))
        Dim listener As New HttpListener
        listener.Prefixes.Add(New Uri(args(0)).GetLeftPart(UriPartial.Authority) & "/")
        listener.Start()
        Console.WriteLine("NFS-e stand-in listening at " & args(0))
        While True
            Responder(listener.GetContext())
        End While
    End Sub

    Sub Responder(ctx As HttpListenerContext)
        Dim operacao = "?"
        Dim corpo As String
        Try
            Dim doc As New XmlDocument
            doc.Load(ctx.Request.InputStream)
            Dim elemento = doc.GetElementsByTagName("Body", SoapNs)(0).SelectSingleNode("*")
            operacao = elemento.LocalName
            Dim resultado = Executar(operacao, Function(nome) elemento(nome, Ns)?.InnerText)
            Console.WriteLine(operacao & ": " & resultado)
            corpo = $"<{operacao}Response xmlns=""{Ns}""><{operacao}Result>{SecurityElement.Escape(resultado)}</{operacao}Result></{operacao}Response>"
        Catch ex As Exception
            Console.WriteLine(operacao & ": fault - " & ex.Message)
            ctx.Response.StatusCode = 500
            corpo = "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" & SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>"
        End Try
        Dim bytes = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNs & """><soap:Body>" & corpo & "</soap:Body></soap:Envelope>")
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    Function Executar(operacao As String, parametro As Func(Of String, String)) As String
        Select Case operacao
            Case "getToken"
                If parametro("user") <> conta("usuario") OrElse parametro("password") <> conta("senha") Then
                    Throw New ApplicationException("Usuário ou senha inválidos")
                End If
                Dim token = Guid.NewGuid().ToString("N")
                tokens.Add(token)
                Return token
            Case "setInvoice"
                If Not tokens.Contains(parametro("token")) Then Return "Token inválido"
                Return ReceberNotas(parametro("json"))
        End Select
        If Not tokens.Contains(parametro("token")) Then Throw New ApplicationException("Token inválido")
        Select Case operacao
            Case "getActivity" : Return conta("atividade")
            Case "getNextInvoice" : Return CStr(proximaNota)
        End Select
        Throw New ApplicationException("Operação desconhecida: " & operacao)
    End Function

    ''' <summary>Accepts the whole array, each invoice taking the next number, or refuses it with the first reason found.</summary>
    Function ReceberNotas(json As String) As String
        Dim notas As List(Of Nota)
        Try
            Using ms As New MemoryStream(Encoding.UTF8.GetBytes(json))
                notas = CType(New DataContractJsonSerializer(GetType(List(Of Nota))).ReadObject(ms), List(Of Nota))
            End Using
        Catch ex As Exception
            Return "JSON inválido: " & ex.Message
        End Try
        For Each nota In notas
            Dim motivo = Recusa(nota)
            If motivo IsNot Nothing Then Return "Nota " & nota.NumeroNota & " recusada: " & motivo
        Next
        Dim respostas As New List(Of String)
        For Each nota In notas
            notasAceitas(nota.NumeroNota) = proximaNota
            respostas.Add("Sucesso: nota " & nota.NumeroNota & " gerou a NFS-e " & proximaNota)
            proximaNota += 1
        Next
        Return String.Join("; ", respostas)
    End Function

    Function Recusa(nota As Nota) As String
        If nota.im <> conta("im") Then Return "inscrição municipal " & nota.im & " não é a da conta"
        Dim base, aliquota, iss As Decimal
        Dim inv = CultureInfo.InvariantCulture
        If Not (Decimal.TryParse(nota.baseCalculo, NumberStyles.Number, inv, base) AndAlso
                Decimal.TryParse(nota.aliquota, NumberStyles.Number, inv, aliquota) AndAlso
                Decimal.TryParse(nota.valorIss, NumberStyles.Number, inv, iss)) Then Return "valores não numéricos"
        If Math.Round(base * aliquota / 100, 2, MidpointRounding.AwayFromZero) <> iss Then
            Return "valorIss " & nota.valorIss & " difere de baseCalculo x aliquota / 100"
        End If
        If notasAceitas.ContainsKey(nota.NumeroNota) Then Return "já recebida como NFS-e " & notasAceitas(nota.NumeroNota)
        Return Nothing
    End Function

End Module
