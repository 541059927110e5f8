' Loads pending parking invoices from the local database into a grid and sends them one by one to
' the city hall invoice web service. BackgroundWorker2 runs atualizaDados, which fetches a token,
' the activity and the next invoice number from the service, then fills the grid, count and total.
' Pressing Integrar starts workerEnviaNF, which re-reads the same rows, builds a cDadosNF per row,
' serializes it to JSON and posts it with the shared token. After each accepted invoice the worker
' flags the row in the database and waits for the service's next-invoice number to change. All UI
' updates from worker threads go through Invoke.
Imports importaNFZennotia.WSPrefeitura.NFSePresconInformatica
Imports System.IO
Imports System.Text
Imports caxtLib
Imports System.Runtime.Serialization.Json
Imports System.Text.RegularExpressions
Imports importaNFZennotia.WSPrefeitura

Public Class Form1
    ''' <summary>
    ''' Token set by atualizaDados and renewed by the send worker after each accepted invoice; every
    ''' service call in both workers passes it.
    ''' </summary>
    Dim strToken As String
    ''' <summary>
    ''' Service proxy shared by atualizaDados; the send worker replaces it with a fresh instance per
    ''' invoice.
    ''' </summary>
    Dim ws As New NFSePresconInformatica
    Dim objNF As cDadosNF
    ''' <summary>
    ''' Grid total as read back from the label in atualizaDados; the send worker starts its running
    ''' total from this value.
    ''' </summary>
    Dim somaInicial As Decimal

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' BackgroundWorker2_DoWork disables this button while it runs, and a BackgroundWorker cannot
    ''' be started again while it is busy.
    ''' </summary>
    Private Sub btnConsultarNFS_Click(sender As Object, e As EventArgs) Handles btnConsultarNFS.Click
        BackgroundWorker2.RunWorkerAsync()
    End Sub

    Public Function carregaObjeto() As DataTable


    End Function

    ''' <summary>
    ''' DataContractJsonSerializer writes DateTime values as "\/Date(ms+offset)\/"; the regex below
    ''' rewrites each one to a plain yyyy-MM-dd string. Only offsets written with a plus sign match
    ''' the pattern.
    ''' </summary>
    Public Shared Function JsonSerializer(Of T)(ByVal obj As T) As String

        Dim ser As New DataContractJsonSerializer(GetType(T))

        Dim ms As New MemoryStream()

        ser.WriteObject(ms, obj)

        Dim jsonString = Encoding.UTF8.GetString(ms.ToArray())

        ms.Close()
        Dim p As String = "\\/Date\((\d+)\+\d+\)\\/"
        Dim d As New MatchEvaluator(AddressOf ConvertJsonDateToDateString)

        Dim reg As Regex = New Regex(p)

        jsonString = reg.Replace(jsonString, d)

        Return jsonString
    End Function
    ''' <summary>
    ''' Group 1 holds the milliseconds since 1970-01-01. For 43200000 the value is noon of that day
    ''' in UTC, which gives "1970-01-01" in any time zone within twelve hours of UTC.
    ''' </summary>
    Private Shared Function ConvertJsonDateToDateString(ByVal m As Match) As String
        Dim dt As DateTime = New DateTime(1970, 1, 1)
        dt = dt.AddMilliseconds(Long.Parse(m.Groups(1).Value))
        ' A DateTime built this way has unspecified kind, and ToLocalTime treats it as UTC before
        ' shifting it to the machine's zone.
        dt = dt.ToLocalTime()
        Return dt.ToString("yyyy-MM-dd")
    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        BackgroundWorker2.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke. Each call replaces the whole text, so the box shows
    ''' only the latest step.
    ''' </summary>
    Sub setText(text)
        txtResultIntegracao.Invoke(Sub() txtResultIntegracao.Text = text)
    End Sub

    ''' <summary>
    ''' Runs on BackgroundWorker2. The connection block and the grid block each have their own Try,
    ''' so a failed service login still lets the grid load, and strToken keeps its previous value.
    ''' </summary>
    Sub atualizaDados()

        btnIntegrar.Invoke(Sub() btnIntegrar.Enabled = False)

        ' With no timeout, a stalled service call blocks this worker indefinitely.
        ws.Timeout = Threading.Timeout.Infinite

        Try
            strToken = ws.getToken("<USUARIO>", "<SENHA>")
            Dim strAtividade As String = ws.getActivity(strToken)
            Dim strNumProxNF As String = ws.getNextInvoice(strToken)

            lblToken.Invoke(Sub() lblToken.Text = strToken)
            lblAtividade.Invoke(Sub() lblAtividade.Text = strAtividade)
            txtNumProxNF.Invoke(Sub() txtNumProxNF.Text = strNumProxNF)
        Catch ex As Exception
            Me.Invoke(Sub() MetroFramework.MetroMessageBox.Show(Me, "ERRO AO ABRIR CONEXÃO COM PREFEITURA - " & ex.Message, "Erro comunicação Prefeitura", MessageBoxButtons.OK, MessageBoxIcon.Error))
        End Try

        Dim qtdNFs As Integer
        Dim somaNFs As Decimal

        Try

            ' The same query runs again in the send worker, so the rows sent are whatever the
            ' database returns at that moment, not the rows shown here.
            Dim bd As New clConn
            Dim dt As DataTable = bd.consultarTMOVNFEstacionamento

            dtgNFS.Invoke(Sub()
                              dtgNFS.DataSource = dt
                          End Sub)

            ' Each row adds 1 to the count and its valorTotalNota to the sum; an empty table
            ' leaves both at zero.
            For Each linha As DataRow In dt.Rows
                qtdNFs += 1
                somaNFs += linha.Item("valorTotalNota")
            Next

            lblQtdNfs.Invoke(Sub() lblQtdNfs.Text = qtdNFs)
            lblNFSoma.Invoke(Sub() lblNFSoma.Text = "R$ " & String.Format("{0:0.00}", somaNFs))
            ' The total is read back from the label on the UI thread, with the "R$ " prefix
            ' removed, and parsed with CDec.
            somaInicial = lblNFSoma.Invoke(Function() CDec(Replace((lblNFSoma.Text), "R$ ", "")))

        Catch ex As Exception
            Me.Invoke(Sub() MetroFramework.MetroMessageBox.Show(Me, "ERRO AO PREENCHER GRID - " & ex.Message, "Erro comunicação Prefeitura", MessageBoxButtons.OK, MessageBoxIcon.Error))
        End Try

        ' Integrar is enabled only when at least one invoice is pending.
        If qtdNFs > 0 Then
            btnIntegrar.Invoke(Sub() btnIntegrar.Enabled = True)
        End If


    End Sub

    ''' <summary>
    ''' Both buttons stay disabled until the send worker finishes or stops on an error.
    ''' </summary>
    Private Sub BtnIntegrar_Click(sender As Object, e As EventArgs) Handles btnIntegrar.Click
        btnIntegrar.Enabled = False
        btnConsultarNFS.Enabled = False
        progAtualizarPendentes.Visible = True
        workerEnviaNF.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' Sends the invoices in order and stops at the first rejected or failed one. Invoices after it
    ''' stay pending for the next run.
    ''' </summary>
    Private Sub workerEnviaNF_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles workerEnviaNF.DoWork
        setText("Entrou em: workerEnviaNF_DoWork")

        setText("Instanciando clConn")
        Dim bd As New clConn

        setText("Instanciando clGeral")
        Dim geral As New clGeral

        setText("buscando Valor nfSoma")
        Dim nfSoma As Decimal = somaInicial

        setText("Consultando NFS na base local: consultarTMOVNFEstacionamento")
        Dim dt As DataTable = bd.consultarTMOVNFEstacionamento()

        ' Counts down as invoices are accepted. It drives the count label and the progress bar.
        Dim qtdNFSenviar As Integer = dt.Rows.Count


        For Each linha As DataRow In dt.Rows
            setText("Instanciando webservice: NFSePresconInformatica")
            ' A new proxy is created per invoice, and its calls never time out.
            ws = New NFSePresconInformatica
            ws.Timeout = Threading.Timeout.Infinite

            setText("Instanciando clDadosNF")

            Dim dadosNF As New cDadosNF
            dadosNF.im = linha.Item("im")
            dadosNF.NumeroNota = linha.Item("NumeroNota")
            geral.dateTime = CDate(linha.Item("DataEmissao"))
            dadosNF.DataEmissao = Replace(geral.fData(False), "'", "")
            dadosNF.NomeTomador = linha.Item("NomeTomador")
            dadosNF.tipoDocTomador = linha.Item("tipoDocTomador")
            ' Removes punctuation from the taker's document, so "12.345/6-7" becomes "1234567".
            dadosNF.documentoTomador = Replace(Replace(Replace(linha.Item("documentoTomador"), ".", ""), "-", ""), "/", "")
            dadosNF.InscricaoEstadualTomador = linha.Item("InscricaoEstadualTomador")

            dadosNF.logradouroTomador = linha.Item("logradouroTomador")
            dadosNF.numeroTomador = linha.Item("numeroTomador")
            dadosNF.complementoTomador = linha.Item("complementoTomador")
            dadosNF.bairroTomador = linha.Item("bairroTomador")
            dadosNF.cidadeTomador = linha.Item("cidadeTomador")
            dadosNF.ufTomador = linha.Item("ufTomador")
            dadosNF.PAISTomador = linha.Item("PAISTomador")
            dadosNF.emailTomador = linha.Item("emailTomador")
            dadosNF.CEPTomador = linha.Item("CEPTomador")
            dadosNF.logradouroServico = linha.Item("logradouroServico")
            dadosNF.numeroServico = linha.Item("numeroServico")
            dadosNF.complementoServico = linha.Item("complementoServico")
            dadosNF.bairroServico = linha.Item("bairroServico")
            dadosNF.cidadeServico = linha.Item("cidadeServico")
            dadosNF.ufServico = linha.Item("ufServico")

            dadosNF.issRetido = linha.Item("issRetido")
            ' "{0:0.00}" uses the current culture's decimal separator. Replacing "," with "."
            ' sends a point either way: 12.5 in a comma culture gives "12,50", which becomes
            ' "12.50".
            dadosNF.devidoNoLocal = Replace(String.Format("{0:0.00}", (linha.Item("devidoNoLocal"))), ",", ".")
            dadosNF.observacao = linha.Item("observacao")
            dadosNF.INSS = Replace(String.Format("{0:0.00}", (linha.Item("INSS"))), ",", ".")
            dadosNF.IRPJ = Replace(String.Format("{0:0.00}", (linha.Item("IRPJ"))), ",", ".")
            dadosNF.CSLL = Replace(String.Format("{0:0.00}", (linha.Item("CSLL"))), ",", ".")
            dadosNF.COFINS = Replace(String.Format("{0:0.00}", (linha.Item("COFINS"))), ",", ".")
            dadosNF.PISPASEP = Replace(String.Format("{0:0.00}", (linha.Item("PISPASEP"))), ",", ".")
            dadosNF.CEPServico = linha.Item("CEPServico")
            dadosNF.PAISServico = linha.Item("PAISServico")

            dadosNF.descricao = linha.Item("descricao")
            dadosNF.atividade = linha.Item("atividade")
            dadosNF.valor = Replace(String.Format("{0:0.00}", (linha.Item("valor"))), ",", ".")
            dadosNF.aliquota = linha.Item("aliquota") ' em 2019 R$ 4% (0 a 5)
            dadosNF.deducaoMaterial = Replace(String.Format("{0:0.00}", (linha.Item("deducaoMaterial"))), ",", ".")
            dadosNF.descontoCondicional = Replace(String.Format("{0:0.00}", (linha.Item("descontoCondicional"))), ",", ".")
            ' Formatting a string with "{0:0.00}" returns it unchanged, so this field is sent as
            ' "0.00" for every invoice.
            dadosNF.descontoIncondicional = Replace(String.Format("{0:0.00}", "0.00"), ",", ".")
            dadosNF.valorDeducao = Replace(String.Format("{0:0.00}", (linha.Item("valorDeducao"))), ",", ".")
            dadosNF.baseCalculo = Replace(String.Format("{0:0.00}", (linha.Item("baseCalculo"))), ",", ".")
            ' ISS is the base times aliquota percent, so a base of 100 with aliquota 4 gives
            ' "4.00".
            dadosNF.valorIss = Replace(String.Format("{0:0.00}", (linha.Item("baseCalculo") * (dadosNF.aliquota / 100))), ",", ".")
            dadosNF.valorTotalNota = Replace(String.Format("{0:0.00}", (linha.Item("valorTotalNota"))), ",", ".")

            ' Kept as a Decimal so it can be subtracted from the running total after a successful
            ' send.
            Dim valorTotalNota As Decimal = linha.Item("valorTotalNota")

            dadosNF.tipoEnquadramento = linha.Item("tipoEnquadramento")
            dadosNF.tipoIss = linha.Item("tipoIss")
            dadosNF.hashMd5 = "" 'não obrigatório
            dadosNF.idMov = CInt(linha.Item("IDMOV"))

            Try
                'Serializando objeto para JSON
                setText("serizalizando jsonObj")
                Dim JsonObj As String
                JsonObj = JsonSerializer(Of cDadosNF)(dadosNF)

                ' The service receives a JSON array that holds this single invoice.
                JsonObj = "[" & JsonObj & "]"

                setText("enviando NF setInvoice")
                Dim strResultado = ws.setInvoice(JsonObj, strToken)
                setText("aguardando NF setInvoice")

                Application.DoEvents()

                setText("Resultado NF: " & dadosNF.NumeroNota & " - " & strResultado)

                ' Success is decided only by the word "Sucesso" in the service's reply. Any other
                ' reply takes the Else branch and ends the batch.
                If strResultado.Contains("Sucesso") Then
                    setText("NF Enviada com sucesso")

                    ' The bar shows the share of the batch sent: the first of 4 invoices sets it to
                    ' 25, the second to 50.
                    prgBar.Invoke(Sub() prgBar.Value = (100 * (dt.Rows.Count - qtdNFSenviar + 1) / dt.Rows.Count))
                    ' A fresh token is fetched after each accepted invoice, and the next
                    ' setInvoice uses it.
                    strToken = ws.getToken("<USUARIO>", "<SENHA>")
                    lblToken.Invoke(Sub() lblToken.Text = strToken)
                    qtdNFSenviar = qtdNFSenviar - 1
                    lblQtdNfs.Invoke(Sub() lblQtdNfs.Text = qtdNFSenviar)

                    ' The running total drops by this invoice's total. From 150.00, sending a
                    ' 50.00 invoice shows 100.
                    nfSoma = nfSoma - valorTotalNota
                    lblNFSoma.Invoke(Sub() lblNFSoma.Text = nfSoma)
                    ' Flags the sent movement by setting EXP to 1 on the TMOVCOMPL row with this
                    ' IDMOV and CODCOLIGADA 3.
                    Dim strUpdate As String = "UPDATE [dbserver.example\SQL2019].[CorporeRM].[dbo].[TMOVCOMPL]  SET EXP = 1  WHERE CODCOLIGADA = 3 AND IDMOV =" & CInt(linha.Item("IDMOV"))
                    setText("Update NF Enviada")
                    bd.execSqlUpdate(strUpdate, "RM")

                    ' This wait runs on the worker, so the window stays responsive. It polls
                    ' getNextInvoice every 500 ms until the reply differs from the number shown
                    ' before sending. After a failure it waits 3 s and fetches a new token.
                    Dim numAnterior As Object = txtNumProxNF.Invoke(Function() txtNumProxNF.Text)
                    While numAnterior = txtNumProxNF.Invoke(Function() txtNumProxNF.Text)
                        Me.setText("Aguardando retorno de NF Enviada (While auxProxNF)")
                        Threading.Thread.Sleep(500)
                        Application.DoEvents()
                        Try
                            Me.setText("Aguardando retorno de NF Enviada (Try ws.getNextInvoice)")
                            numAnterior = ws.getNextInvoice(strToken)
                            Application.DoEvents()
                        Catch ex1 As Exception
                            Me.setText("Exception ao aguardar próxima NF) " & ex1.Message)
                            Threading.Thread.Sleep(3000)
                            Application.DoEvents()
                            Try
                                Me.setText("Após erro NF - Buscando token")
                                strToken = ws.getToken("<USUARIO>", "<SENHA>")
                                Application.DoEvents()
                            Catch ex2 As Exception
                            End Try
                        End Try
                        Application.DoEvents()
                    End While
                    ' Stores the new number so the wait after the next invoice compares against
                    ' it.
                    txtNumProxNF.Invoke(Sub() txtNumProxNF.Text = numAnterior)

                Else
                    ' A rejected invoice restores the buttons and leaves the worker. Later rows
                    ' are not attempted.
                    Me.setText("NF Não Enviada com sucesso: " & strResultado)
                    btnIntegrar.Invoke(Sub() btnIntegrar.Enabled = True)
                    btnConsultarNFS.Invoke(Sub() btnConsultarNFS.Enabled = True)
                    progAtualizarPendentes.Invoke(Sub() progAtualizarPendentes.Visible = False)
                    Exit Sub
                End If


            Catch ex As Exception
                setText("ERRO NF: " & dadosNF.NumeroNota & " - " & ex.Message)
                ' Any exception while serializing, sending, flagging or waiting shows a message
                ' box and leaves the loop. The lines after the loop then restore the buttons
                ' again.
                Me.Invoke(Sub() MetroFramework.MetroMessageBox.Show(Me, "Erro ao importar nota - " & ex.Message, "Erro comunicação Prefeitura", MessageBoxButtons.OK, MessageBoxIcon.Error))
                btnIntegrar.Invoke(Sub() btnIntegrar.Enabled = True)
                btnConsultarNFS.Invoke(Sub() btnConsultarNFS.Enabled = True)
                progAtualizarPendentes.Invoke(Sub() progAtualizarPendentes.Visible = False)
                Exit For
            End Try

        Next


        ' Reached after the loop ends normally or by Exit For, so the buttons are always restored
        ' on those paths.
        btnIntegrar.Invoke(Sub() btnIntegrar.Enabled = True)
        btnConsultarNFS.Invoke(Sub() btnConsultarNFS.Enabled = True)
        progAtualizarPendentes.Invoke(Sub() progAtualizarPendentes.Visible = False)
    End Sub

    Private Sub MetroLink1_Click(sender As Object, e As EventArgs) Handles MetroLink1.Click
        Application.Exit()
    End Sub

    Public Async Function getNFNumero() As Task(Of String)

    End Function

    ''' <summary>
    ''' Sleeps two seconds on the calling thread and returns True on the first pass of the loop.
    ''' </summary>
    Public Async Function pause() As Task(Of Boolean)

        While True

            Threading.Thread.Sleep(2000)

            Return True

        End While

    End Function

    ''' <summary>
    ''' Disables both buttons while the data loads. Integrar is re-enabled only if the count label
    ''' parses to a number above zero.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        progAtualizarPendentes.Invoke(Sub() progAtualizarPendentes.Visible = True)
        btnConsultarNFS.Invoke(Sub() btnConsultarNFS.Enabled = False)
        btnIntegrar.Invoke(Sub() btnIntegrar.Enabled = False)
        atualizaDados()
        progAtualizarPendentes.Invoke(Sub() progAtualizarPendentes.Visible = False)
        btnConsultarNFS.Invoke(Sub() btnConsultarNFS.Enabled = True)
        btnIntegrar.Invoke(Sub() btnIntegrar.Enabled = CInt(lblQtdNfs.Text) > 0)
    End Sub

    ''' <summary>
    ''' Opens btnVoltar with the NumeroNota and idMov of the first selected row and hides this form.
    ''' </summary>
    Private Sub dtgNFS_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dtgNFS.RowHeaderMouseClick
        Dim strNumeroNota As Object
        Dim strIdMov As Object
        strNumeroNota = dtgNFS.SelectedRows.Item(0).Cells("NumeroNota").Value
        strIdMov = dtgNFS.SelectedRows.Item(0).Cells("idMov").Value

        Dim form As New btnVoltar(strNumeroNota, strIdMov)
        Me.Hide() 'don't show Form1 again
        form.Show()
    End Sub
End Class
