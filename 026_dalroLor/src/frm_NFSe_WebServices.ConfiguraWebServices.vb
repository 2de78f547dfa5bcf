Imports LinqToDB.Data
Imports Mivorio.Empresarial.BD

Partial Public Class frm_NFSe_WebServices
    Inherits Form

    ''' <summary>The NFS-e web services the emission calls (jalneMex.nfse.WebService).</summary>
    Private Shared ReadOnly Servicos_NFSe As String() = {"RecepcionarLoteRps", "ConsultarSituacaoLoteRps", "ConsultarLoteRps", "CancelarNfse"}

    ''' <summary>
    ''' Lists the services when the list is empty and shows the schema and address already set for the
    ''' chosen service in the branch and environment (TBL_NFSE_WEBSERVICE), if any.
    ''' </summary>
    Private Sub Configura_WebServices()
        If cmb_Servico.Items.Count = 0 Then cmb_Servico.Items.AddRange(Servicos_NFSe)
        If Trim(cmb_Servico.Text) = "" OrElse Not IsNumeric(ed_Filial.Text) Then Exit Sub
        Using contexto As New BancoContexto()
            Dim configuracao = contexto.Query(Of String())(Function(r) New String() {r("DS_SCHEMA").ToString(), r("DS_URL").ToString()},
                                                          "SELECT DS_SCHEMA, DS_URL FROM DBO.TBL_NFSE_WEBSERVICE WHERE DS_SERVICO = @servico AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial AND NR_AMBIENTE = @ambiente",
                                                          New DataParameter("servico", cmb_Servico.Text), New DataParameter("empresa", CLng(Codigo_Empresa)),
                                                          New DataParameter("filial", CLng(ed_Filial.Text)), New DataParameter("ambiente", cmb_Ambiente.SelectedIndex + 1)).FirstOrDefault()
            If configuracao Is Nothing Then Exit Sub
            txt_Schema.Text = configuracao(0)
            txt_Endereco.Text = configuracao(1)
        End Using
    End Sub

End Class
