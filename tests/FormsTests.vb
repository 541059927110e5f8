' Mono's Windows Forms crashes the test host when forms are used from parallel tests.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs through the program's own forms, against the stand-ins that stubs/run starts (the
''' NFS-e service and the directory) and a fresh copy of the sample RM database.
''' </summary>
Public Class FormsTests
    Implements IDisposable

    Private ReadOnly ws As New NFSePresconInformatica

    Public Sub New()
        ' As under a debugger on Windows: a control touched from a thread other than its own throws.
        Control.CheckForIllegalCrossThreadCalls = True
        RecriarBanco()
    End Sub

    Private Shared Sub RecriarBanco()
        Dim script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/caxtLib/CorporeRM.sql")
        Call New clConn().execSqlUpdate(File.ReadAllText(script), "RM")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each aberto In Application.OpenForms.Cast(Of Form).ToList()
            aberto.Dispose()
        Next
    End Sub

    Private Shared Function Pendentes() As DataTable
        Return New clConn().consultarTMOVNFEstacionamento()
    End Function

    ''' <summary>
    ''' Pumps the test thread's messages, which the forms' workers invoke, until the condition holds,
    ''' and returns the longest time that one pump kept the window busy.
    ''' </summary>
    Private Shared Function Aguardar(condicao As Func(Of Boolean)) As TimeSpan
        Dim limite = Date.Now.AddSeconds(60)
        Dim maisLonga = TimeSpan.Zero
        While Not condicao() AndAlso Date.Now < limite
            Dim relogio = Stopwatch.StartNew()
            Application.DoEvents()
            If relogio.Elapsed > maisLonga Then maisLonga = relogio.Elapsed
            Threading.Thread.Sleep(20)
        End While
        Assert.True(condicao(), "timed out")
        Return maisLonga
    End Function

    ''' <summary>Waits until Form1's workers (loading, sending) have finished.</summary>
    Private Shared Function AguardarForm1(f As Form1) As TimeSpan
        Return Aguardar(Function() Not f.BackgroundWorker2.IsBusy AndAlso Not f.workerEnviaNF.IsBusy)
    End Function

    Private Shared Function AbrirForm1() As Form1
        Dim f = Global.importaNFZennotia.My.MyProject.Forms.Form1
        f.Show()
        AguardarForm1(f)
        Return f
    End Function

    <Fact>
    Public Sub Login_of_a_finance_member_opens_Form1_and_hides_frmAuth()
        Dim auth = Global.importaNFZennotia.My.MyProject.Forms.frmAuth
        auth.Show()
        auth.btnLogin.PerformClick()
        Dim f = Global.importaNFZennotia.My.MyProject.Forms.Form1
        Assert.True(f.Visible)
        Assert.False(auth.Visible)
        AguardarForm1(f)
    End Sub

    ''' <summary>Signs in as the given user of the directory.</summary>
    Private Shared Function Entrar(usuario As String) As frmAuth
        Dim auth = Global.importaNFZennotia.My.MyProject.Forms.frmAuth
        ' Mono reads the user name once per process, so the directory's other users are set on the form.
        GetType(frmAuth).GetField("strUser", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(auth, usuario)
        auth.Show()
        auth.btnLogin.PerformClick()
        Return auth
    End Function

    <Fact>
    Public Sub A_user_whose_only_group_is_the_finance_group_is_admitted()
        Dim auth = Entrar("tesoureiro")
        Dim f = Global.importaNFZennotia.My.MyProject.Forms.Form1
        Assert.True(f.Visible)
        Assert.False(auth.Visible)
        AguardarForm1(f)
    End Sub

    <Fact>
    Public Sub Login_of_a_user_outside_the_finance_group_is_refused_and_closes_frmAuth()
        Dim mensagens As New List(Of String)
        Using fechar As New Timer With {.Interval = 200}
            AddHandler fechar.Tick, Sub()
                                        For Each caixa In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = "Erro de Autenticação").ToList()
                                            mensagens.Add(caixa.Text)
                                            caixa.Close()
                                        Next
                                    End Sub
            fechar.Start()
            Dim auth = Entrar("visitante")
            Assert.Single(mensagens)
            Assert.True(auth.IsDisposed)
            Assert.Empty(Application.OpenForms.OfType(Of Form1)())
        End Using
    End Sub

    <Fact>
    Public Sub Load_shows_the_services_answers_and_the_pending_invoices()
        Dim f = AbrirForm1()
        Assert.Equal(ws.getActivity(f.lblToken.Text), f.lblAtividade.Text)
        Assert.Equal(ws.getNextInvoice(f.lblToken.Text), f.txtNumProxNF.Text)
        Dim notas = Pendentes()
        Assert.Equal(3, notas.Rows.Count)
        Assert.Equal(3, f.dtgNFS.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("3", f.lblQtdNfs.Text)
        Assert.Equal("R$ " & String.Format("{0:0.00}", notas.Compute("SUM(valorTotalNota)", "")), f.lblNFSoma.Text)
    End Sub

    <Fact>
    Public Sub Integrar_sends_and_marks_each_invoice_and_a_refused_one_stops_the_batch()
        Dim f = AbrirForm1()
        f.btnIntegrar.PerformClick()
        ' The wait for the service's next number, 500 ms a poll, does not hold up the window.
        Assert.True(AguardarForm1(f) < TimeSpan.FromMilliseconds(500))
        Assert.Equal(0, Pendentes().Rows.Count)
        Assert.Equal("0", f.lblQtdNfs.Text)
        Assert.Equal(ws.getNextInvoice(ws.getToken("<USUARIO>", "<SENHA>")), f.txtNumProxNF.Text)

        ' The same invoices pending again: the service refuses the first as already received.
        RecriarBanco()
        f.btnIntegrar.PerformClick()
        AguardarForm1(f)
        Assert.StartsWith("NF Não Enviada com sucesso: Nota 101 recusada", f.txtResultIntegracao.Text)
        Assert.Equal(3, Pendentes().Rows.Count)
    End Sub

    ''' <summary>Clicks the row header of the grid's given row, as the mouse does.</summary>
    Private Shared Function AbrirNota(f As Form1, linha As Integer) As btnVoltar
        Dim area = f.dtgNFS.GetRowDisplayRectangle(linha, False)
        Dim clique As New MouseEventArgs(MouseButtons.Left, 1, f.dtgNFS.RowHeadersWidth \ 2, area.Y + area.Height \ 2, 0)
        For Each evento In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(Control).GetMethod(evento, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.dtgNFS, {clique})
        Next
        Return Application.OpenForms.OfType(Of btnVoltar)().Single()
    End Function

    <Fact>
    Public Sub A_row_header_opens_the_invoice_Voltar_changes_nothing_and_Salvar_marks_it_exported()
        Dim f = AbrirForm1()
        Dim voltar = AbrirNota(f, 0)
        Assert.Equal("Editando NF: 101", voltar.Text)
        Assert.False(f.Visible)
        voltar.MetroButton1.PerformClick()
        Assert.True(f.Visible)
        Assert.Equal(3, Pendentes().Rows.Count)

        Dim salvar = AbrirNota(f, 1)
        Assert.Equal("Editando NF: 102", salvar.Text)
        salvar.btnSalvarAlteracoesNF.PerformClick()
        Assert.True(salvar.IsDisposed)
        Assert.True(f.Visible)
        Assert.DoesNotContain("102", Pendentes().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NumeroNota"))))
        Assert.Equal(2, Pendentes().Rows.Count)
    End Sub

    <Fact>
    Public Sub The_link_at_the_top_right_closes_the_programs_forms()
        Dim f = AbrirForm1()
        f.MetroLink1.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Equal(0, Application.OpenForms.Count)
    End Sub

    <Fact>
    Public Sub JsonSerializer_writes_dates_with_a_plus_offset_as_yyyy_MM_dd()
        Dim data As New Date(2026, 12, 1, 10, 0, 0, DateTimeKind.Local)
        Dim local = Form1.JsonSerializer(Of Date)(data)
        Dim utc = Form1.JsonSerializer(Of Date)(data.ToUniversalTime())
        ' A local date carries the machine's offset; only a "+" one (UTC and east of it) is rewritten.
        If TimeZoneInfo.Local.GetUtcOffset(data) >= TimeSpan.Zero Then
            Assert.Equal("""2026-12-01""", local)
        Else
            Assert.Matches("^""\\/Date\(\d+-\d+\)\\/""$", local)
        End If
        Assert.Matches("^""\\/Date\(\d+\)\\/""$", utc)
    End Sub

End Class
