''' <summary>
''' Carries one record's data as auto-implemented properties with no logic of its own. The fields
''' group into header values, a Tomador-suffixed party and address block, a parallel
''' Servico-suffixed address block, and then tax and amount fields and two identifiers. Every
''' property except idMov is a String, so dates, amounts and rates stay as text, and an unset one
''' reads Nothing.
''' </summary>
Public Class cDadosNF
    Public Property im As String
    Public Property NumeroNota As String
    Public Property DataEmissao As String
    Public Property NomeTomador As String
    ''' <summary>
    ''' Empty parentheses here declare no parameters, so these behave like the properties written
    ''' without them.
    ''' </summary>
    Public Property tipoDocTomador() As String
    Public Property documentoTomador() As String
    Public Property InscricaoEstadualTomador As String
    Public Property logradouroTomador() As String
    Public Property numeroTomador() As String
    Public Property complementoTomador() As String
    Public Property bairroTomador() As String
    Public Property cidadeTomador() As String
    Public Property ufTomador() As String
    Public Property PAISTomador() As String
    Public Property emailTomador() As String
    Public Property CEPTomador() As String
    Public Property logradouroServico() As String
    Public Property numeroServico() As String
    Public Property complementoServico() As String
    Public Property bairroServico() As String
    Public Property cidadeServico() As String
    Public Property ufServico() As String
    Public Property issRetido() As String
    Public Property devidoNoLocal() As String
    Public Property observacao() As String
    Public Property INSS() As String
    Public Property IRPJ() As String
    Public Property CSLL() As String
    Public Property COFINS() As String
    Public Property PISPASEP() As String
    Public Property CEPServico() As String
    Public Property PAISServico() As String
    Public Property descricao As String
    Public Property atividade As String
    ''' <summary>
    ''' Amounts and rates are text, so callers must parse them, and nothing here keeps
    ''' valorTotalNota consistent with the others.
    ''' </summary>
    Public Property valor As String
    Public Property aliquota As String
    Public Property deducaoMaterial As String
    Public Property descontoCondicional() As String
    Public Property descontoIncondicional() As String
    Public Property valorDeducao As String
    Public Property baseCalculo As String
    Public Property valorIss As String
    Public Property valorTotalNota As String
    Public Property tipoEnquadramento As String
    Public Property tipoIss As String
    Public Property hashMd5 As String
    ''' <summary>
    ''' This is the only Integer property, and it reads 0 until assigned.
    ''' </summary>
    Public Property idMov As Integer

End Class
