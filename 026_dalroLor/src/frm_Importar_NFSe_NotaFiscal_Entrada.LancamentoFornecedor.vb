Imports ADODB
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada

Partial Public Class frm_Importar_NFSe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The purchase entry made from the NFS-e with this key, or Nothing when there is none (also
    ''' for a blank key).
    ''' </summary>
    Private Function ObterCodigoLancamentoNotaEntrada(chaveNfse As String) As Integer?
        If String.IsNullOrWhiteSpace(chaveNfse) Then Return Nothing

        Dim entrada As Recordset = Executar_Consulta("SELECT CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE NR_CHAVE_NFE = ?", chaveNfse)
        Dim codigoEntrada As Integer = If(entrada.EOF OrElse IsDBNull(entrada.Fields("CD_ENTRADA").Value), 0, CInt(entrada.Fields("CD_ENTRADA").Value))
        entrada.Close()

        If codigoEntrada > 0 Then Return codigoEntrada
        Return Nothing
    End Function

    ''' <summary>True when a purchase entry already holds this NFS-e key; a blank key is not imported.</summary>
    Private Function ChaveNfseJaImportada(chaveNfse As String) As Boolean
        If String.IsNullOrWhiteSpace(chaveNfse) Then Return False

        Dim entrada As Recordset = Executar_Consulta("SELECT COUNT(*) AS NR_NOTAS FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE NR_CHAVE_NFE = ?", chaveNfse)
        Dim importada As Boolean = Not entrada.EOF AndAlso CLng(entrada.Fields("NR_NOTAS").Value) > 0
        entrada.Close()
        Return importada
    End Function

    ''' <summary>
    ''' Opens the simplified supplier registration for the note of the row: filled from the note's
    ''' provider data when the supplier is not registered yet, or on the registered supplier for
    ''' editing. The notes of that supplier are then updated in the grid.
    ''' </summary>
    Private Sub CadastrarFornecedor(linhaAlvo As DataGridViewRow)
        Try
            Dim nota = TryCast(linhaAlvo.DataBoundItem, NfseImportacao)
            If nota Is Nothing Then Exit Sub

            If nota.DadosCadastrarFornecedor Is Nothing Then
                If nota.CodigoFornecedor.GetValueOrDefault() <= 0 Then Exit Sub

                frmFornecedorSimplificado.CodigoFornecedorEdicao = nota.CodigoFornecedor.Value
                Centra_Pesquisa_Sem_Maximizar(frmFornecedorSimplificado)
                frmFornecedorSimplificado.CodigoFornecedorEdicao = 0
                AtualizarDadosFornecedorGrid(nota.CnpjDestinatario)
                Exit Sub
            End If

            _dadosFornecedor = MapearNfseParaDadosFornecedor(nota)
            Dim cnpjFornecedor As String = _dadosFornecedor.CnpjCpf

            AddHandler frmFornecedorSimplificado.ObterDadosFornecedor, AddressOf CarregarDadosFornecedor
            Centra_Pesquisa_Sem_Maximizar(frmFornecedorSimplificado)
            RemoveHandler frmFornecedorSimplificado.ObterDadosFornecedor, AddressOf CarregarDadosFornecedor

            AtualizarDadosFornecedorGrid(cnpjFornecedor)
            _dadosFornecedor = Nothing
        Catch ex As Exception
            _dadosFornecedor = Nothing
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

End Class
