' Partial class of the NFS-e purchase-entry import screen covering how notes are loaded, how their
' items are linked to services, and how payables are generated. Notes come either from XML files
' read by ImportacaoNFSeNotaEntrada or from the Zen integration, and go into _listaNfseImportacao.
' PesquisarDadosItensImportar stamps every item with its note key and linked service, and fills
' _listaNfseImportacaoItens for the items grid. Service registration and similar-service linking
' both read the grids' current rows and refresh the items afterwards.
' GerarFinanceiroParaNotasImportadas walks the imported entry codes: it creates missing
' installments, inserts a payable title from a view and copies the installments into it, stopping
' at the first failure.
Imports ADODB
Imports VelmeZa.Utils.Enums
Imports Mivorio.Empresarial.Servico.ImportacaoNfseNotaEntrada
Imports Entrada = Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada

Partial Public Class frm_Importar_NFSe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Pesquisar Dados"

    ''' <summary>
    ''' The NFS-e of the XML file or folder chosen, read by the entry import service under the
    ''' selected city's layout, into the notes grid.
    ''' </summary>
    Private Sub PesquisarDadosImportar()
        ' When the module check fails, the previous list and grid stay untouched.
        If Not ValidarModuloNfseHabilitado() Then Exit Sub

        ' The list is cleared outside the Try, so when the service throws, the grid refresh after
        ' the Catch shows an empty list.
        _listaNfseImportacao.Clear()
        Try
            Dim servicoImportacao As New ImportacaoNFSeNotaEntrada()
            ' The combo's SelectedIndex is passed as the layout, so it is -1 when no layout is
            ' chosen.
            _listaNfseImportacao.AddRange(servicoImportacao.ObterListaNfseImportar(txtCidade.Text, txtCaminhoArquivoDiretorio.Text, cmbLayout.SelectedIndex))

            If _listaNfseImportacao.Count = 0 Then
                ' The grid is refreshed before the warning so that notes from an earlier search
                ' disappear.
                AtualizarGridNfse()
                MsgBox("Nenhum XML corresponde à configuração de XML da cidade selecionada. Certifique-se de usar arquivos compatíveis com a configuração da cidade.", MsgBoxStyle.Exclamation, "Aviso")
                Exit Sub
            End If
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

        AtualizarGridNfse()
    End Sub

    ''' <summary>
    ''' Gives every item its note's key and the service linked to the supplier's code, and lists the
    ''' items of the note with chaveNfse (all notes when blank).
    ''' </summary>
    Private Sub PesquisarDadosItensImportar(Optional ByVal chaveNfse As String = "")
        _listaNfseImportacaoItens.Clear()
        Try
            For Each nota In _listaNfseImportacao
                For Each item In nota.Itens
                    ' Every note's items are stamped and looked up, not only the note being
                    ' filtered. Example: with chaveNfse of note B, note A's items are updated but
                    ' not listed.
                    item.ChaveNfse = nota.ChaveNfse
                    If nota.CodigoFornecedor.HasValue Then
                        ' Items of a note without a supplier keep whatever service code they
                        ' already had.
                        item.CodigoServicoSistema = Convert.ToString(Busca_Valor_Parametros("SELECT TOP 1 CD_MATERIAL FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE CD_MATERIAL_FORNECEDOR = ? AND CD_FORNECEDOR = ?",
                                                                                            Convert.ToString(item.CodigoServicoArquivo), CLng(nota.CodigoFornecedor.Value)))
                    End If
                Next
                ' A blank chaveNfse lists the items of all notes.
                If String.IsNullOrWhiteSpace(chaveNfse) OrElse chaveNfse = nota.ChaveNfse Then _listaNfseImportacaoItens.AddRange(nota.Itens)
            Next
            AtualizarGridItens()
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' The NFS-e the branch received in the period, from the Zen integration, into the notes grid;
    ''' each takes the supplier registered with the emitter's CNPJ.
    ''' </summary>
    Private Sub ImportarXmlsViaFendaNor(dataInicial As Date, dataFinal As Date)
        Try
            Loading_Inicia(False)

            Dim listaDeRegistros = _integracaoZen.RetornarListaRegistrosNfseFaturamentoZen(dataInicial, dataFinal, Movimentos.Entrada)
            ' An empty result stops the timer and loading before leaving, and the previous note
            ' list is kept.
            If listaDeRegistros Is Nothing OrElse Not listaDeRegistros.Any() Then
                MsgBox("Nenhum registro encontrado no período.", MsgBoxStyle.Information, My.Application.Info.Title)
                PararCronometro()
                Loading_Fim(False)
                Exit Sub
            End If

            _listaNfseImportacao.Clear()
            For Each registro In listaDeRegistros
                ' CnpjTomador is stored in the registration data and, after LimparCnpj, also used
                ' for the supplier lookup. NomeCliente is shown until a supplier is found.
                Dim nota As New Entrada.NfseImportacao With {
                    .Id = registro.Id, .IdNaGrid = registro.IdNaGrid, .Codigo = registro.Codigo, .ChaveNfse = registro.ChaveNfse,
                    .BoolCnpj = registro.BoolCnpj, .NomeFornecedor = registro.NomeCliente,
                    .DadosCadastrarFornecedor = New Entrada.DadosCadastrarParte With {.Cnpj = registro.CnpjTomador}}
                Dim fornecedor As Recordset = ObterFornecedorPorCnpj(LimparCnpj(registro.CnpjTomador))
                If Not fornecedor.EOF Then
                    nota.CodigoFornecedor = CInt(fornecedor.Fields("CD_ENTIDADE").Value)
                    nota.NomeFornecedor = Convert.ToString(fornecedor.Fields("DS_ENTIDADE").Value)
                End If
                fornecedor.Close()
                _listaNfseImportacao.Add(nota)
            Next

            AtualizarGridNfse()
            Loading_Fim(False)
        Catch ex As Exception
            Loading_Fim(False)
            PararCronometro()
            ' An error whose message contains this text is shown as information; every other error
            ' goes to TratarErro.
            If ex.Message.Contains("Não foi encontrado registros.") Then
                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
            End If
        End Try
    End Sub

