' Saves one invoice line item from this form into TBL_NOTAS_FATURAMENTO_ITENS through the shared
' ADODB recordset TbNotaFaturamentoItens, then refreshes everything that depends on that item.
' GravarItem first runs stock, sales-rule, required-field, discount, date-window and lot checks;
' any failure exits before anything is written. The field _codigoItem decides the path: a value
' above zero reopens and edits that item, while zero or less adds a new row. After Update it runs
' stored procedures for the invoice totals and volumes, records MD5 values, recalculates FCP,
' reform and observation data, and resets _codigoItem to 0 so the next call inserts. The Finally
' block reports the outcome to the conference screen, except during automatic lot saving.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.DBO.Models
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Ferramentas.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.Configuracoes
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports Mivorio.Empresarial.Negocios.Vendas.Partial
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.Fiscal.Impostos
Imports Mivorio.Empresarial.Repositorio.Partial
Imports Mivorio.Empresarial.Repositorio.Fcp
Imports Mivorio.Empresarial.Entities.Fcp
Imports Mivorio.Empresarial.Entities.Financeiro
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When gravacaoAutomaticaLote is True, the duplicate-item check and the conference screen are
    ''' skipped. grvItem becomes True only after the last step succeeds, and that value reaches
    ''' MostrarTelaConferencia.
    ''' </summary>
    Private Sub GravarItem(Comando As Byte, Optional gravacaoAutomaticaLote As Boolean = False)
        Dim grvItem As Boolean = False

        Try

            If Not ValidarLote(gravacaoAutomaticaLote) Then Return

            ' The tax fields written below (aliquotaIcms, aliquotaIcmsSubs, aliquotaIPI,
            ' reducaoIcms, margemSt and others) are not assigned anywhere else in this method, so
            ' this call runs before any validation that might use them.
            Get_Impostos(False)

            Formata_Campos()

            If IsNumeric(cme) And IsNumeric(txt_Produto.Text) Then
                ' A stock failure exits without an ErrorProvider mark. It sets _limiteLote and
                ' clears the observation text.
                If Not Funcoes.Verifica_Estoque_Material(cme, CLng(txt_Produto.Text), ed_Filial.Text, txt_NrQuantidade.Text, txt_Lote.Text, txt_Almoxarifado.Text, True) Then
                    _limiteLote = True
                    txt_OBS.Text = ""
                    Exit Sub
                End If
            End If

            If IsNumeric(cme) And IsNumeric(txt_Produto.Text) Then
                If Not Verifica_Regra_Venda(txt_Produto.Text, cme) Then Exit Sub
            End If

            If Not Zerar_Valores_Rateio(True) Then Exit Sub

            ' DoEvents lets the status text repaint before the longer checks block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Produto.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Almoxarifado.Text) AndAlso _configuracaoEmpresa.xUsaControleAlmoxarifado Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal_Item.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_PrDesconto.Text) > 100 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The edit-window check runs only when the parent form's emission date parses. It
            ' exits silently on refusal.
            If IsDate(frm_Notas_Faturamento.txt_DtEmissao.Text) Then
                If Not Procedures.Verifica_Dias_Alterar_Dados(Me, frm_Notas_Faturamento.txt_DtEmissao.Text) Then Exit Sub
            End If

            ' The service check applies only when the lot field is enabled and filled and the
            ' product uses lot control. The message returned by the service becomes the lot
            ' field's error text.
            If txt_Lote.Enabled And txt_Lote.Text <> "" Then
                If _loteServico.UsaControleLote(CInt(txt_Produto.Text)) Then
                    Dim msgErroLote As String = String.Empty
                    Dim retorno = _loteServico.VerificarLote(CInt(txt_Codigo.Text), CInt(txt_Produto.Text), CInt(txt_Lote.Text), msgErroLote, Nothing, False)
                    If Not retorno Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, msgErroLote, ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            ' This is a separate rule: under company-wide lot control, an enabled lot field must
            ' be numeric, even if the product check above did not run.
            If txt_Lote.Enabled Then
                If _configuracaoEmpresa.xUsaControleLotes Then
                    If Not IsNumeric(txt_Lote.Text) Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            If Not gravacaoAutomaticaLote Then
                ' The duplicate check runs only for manual saves, and its result is left on the
                ' ErrorProvider for the test below.
                Funcoes.Verifica_Permite_Item_Duplicado(_codigoItem, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)
            End If

            ' Any flagged control on the form stops the save. _camposSeremValidados records
            ' whether this pass left errors pending.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                _camposSeremValidados = True

                Exit Sub
            Else
                _camposSeremValidados = False
            End If

            ' Verifica % Máximo de Desconto permitido do Vendedor
            If Not X_Editou Then
                ' The seller's discount limit is checked only when X_Editou is False. The user
                ' limit on the next line is always checked.
                If Not Validar_Desconto_Vendedor() Then Exit Sub
            End If


            '' Versão 25.10 - Verifica % Máximo de Desconto Usuário
            If Not Validar_Desconto_Maximo_Saidas_Usuario() Then Exit Sub

            ' Verifica se Utiliza Ficha Técnica
            If Gerar_Produtos_Ficha_Tecnica_Faturar() Then
                ' When the technical-sheet routine returns True, it handles the product itself,
                ' and no item is written here.
                Exit Sub
            End If

            ' X_CONTROLADO is read from TBL_MATERIAIS. Controlled materials also have to pass a
            ' per-customer monthly sales limit that uses the parent form's customer and emission
            ' date.
            If CBool(Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_CONTROLADO", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text))) Then
                If Not Funcoes.Limite_Venda_Mes(frm_Notas_Faturamento.txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, frm_Notas_Faturamento.txt_DtEmissao.Text) Then Exit Sub
            End If

            ' The current comissao is passed in and replaced by the returned value. BuscarComissao
            ' runs again just before the recordset is opened.
            comissao = Funcoes.Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, comissao, False)
            If Not X_Produto_Promocao Then
                ' The minimum sale value is enforced only for non-promotional items, the same
                ' condition that later gates Get_Margem_Minima.
                If Not Get_Valor_Minimo_Venda(True) Then Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Dim Select_SQL As String = ""

            BuscarComissao()

            ' State 0 means the recordset is closed. A query on CD_LANCAMENTO = 0 opens a target
            ' used only for AddNew. When an item code is known and the recordset is already open,
            ' it is reopened on that exact row with a pessimistic lock so the row is edited in
            ' place.
            If TbNotaFaturamentoItens.State = 0 Then

                Select_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = 0)"
                TbNotaFaturamentoItens.Open(Select_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Select_SQL = String.Empty

            ElseIf _codigoItem > 0 Then

                TbNotaFaturamentoItens.Close()

                Select_SQL = String.Format("SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = {0}) AND CD_ITEM = {1}", CLng(txt_Codigo.Text), _codigoItem)

                TbNotaFaturamentoItens.Open(Select_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Select_SQL = String.Empty

            Else

                TbNotaFaturamentoItens.Close()

                Select_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE  (CD_LANCAMENTO = 0)"
                TbNotaFaturamentoItens.Open(Select_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Select_SQL = String.Empty
            End If

            If _codigoItem <= 0 Then
                ' Only new rows get CD_USUARIO and a CD_ITEM computed by Busca_MaxItem over the
                ' items of this invoice. Edits keep both values.
                TbNotaFaturamentoItens.AddNew()
                TbNotaFaturamentoItens.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                _codigoItem = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & CLng(txt_Codigo.Text))
            End If

            ' The fields from here down are written on both insert and update, so an edit
            ' overwrites every stored value with the form's current contents.
            TbNotaFaturamentoItens.Fields("CD_LANCAMENTO").Value = txt_Codigo.Text
            TbNotaFaturamentoItens.Fields("CD_ITEM").Value = _codigoItem
            TbNotaFaturamentoItens.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
            TbNotaFaturamentoItens.Fields("CD_MATERIAL").Value = txt_Produto.Text
            TbNotaFaturamentoItens.Fields("DS_MATERIAL").Value = lblMaterial.Text
            TbNotaFaturamentoItens.Fields("CD_CME").Value = cme
            TbNotaFaturamentoItens.Fields("DS_CME").Value = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_CME FROM TBL_CME  WHERE CD_CME = {0}", cme))
            TbNotaFaturamentoItens.Fields("DS_UNIDADE").Value = abreviatura
            TbNotaFaturamentoItens.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text

            TbNotaFaturamentoItens.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
            ' The delivered quantity starts out equal to the invoiced quantity.
            TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = CDbl(txt_NrQuantidade.Text)

            TbNotaFaturamentoItens.Fields("VL_UNITARIO_ST").Value = valorUnitarioSt

            ' With no exchange rate (0 or less), the currency price equals the local price.
            ' Otherwise it is price divided by the rate, formatted to two decimals with any comma
            ' turned into a dot. For example, 50 at a rate of 5 is stored as "10.00".
            TbNotaFaturamentoItens.Fields("VL_UNITARIO_MOEDA").Value = If(Funcoes.ToDecimal(txt_VlCotacao.Text, 0) <= 0, CDbl(txt_VlUnitario.Text), Format(CDbl(txt_VlUnitario.Text) / Convert.ToDouble(Funcoes.ToDecimal(txt_VlCotacao.Text, 0)), "0.00").Replace(",", "."))

            TbNotaFaturamentoItens.Fields("AL_ICMS").Value = aliquotaIcms
            TbNotaFaturamentoItens.Fields("AL_ICMS_SUBST").Value = aliquotaIcmsSubs
            TbNotaFaturamentoItens.Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
            TbNotaFaturamentoItens.Fields("X_SIMPLES_REMESSA_ENTREGA_FUTURA").Value = X_Simples_Remessa_Entrega_Futura
            TbNotaFaturamentoItens.Fields("VL_TOTAL").Value = CDbl(ed_VlTotal_Item.Text)
            TbNotaFaturamentoItens.Fields("VL_TOTAL_MOEDA").Value = If(Funcoes.ToDecimal(txt_VlCotacao.Text, 0) <= 0, CDbl(ed_VlTotal_Item.Text), Format(CDbl(ed_VlTotal_Item.Text) / Convert.ToDouble(Funcoes.ToDecimal(txt_VlCotacao.Text, 0)), "0.00").Replace(",", "."))

            TbNotaFaturamentoItens.Fields("AL_IPI").Value = aliquotaIPI
            TbNotaFaturamentoItens.Fields("PR_REDUCAO").Value = reducaoIcms
            TbNotaFaturamentoItens.Fields("PR_REDUCAO_ST").Value = reducaoIcmsSt
            TbNotaFaturamentoItens.Fields("PR_COMISSAO").Value = comissao
            TbNotaFaturamentoItens.Fields("AL_MARGEM_SUBST").Value = margemSt
            TbNotaFaturamentoItens.Fields("VL_DESCONTO_ITEM").Value = CDbl(txt_VlDesconto_Item.Text)
            TbNotaFaturamentoItens.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
            TbNotaFaturamentoItens.Fields("AL_PIS").Value = CDbl(Al_PIS)
            TbNotaFaturamentoItens.Fields("AL_COFINS").Value = CDbl(Al_COFINS)

            ' The item is marked as checked, with the full quantity, only while a conference form
            ' instance exists.
            If Not _frmConferenciaProdutosNotaFiscal Is Nothing Then
                TbNotaFaturamentoItens.Fields("X_CONFERIDO").Value = True
                TbNotaFaturamentoItens.Fields("NR_QUANTIDADE_CONFERIDA").Value = CDbl(txt_NrQuantidade.Text)
            End If

            If IsNumeric(Variaveis.Cod_Usuario_Autorizou_Desconto) Then TbNotaFaturamentoItens.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Variaveis.Cod_Usuario_Autorizou_Desconto
            ' Optional references such as lot, warehouse, price table and NF-e note are stored as
            ' DBNull when they are blank or not numeric, instead of as empty text.
            If IsNumeric(txt_Lote.Text) Then TbNotaFaturamentoItens.Fields("CD_LOTE").Value = txt_Lote.Text Else TbNotaFaturamentoItens.Fields("CD_LOTE").Value = DBNull.Value
            TbNotaFaturamentoItens.Fields("CD_ALMOXARIFADO").Value = If(txt_Almoxarifado.Text <> "", txt_Almoxarifado.Text, DBNull.Value) 'txt_Almoxarifado.Text Senão DBNULL

            If IsNumeric(lbl_Tabela_Preco.Text) Then TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text Else TbNotaFaturamentoItens.Fields("CD_TABELA_PRECO").Value = DBNull.Value 'lbl_Tabela_preco.Text Senão DBNull
            If Trim(txt_OBS.Text) <> "" Then TbNotaFaturamentoItens.Fields("DS_INFO_ADICIONAL_NFE").Value = txt_OBS.Text.Trim Else TbNotaFaturamentoItens.Fields("DS_INFO_ADICIONAL_NFE").Value = DBNull.Value
            If Not X_Produto_Promocao Then TbNotaFaturamentoItens.Fields("X_PROMOCAO").Value = 0 Else TbNotaFaturamentoItens.Fields("X_PROMOCAO").Value = 1

            ' An empty Promocao is created so the three reads below cannot fail on Nothing. Each
            ' value is stored only if it parses as a number or a date, and otherwise as DBNull.
            If Me.Promocao Is Nothing Then Me.Promocao = New Promocao

            TbNotaFaturamentoItens.Fields("CD_NOME_PROMOCAO").Value = If(IsNumeric(Me.Promocao.CodigoPromocao), Me.Promocao.CodigoPromocao, DBNull.Value)

            TbNotaFaturamentoItens.Fields("DT_INICIO_PROMOCAO").Value = If(IsDate(Me.Promocao.DataInicio), Me.Promocao.DataInicio, DBNull.Value)
            TbNotaFaturamentoItens.Fields("DT_FIM_PROMOCAO").Value = If(IsDate(Me.Promocao.DataFim), Me.Promocao.DataFim, DBNull.Value)

            ' The update timestamp comes from the database server, not from the local clock.
            TbNotaFaturamentoItens.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

            ''Versão 24.02 - Carrega Código do Material Fornecedor nos itens

            TbNotaFaturamentoItens.Fields("NR_ITEM_ORDEM_COMPRA").Value = Funcoes.BuscarMaterialFornecedor(CInt(txt_Cliente.Text), CInt(txt_Produto.Text))

            TbNotaFaturamentoItens.Fields("AL_IMPOSTO_SELETIVO").Value = PercentualImpostoSeletivo

            'V25.11 - Atualização dados de Classificação Tributária nos itens das Notas Fiscais
            Dim cmeNatureza = cme
            ' When no operation code (cme) is set, the nature is looked up from the customer,
            ' branch and product before the tax classification is resolved.
            If String.IsNullOrWhiteSpace(cmeNatureza) Then
                cmeNatureza = _reformaTributariaServico.BuscarNatureza(txt_Cliente.Text, Variaveis.Codigo_Filial, txt_Produto.Text)
            End If

            Dim classificacao As Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(cmeNatureza)

            ' The IBS/CBS codes are written only when a classification is found. Otherwise these
            ' columns keep whatever values they had.
            If classificacao IsNot Nothing Then
                TbNotaFaturamentoItens.Fields("CD_CST_IBS_CBS").Value = classificacao.CodigoCstIbsCbs
                TbNotaFaturamentoItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacao.CodigoClassificacaoTributaria
            End If

            ' Update commits the row. Everything after this point works on the stored item
            ' identified by invoice code and _codigoItem, so it has to stay after this call.
            TbNotaFaturamentoItens.Update()

            Funcoes.Regra_Calculo_Impostos(Me, txt_Codigo.Text, _codigoItem, 1)

            ' The stored procedures recompute the invoice header totals and volumes from the
            ' committed items, so they run after the item tax rule has been applied.
            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO" & " " & CLng(txt_Codigo.Text))
            ConexaoBd.CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_FATURAMENTO" & " " & CLng(txt_Codigo.Text) & ", " & Variaveis.Codigo_Empresa)

            Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CLng(txt_Codigo.Text)), "TBL_NOTAS_FATURAMENTO")
            Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CLng(txt_Codigo.Text)), "TBL_NOTAS_FATURAMENTO_ITENS")

            ValidarDescontoQuantidadeItem(X_Desconto_Quantidade)

            _fcpServico.CalcularImpostosFcpFcpSt(CInt(txt_Codigo.Text), _codigoItem, CInt(txt_Produto.Text), cme, CInt(txt_Cliente.Text))

            ' When X_Gravar_Produto_Lote is False, the item is published in Codigo_Pesquisado and
            ' the grid is relocated to it.
            If Not Variaveis.X_Gravar_Produto_Lote Then
                If _codigoItem <= 0 Then
                    _codigoItem = TbNotaFaturamentoItens.Fields("CD_ID").Value

                    Variaveis.Codigo_Pesquisado = _codigoItem

                    LocalizarItens(_codigoItem)
                Else
                    Variaveis.Codigo_Pesquisado = _codigoItem
                    LocalizarItens(_codigoItem)
                End If
            End If

            Funcoes.Get_Regra_OBS_NF_Item(txt_Codigo.Text, _codigoItem, txt_OBS.Text.Trim, 1)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Procedures.Lei_Transparencia_Itens(Me, txt_OBS.Text, txt_Codigo.Text, _codigoItem)
            If Not (X_Produto_Promocao) Then
                ' A failed minimum-margin check exits here, but the item and totals are already
                ' saved, and grvItem stays False.
                If Not Get_Margem_Minima() Then Exit Sub
            End If


            If IsNumeric(txt_Vendedor.Text) Then
                Comissao_Vendedor_Agrupado()
            End If

            ' The tax reform calculation runs against the saved item row, using the same cme as
            ' the rest of the method, not cmeNatureza.
            _reformaTributariaServico.CalcularImpostos("TBL_NOTAS_FATURAMENTO_ITENS", txt_Codigo.Text, txt_Cliente.Text, txt_Produto.Text, _codigoItem, cme)

            If Trim(Ds_OBS_Grade_Tributaria) <> "" Then

                If Trim(frm_Notas_Faturamento.txt_OBS.Text) = "" Then
                    ' The tax grid note replaces an empty header observation and is otherwise
                    ' appended after a space. Single quotes are doubled for the SQL literal, so
                    ' O'B becomes O''B.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = '" & Trim(Ds_OBS_Grade_Tributaria.Trim).Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & CLng(txt_Codigo.Text))
                Else
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Trim(Ds_OBS_Grade_Tributaria.Trim).Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & CLng(txt_Codigo.Text))
                End If

                Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO")
            End If

            ' Resetting the item code makes the next save an insert unless an item is selected for
            ' editing again.
            _codigoItem = 0

            _percentualDescontoReal = 0

            ' The grid is enabled again once the save has finished.
            dgv_Detalhamento.Enabled = True

            _notaVendaServico.ValidarDescontoQuantidadeSubGrupo(lbl_Cod.Text, txt_Produto.Text)
            grvItem = True
        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (State 1) and positioned
            ' on a record, and the error is not the stock-unavailable message. Other failures are
            ' still reported through Trata_Erros.
            If Not ex.Message.Contains("Quantidade Solicitada Indisponível") AndAlso TbNotaFaturamentoItens.State = 1 AndAlso Not TbNotaFaturamentoItens.BOF AndAlso Not TbNotaFaturamentoItens.EOF Then
                TbNotaFaturamentoItens.CancelUpdate()
            End If
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' This runs on success, validation exit and exception alike. The conference screen
            ' receives grvItem, except during automatic lot saving.
            If Not gravacaoAutomaticaLote Then
                MostrarTelaConferencia(grvItem)
            End If
        End Try

    End Sub

End Class