#End Region

#Region "Serviços"

    ''' <summary>
    ''' Registers the selected item as a service (subgroup, unit and service type of the screen),
    ''' links it to the note's supplier, reloads the items and resets the registration fields.
    ''' </summary>
    Private Sub ExecutarCadastroESincronizacaoServico()
        Try
            ' Both a selected item and a current note are needed, because the new service's
            ' supplier link reads from both grids.
            If dgvNfseItens.SelectedRows.Count = 0 OrElse dgvNfse.CurrentRow Is Nothing Then Exit Sub
            ' The user is asked to confirm before the registration fields are checked.
            If MsgBox("Confirma o Cadastro do Serviço?", vbYesNo + vbQuestion + vbDefaultButton1, My.Application.Info.Title) = vbNo Then Exit Sub
            If Not ValidarCamposCadastroServico() Then Exit Sub

            ' The code from Busca_MaxItem is used for the material row, its MD5 record and the
            ' supplier link below.
            Dim novoCodigoServico As Integer = CInt(Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", ""))
            InserirNovoMaterial(novoCodigoServico)
            GravarMD5("CD_MATERIAL = " & novoCodigoServico, "TBL_MATERIAIS", "")

            Dim codigoFornecedor As Object = dgvNfse.CurrentRow.Cells("CodigoFornecedor").Value
            Dim codigoServicoArquivo As String = Convert.ToString(dgvNfseItens.SelectedRows(0).Cells("CodigoServicoArquivo").Value)
            ' The link is made only when the note has a numeric supplier and that supplier's code
            ' is not linked yet. Otherwise the service is created without a link.
            If IsNumeric(codigoFornecedor) AndAlso Not ServicoJaVinculado(codigoServicoArquivo, CInt(codigoFornecedor)) Then
                InserirVinculoMaterialFornecedor(novoCodigoServico, CInt(codigoFornecedor), CInt(Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & novoCodigoServico)), codigoServicoArquivo)
            End If
            MsgBox("Serviço Cadastrado com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)

            ' Passing "" reloads the items of all notes, so the new link shows as the item's
            ' system service.
            PesquisarDadosItensImportar("")
            ajustarCampos()
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the current note's items in the similar-services screen and brings back the services the
    ''' user links there.
    ''' </summary>
    Private Sub VincularServicosSemelhantes()
        Try
            If dgvNfseItens.RowCount <= 0 OrElse dgvNfse.CurrentRow Is Nothing Then Exit Sub
            Dim codigoFornecedor As Object = dgvNfse.CurrentRow.Cells("CodigoFornecedor").Value
            If Not IsNumeric(codigoFornecedor) Then
                MsgBox("Cadastre o Fornecedor da Nota antes de Vincular os Serviços.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Dim chaveNota As String = Convert.ToString(dgvNfse.CurrentRow.Cells("ChaveNfse").Value)

            ' The user's temporary rows are cleared before this note's header and items are
            ' written, so the similar-services screen sees only this note.
            LimparTabelasTemporarias()
            InserirHeaderTabelaTemporaria(CInt(codigoFornecedor), chaveNota)
            ' Filtering by chaveNota leaves only this note's items in _listaNfseImportacaoItens,
            ' which the read-back loop below walks.
            PesquisarDadosItensImportar(chaveNota)
            PopularTabelaTemporariaItens(CInt(codigoFornecedor))

            frm_Importar_NFe_Produtos_Semelhantes.ativaServico = True
            Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "Importar Serviços Semelhantes", False, False)

            For Each item In _listaNfseImportacaoItens
                ' The link chosen in the similar-services screen is read back by item Codigo and
                ' user. A non-numeric value (no link) blanks the item's service code.
                Dim vinculado As Object = Busca_Valor_Parametros("SELECT CD_MATERIAL_VINCULADO FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE CD_ID = ? AND CD_USUARIO = ?", CLng(item.Codigo), CLng(Codigo_Usuario))
                item.CodigoServicoSistema = If(IsNumeric(vinculado), Convert.ToString(vinculado), "")
            Next
            AtualizarGridItens()
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

#End Region

#Region "Financeiro"

    ''' <summary>
    ''' The payables of the imported entries: installments by the payment form's intervals (one, due
    ''' on the entry date, without intervals), the retention taken from the first one when the
    ''' payment form says so, a payable title with those installments, and the cost split when the
    ''' screen gives a cost centre. An entry whose title exists is left as it is.
    ''' </summary>
    Private Sub GerarFinanceiroParaNotasImportadas(ByVal listaCodigosLancamento As List(Of Integer), ByVal dadosImportacao As Entrada.DadosImportacaoNfse)
        Dim configCompras = New Mivorio.Empresarial.Negocios.Compras.CompraConfiguracaoServico(_contexto, CInt(Variaveis.Codigo_Usuario), CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Empresa)).BuscarConfiguracaoCompras()
        Dim formaPagamento As String = CStr(dadosImportacao.CodigoFormaPagamento)

        For Each codigoLancamento In listaCodigosLancamento
            Try
                ' Entries that already have a payable title are skipped, so running again after a
                ' failure only processes what is missing.
                If TituloAPagarJaGerado(codigoLancamento) Then Continue For

                frm_Principal.st_Status.Text = $"Aguarde... Gerando financeiro para a nota {codigoLancamento}."
                Application.DoEvents()

                Dim parcelas As Recordset = ObterParcelasNotaFiscalEntrada(codigoLancamento)
                Dim possuiParcelas As Boolean = parcelas.RecordCount > 0
                parcelas.Close()

                If Not possuiParcelas Then
                    ' Val turns a non-numeric total into 0. The retention is subtracted from the
                    ' total before the split, so it reduces the sum of all installments.
                    Dim valorTotal As Double = CDbl(Val(Busca_Valor_Parametros("SELECT VL_TOTAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?", CLng(codigoLancamento)))) -
                                               ObterValorRetencaoParaParcela(codigoLancamento, formaPagamento, configCompras)
                    Dim dataEntrada As Date = CDate(Busca_Valor_Parametros("SELECT DT_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?", CLng(codigoLancamento)))

                    Dim dias As New List(Of Integer)
                    Dim rsDias As Recordset = ObterDiasFormaPagamento(formaPagamento)
                    Do While Not rsDias.EOF
                        dias.Add(CInt(Val(rsDias.Fields("NR_DIAS").Value)))
                        rsDias.MoveNext()
                    Loop
                    rsDias.Close()
                    ' Without intervals there is a single installment due on the entry date.
                    If dias.Count = 0 Then dias.Add(0)

                    ' Example: 100.00 with intervals [30, 60, 90] gives 33.33 and 33.33, and the
                    ' last installment takes 100 - 66.66 = 33.34. They fall due at entry date +30,
                    ' +60 and +90.
                    Dim valorParcela As Double = Math.Round(valorTotal / dias.Count, 2)
                    For i As Integer = 0 To dias.Count - 1
                        ' The last installment absorbs the rounding, so the installments always
                        ' add up to valorTotal.
                        Dim valor As Double = If(i = dias.Count - 1, valorTotal - valorParcela * (dias.Count - 1), valorParcela)
                        InserirParcelaNotaEntrada(codigoLancamento, i + 1, dataEntrada.AddDays(dias(i)), valor)
                    Next
                End If

                ' Title data comes from the view for this entry. The three parameters before the
                ' entry code are the data origin and the current user, twice.
                Executar_Consulta("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR (CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS, " &
                                  "CD_USUARIO, CD_USUARIOAT, CD_PORTADOR, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, DS_ESPECIE) " &
                                  "SELECT CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO_CP_AUTOMATICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA, ?, ?, ?, CD_PORTADOR, DT_EMISSAO, DT_ENTRADA, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL, DS_ESPECIE " &
                                  "FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?",
                                  CLng(ORIGEM_DADOS_COMPRA), CLng(Variaveis.Codigo_Usuario), CLng(Variaveis.Codigo_Usuario), CLng(codigoLancamento))

                ' Installments are copied only when the title was found after the insert.
                ' Otherwise the title stays without installments.
                Dim idTitulo As Long = ObterIdTituloAPagarGerado(codigoLancamento)
                If idTitulo > 0 Then
                    parcelas = ObterParcelasNotaFiscalEntrada(codigoLancamento)
                    Do While Not parcelas.EOF
                        InserirParcelaTituloAPagar(idTitulo, parcelas)
                        parcelas.MoveNext()
                    Loop
                    parcelas.Close()
                End If

                ' The cost split runs only when the cost-centre panel is visible and the centre is
                ' numeric. A blank account or work is passed as 0.
                If pnlCentrodeCusto.Visible AndAlso IsNumeric(txtCentroCusto.Text) Then
                    Procedures.Gera_Desdobramento_Custos_Automatico(2, codigoLancamento, If(IsNumeric(txtContaGerencial.Text), CInt(txtContaGerencial.Text), 0), CInt(txtCentroCusto.Text), If(IsNumeric(txtObra.Text), CInt(txtObra.Text), 0))
                End If
            Catch ex As Exception
                TratarErro(ex, $"{System.Reflection.MethodBase.GetCurrentMethod().Name} - Nota: {codigoLancamento}")
                frm_Principal.st_Status.Text = "Falha na geração do financeiro."
                ' The first failure ends the whole run: later entries get no payables, and the
                ' success status is not shown.
                Exit Sub
            End Try
        Next

        frm_Principal.st_Status.Text = "Pronto. Títulos Gerados com Sucesso."
    End Sub

#End Region

End Class
