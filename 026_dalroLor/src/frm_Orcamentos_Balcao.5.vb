' Validates and saves a quote header entered on this form, then reprices its items and refreshes
' everything derived from the saved row. The form fields go through a series of checks: required
' codes and dates, discount limits, credit, blocked or inactive clients, and authorizations. Most
' failures only mark a control, and one gate later stops the save if any mark remains; a few
' checks abort at once. The header is written through the shared ADODB recordset TbCabecalho,
' which inserts a row when lbl_Cod holds no number and updates that row when it does. After the
' write, items are repriced if the price table or payment form changed, and taxes, freight, FCP,
' totals, payments and the stored hash are recomputed in order before the grid is reloaded.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Constantes.NotaFacil
Imports Mivorio.Empresarial.Service

Partial Public Class frm_Orcamentos_Balcao
    Inherits Form


    ''' <summary>
    ''' Either the whole sequence runs, or it stops early at a failed check or an exception, which
    ''' ends in the Catch. The Comando argument is not read anywhere in the body.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' Nothing is done while the save button is disabled, so every caller obeys the same
            ' enabled state as the button.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' Queues a Tab keystroke so focus leaves the field being edited and its own leave
            ' handling can run. The keystroke is processed by the DoEvents call below, before any
            ' field value is read.
            SendKeys.Send("{TAB}")

            ' Formata_Campos runs before the checks, because several of them read field text as
            ' numbers (discounts, totals, weights).
            Formata_Campos()

            ' Set to True further down only when a quote that already exists gets a different
            ' quote type. It is read after the save to trigger RecalcularFreteTipoOrcamento.
            Dim X_Recalcular_Frete_Tipo_Orcamento As Boolean = False

            ' Quote type stored in the database before this save, or 0 for a new quote or when no
            ' row is found.
            Dim CdTipoOrcamentoAnterior As Integer


            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Repaints the status bar and processes the queued Tab before validation starts.
            System.Windows.Forms.Application.DoEvents()

            ''''''''''''''''''''''''''''''''' CASOS ESPECIAIS '''''''''''''''''''''''''''''''''
            If Not IsNumeric(txt_Cliente.Text) Then
                ' Each failed check marks its control through Provider_Erro instead of exiting.
                ' All marks are tested together by Verifica_ErrorProvider, so the user sees every
                ' problem at once.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.")
            End If

            ' A numeric client code alone is not enough; the typed client name is also required,
            ' and its error mark is placed on the client code field.
            If String.IsNullOrWhiteSpace(txtNomeClienteTemp.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "O Nome do Cliente é Obrigatório.")
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.")
            End If

            If Not IsNumeric(ed_Status.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.")
            End If

            If Not IsDate(txt_DtEmissao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.")
            End If

            If Not IsDate(txt_DtEntrega.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "Data de Entrada é Obrigatório.")
            End If

            ' A value above 100, such as 150, is marked; exactly 100 passes.
            If txt_PrDesconto.Text > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.")
            End If

            ' The per-item authorization checks for payment form and portfolio run only when the
            ' grid has at least one item.
            If dgv_Detalhamento.RowCount > 0 Then
                Verificar_Itens_Autorizados_Fr_Pgto()
                Verificar_Itens_Autorizados_Carteira()
            End If

            ' The payment form must be linked to the chosen portfolio. When it is not, the payment
            ' form field is marked.
            If Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento Não Vinculado à Carteira")
            End If

            If IsDate(txt_DtEmissao.Text) Then
                ' The emission date decides whether this record may still be changed. A False
                ' result aborts immediately, without showing the other marks collected so far.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            ' Both dates must parse before they are compared. Equal dates pass, and only a due
            ' date earlier than the emission date is marked.
            If IsDate(txt_DtEmissao.Text) And IsDate(txt_DtVencimento.Text) Then
                If CDate(txt_DtEmissao.Text) > CDate(txt_DtVencimento.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento não pode ser Menor que a Data de Emissão.")
                End If
            End If

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                System.Windows.Forms.Application.DoEvents()
                ' Only shows a warning. A client that requires a purchase order number but has
                ' none entered does not block the save.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text)) AndAlso Trim(txt_NrOrdemCompra.Text) = "" Then
                    MsgBox("Cliente exige Número de Ordem de Compra, antes de gerar Nota Fiscal deve ser informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If

            ' The due date becomes mandatory only when X_Validar_Vencimento is set; otherwise an
            ' empty due date is stored as NULL.
            If X_Validar_Vencimento Then
                If Not IsDate(txt_DtVencimento.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.")
                End If
            End If

            ' The per-user limit is checked only when it is positive. Example: with a limit of 10
            ' and a discount of 12, the user is asked; Yes opens frm_Autoriza_Credito, whose
            ' result comes back in X_Autorizou_Credito. A granted authorization clears the mark
            ' with an empty message, and No marks the field.
            If Pr_Maximo_Desconto_Usuario > 0 Then
                If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                    If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' frm_Chamou tells the authorization form which check called it, so the
                        ' same form can serve the maximum-discount case and the overdue-sale case
                        ' further down.
                        frm_Chamou = Me.Name & "_Desconto_Maximo_Cabecalho"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.")
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "")
                        End If
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.")
                    End If
                End If
            End If

            'SE EXIGE CÓDIGO DA SITUAÇÃO
            If X_Obrigar_Situacao Then
                ' The situation code is required only when X_Obrigar_Situacao is set.
                If Not IsNumeric(txt_Status_Situacao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código da Situação é Obrigatório.")
                End If
            End If

            ' The discount value is compared with the total only when the total is positive, so a
            ' quote with no value yet skips this check.
            If ed_VlTotalNF.Text > 0 Then
                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotalNF.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.")
                End If
            End If

            'GERAR CODIGO E NOME DO CLIENTE NA OBSERVAÇÃO DA NATA FISCAL
            If X_Gerar_Codigo_Nome_Obs_NF AndAlso IsNumeric(txt_Cliente.Text) AndAlso txt_OBS.Text.IndexOf("Cliente: " & txt_Cliente.Text & " - ") < 0 Then

                ' The note is added only when the marker "Cliente: <code> - " is not already in
                ' the observation text, so saving again does not repeat it. Example: client 15
                ' with an empty observation gives "Cliente: 15 - <name>". An existing "Entregar
                ' cedo" becomes "Entregar cedo Cliente: 15 - <name>".
                Dim NomeCliente As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENTIDADE", "SEL_CLIENTES", $"CD_ENTIDADE = {txt_Cliente.Text}")

                If Trim(txt_OBS.Text) = "" Then
                    txt_OBS.Text = "Cliente: " & txt_Cliente.Text & " - " & NomeCliente
                Else
                    txt_OBS.Text = txt_OBS.Text & " " & "Cliente: " & txt_Cliente.Text & " - " & NomeCliente
                End If

            End If

            ' Clears any marks left on the item entry fields, so errors from item editing cannot
            ' block the header save at the error gate.
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "")
            Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal, "")

            '************ VERIFICA SE CLIENTE ESTA BLOQUEADO PARA LANCAMENTO. SE TIVER VENDA VENCIDA.
            If X_Bloquear_Lcto_Dias_Venda_Vencido Then
                ' Output of Bloqueia_Ultima_Venda_Entidade. It decides the outcome when that call
                ' returns False.
                Dim X_Continua As Boolean = False

                ' A True result means the client has an overdue sale. An authorization can
                ' override it, and without one the save aborts. A False result with X_Continua
                ' False aborts directly, with no chance to authorize.
                If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, X_Continua) Then
                    frm_Chamou = Me.Name & "_Compra_Vencida"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Not X_Autorizou_Credito Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.")
                        Exit Sub
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "")
                    End If
                ElseIf Not X_Continua Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.")
                    Exit Sub
                End If
            End If
            '************ VERIFICA SE CLIENTE ESTA BLOQUEADO PARA LANCAMENTO. VENCIDO.

            '************ Exibir Histório Titulos em Aberto da Entidade
            If X_Exibir_Pendecia_Financeira_Orcamentos AndAlso IsNumeric(txt_Cliente.Text) Then
                ' Lists the client's receivables with a positive balance, ordered by due date, for
                ' information. It does not stop the save by itself.
                Call Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
            End If

            '************ VERIFICAR LIMITE DE CREDITO DO CLIENTE E CONTROLE DE INADIMPLENTE.
            If Not ValidarCredito() Then
                Exit Sub
            End If

            ' Promotion discount check on the quote's discount value. A False result aborts the
            ' save.
            If Verifica_Desconto_Promocao(lbl_Cod.Text, 0, txt_VlDesconto) = False Then
                Exit Sub
            End If

            ' When controlarLiberacaoDesconto is off, the salesperson's discount limit is enforced
            ' here. When it is on, this check is skipped and the discount authorizer is cleared on
            ' the header and the items instead.
            If controlarLiberacaoDesconto = False Then

                ' Desativado pelos motivos....
                ' * Solicitação de liberação do desconto
                ' * Calcular Desconto de Custo Financeiro será feito o lançamento do desconto e os valores serão corrigidos. 
                ' Ao passar uma caso de usuario digitar um valor maior que o permitido
                ' o sistema Mivorio zera o valor, mas, o usuario pode passar uma legenda falando que 
                ' preciso de liberação gerente e ficar ok.
                ' Neste caso não será zerado não vai diminuir para ele não ficar esse jogo. 
                ' Pegando a diferença do custo fnanceiro.
                ' Pode estar desconsiderando este valor

                If Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto, 0) = False Then
                    ' Exceeding the salesperson limit resets both discount fields to 0 and
                    ' reformats them, then aborts. The user has to save again with the reduced
                    ' discount.
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    Formata_Campos()
                    Exit Sub
                End If
            End If

            '************ CASO CADASICO
            If IsNumeric(lbl_Cod.Text) Then
                ' Runs only for a quote that already exists, passing the header recordset, which
                ' still holds the stored row at this point.
                Verifica_Entidade_Lancamento(TbCabecalho, "CD_ENTIDADE", txt_Cliente, Me)
            End If

            ' Checks the client against the buying person shown in lbl_Pessoa_Compradora. Refusal
            ' aborts the save.
            If Not Get_Entidade_Autorizada(Me, txt_Cliente.Text, lbl_Pessoa_Compradora.Text) Then
                Exit Sub
            End If

            ' The quote type is mandatory only under X_Obrigatorio_Informar_Tipo_Orcamento.
            ' Otherwise its mark is cleared and NULL is stored.
            If Not IsNumeric(txt_Tipo_Orcamento.Text) Then
                If X_Obrigatorio_Informar_Tipo_Orcamento Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "Código do Tipo Orçamento é Obrigatório.")
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "")
                End If
            End If

            If X_Obrigar_Indicador_Venda Then
                If Not IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Código do Vendedor Indicador é Obrigatório.")
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "")
                End If
            End If

            ' ClienteAtivo is computed elsewhere on the form. An inactive client is only marked
            ' here, and the gate below blocks the save.
            If Not ClienteAtivo Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.")
            End If

            ' Single gate for all marks set above. It shows a message, moves focus to the first
            ' marked control and stops before anything is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' For an existing quote with items, a price table or payment form that differs from
            ' the stored header triggers repricing and a reload of totals. The header discount is
            ' then set to 0, and that 0 is what gets written below. The comparison reads
            ' TbCabecalho before it is reopened, so it sees the previously loaded values.
            If IsNumeric(lbl_Cod.Text) Then
                If dgv_Detalhamento.RowCount > 0 Then
                    If X_Atualizar_Valores_Tabela_Preco Then
                        If IsNumeric(TbCabecalho.Fields("CD_TABELA_PRECO").Value) Then
                            If TbCabecalho.Fields("CD_TABELA_PRECO").Value <> txt_Tabela_Preco.Text OrElse
                               TbCabecalho.Fields("CD_FORMA_PAGAMENTO").Value <> txt_FrPagto.Text Then
                                Call Atualizar_Valores_Tabela_Preco(Me.Name, True, "")

                                Carrega_Totais_NF()

                                txt_VlDesconto.Text = 0
                                txt_PrDesconto.Text = 0
                            End If
                        End If
                    End If
                End If
            End If

            ''''''''''''''''''''''''''''''''' CASOS ESPECIAIS '''''''''''''''''''''''''''''''''

            If IsNumeric(lbl_Cod.Text) Then
                ' Reads the stored quote type. The default of 0 covers a missing row.
                CdTipoOrcamentoAnterior =
                    retornarValorConsulta(Of Integer)(
                    "SELECT CD_TIPO_ORCAMENTO FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text, CInt(0))
            Else
                CdTipoOrcamentoAnterior = 0
            End If

            ' Freight is recalculated only when a positive stored type differs from a numeric type
            ' on the form. New quotes never qualify.
            If CdTipoOrcamentoAnterior > 0 Then

                If IsNumeric(txt_Tipo_Orcamento.Text) AndAlso CdTipoOrcamentoAnterior <> CInt(txt_Tipo_Orcamento.Text) Then
                    X_Recalcular_Frete_Tipo_Orcamento = True
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia()

            ' CdTabelaAtual and CdPagtoAtual are captured before the header is updated, so the
            ' item loop can compare the old stored values with the form. They stay Nothing when
            ' txt_Codigo is not numeric.
            Dim CdTabelaAtual As Object = Nothing
            If IsNumeric(txt_Codigo.Text) Then
                CdTabelaAtual = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_TABELA_PRECO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & txt_Codigo.Text)
            End If

            Dim CdPagtoAtual As Object = Nothing
            If IsNumeric(txt_Codigo.Text) Then
                CdPagtoAtual = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & txt_Codigo.Text)
            End If

            Dim Sql As String = ""

            With TbCabecalho
                ' State 0 means the recordset is closed. The filter CD_ORCAMENTO = 0 opens an
                ' empty recordset with the full column layout, ready for AddNew.
                If .State = 0 Then
                    Sql = "SELECT CD_ORCAMENTO, CD_TABELA_PRECO, NR_ORDEM_COMPRA, DS_DESCONTO_CASCATA, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, " & _
                          "CD_ENTIDADE_AUTORIZADA, CD_USUARIO, CD_USUARIOAT, CD_TIPO_ORCAMENTO, " & _
                          "DS_ATENCAO, DT_VENCIMENTO, NR_TIPO_AUTORIZACAO_CREDITO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, " & _
                          "CD_ORCAMENTO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, " & _
                          "CD_ENTIDADE, CD_FRETE, DS_OBS, DS_IMPOSTOS, DS_VALIDADE, DT_ENTREGA, DT_EMISSAO, " & _
                          "DT_CADASTRO, DT_ATUALIZACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_FRETE, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, CD_TRANSPORTADOR, CD_STATUS_SITUACAO, CD_VENDEDOR_INDICADOR, CD_OBRA, X_IMPRIMIU_DAV, NR_QUANTIDADE, " & _
                          "NR_PESO_LIQUIDO, NR_PESO_BRUTO, NR_ITEM_ENDERECO_ENTREGA_NF, DS_ENTIDADE_DIGITADA, CD_USUARIO_AUTORIZOU_DESCONTO " & _
                          "FROM DBO.TBL_ORCAMENTOS " & _
                          "WHERE (CD_ORCAMENTO = 0)"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 1, TbCabecalho, Sql)
                    Sql = String.Empty
                Else
                    ' An open recordset is closed and reopened so it reflects the current database
                    ' row. A new quote gets the empty layout; an existing one gets its own row.
                    .Close()
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Sql = "SELECT CD_ORCAMENTO, CD_TABELA_PRECO, NR_ORDEM_COMPRA,  DS_DESCONTO_CASCATA, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, " & _
                              "CD_ENTIDADE_AUTORIZADA, CD_USUARIO, CD_USUARIOAT, CD_TIPO_ORCAMENTO, " & _
                              "DS_ATENCAO, DT_VENCIMENTO, NR_TIPO_AUTORIZACAO_CREDITO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, " & _
                              "CD_ORCAMENTO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, " & _
                              "CD_ENTIDADE, CD_FRETE, DS_OBS, DS_IMPOSTOS, DS_VALIDADE, DT_ENTREGA, DT_EMISSAO, " & _
                              "DT_CADASTRO, DT_ATUALIZACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_FRETE, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, CD_TRANSPORTADOR, CD_STATUS_SITUACAO, CD_VENDEDOR_INDICADOR, CD_OBRA, X_IMPRIMIU_DAV, NR_QUANTIDADE, " & _
                              "NR_PESO_LIQUIDO, NR_PESO_BRUTO, NR_ITEM_ENDERECO_ENTREGA_NF, DS_ENTIDADE_DIGITADA, CD_USUARIO_AUTORIZOU_DESCONTO " & _
                              "FROM DBO.TBL_ORCAMENTOS " & _
                              "WHERE (CD_ORCAMENTO = 0)"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 1, TbCabecalho, Sql)
                        Sql = String.Empty
                    Else
                        Sql = "SELECT CD_ORCAMENTO, CD_TABELA_PRECO, NR_ORDEM_COMPRA, DS_DESCONTO_CASCATA, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, " & _
                              "CD_ENTIDADE_AUTORIZADA, CD_USUARIO, CD_USUARIOAT, CD_TIPO_ORCAMENTO, " & _
                              "DS_ATENCAO, DT_VENCIMENTO, NR_TIPO_AUTORIZACAO_CREDITO, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, " & _
                              "CD_ORCAMENTO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, " & _
                              "CD_ENTIDADE, CD_FRETE, DS_OBS, DS_IMPOSTOS, DS_VALIDADE, DT_ENTREGA, DT_EMISSAO, " & _
                              "DT_CADASTRO, DT_ATUALIZACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_FRETE, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, CD_TRANSPORTADOR, CD_STATUS_SITUACAO, CD_VENDEDOR_INDICADOR, CD_OBRA, X_IMPRIMIU_DAV, NR_QUANTIDADE, " & _
                              "NR_PESO_LIQUIDO, NR_PESO_BRUTO, NR_ITEM_ENDERECO_ENTREGA_NF, DS_ENTIDADE_DIGITADA, CD_USUARIO_AUTORIZOU_DESCONTO " & _
                              "FROM DBO.TBL_ORCAMENTOS " & _
                              "WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 1, TbCabecalho, Sql)
                        Sql = String.Empty
                    End If
                End If

                ' Creation-only columns (creating user, company, branch, and data origin 0) are
                ' set once, on insert. Updates keep their original values.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                ' The remaining columns are written on both insert and update, with the current
                ' user recorded as the one who last changed the row.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = txt_Cliente.Text
                .Fields("DS_ENTIDADE_DIGITADA").Value = txtNomeClienteTemp.Text
                '*
                .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                '*
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_STATUS").Value = ed_Status.Text
                '*
                If Trim(txt_Atencao.Text) <> "" Then
                    .Fields("DS_ATENCAO").Value = txt_Atencao.Text
                Else
                    .Fields("DS_ATENCAO").Value = System.DBNull.Value
                End If
                If IsNumeric(txtObraCabecalho.Text) Then
                    .Fields("CD_OBRA").Value = txtObraCabecalho.Text
                Else
                    .Fields("CD_OBRA").Value = System.DBNull.Value
                End If
                '*
                If IsNumeric(txt_Transportador.Text) Then
                    .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                Else
                    .Fields("CD_TRANSPORTADOR").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Status_Situacao.Text) Then
                    .Fields("CD_STATUS_SITUACAO").Value = txt_Status_Situacao.Text
                Else
                    .Fields("CD_STATUS_SITUACAO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                Else
                    .Fields("CD_VENDEDOR_INDICADOR").Value = System.DBNull.Value
                End If

                'CD_TIPO_ORCAMENTO
                If IsNumeric(txt_Tipo_Orcamento.Text) Then
                    .Fields("CD_TIPO_ORCAMENTO").Value = txt_Tipo_Orcamento.Text
                Else
                    .Fields("CD_TIPO_ORCAMENTO").Value = System.DBNull.Value
                End If
                '*
                If IsNumeric(lbl_Pessoa_Compradora.Text) Then
                    .Fields("CD_ENTIDADE_AUTORIZADA").Value = lbl_Pessoa_Compradora.Text
                Else
                    .Fields("CD_ENTIDADE_AUTORIZADA").Value = System.DBNull.Value
                End If
                '*
                If IsDate(txt_DtVencimento.Text) Then
                    .Fields("DT_VENCIMENTO").Value = txt_DtVencimento.Text
                Else
                    .Fields("DT_VENCIMENTO").Value = System.DBNull.Value
                End If
                .Fields("CD_FRETE").Value = txt_Frete.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                '*
                .Fields("DS_IMPOSTOS").Value = txt_Impostos.Text
                .Fields("DS_VALIDADE").Value = txt_Validade.Text
                '*
                .Fields("VL_FRETE").Value = CDbl(txt_VlFrete.Text)
                .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                ' The update timestamp comes from the server clock, not the workstation.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor()
                '*
                If IsNumeric(txt_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = System.DBNull.Value
                End If
                '*
                If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                    .Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata.Text
                Else
                    .Fields("DS_DESCONTO_CASCATA").Value = System.DBNull.Value
                End If
                '*
                If Trim(txt_NrOrdemCompra.Text) <> "" Then
                    .Fields("NR_ORDEM_COMPRA").Value = txt_NrOrdemCompra.Text
                Else
                    .Fields("NR_ORDEM_COMPRA").Value = System.DBNull.Value
                End If
                '*
                .Fields("NR_QUANTIDADE").Value = Replace(CDbl(txt_NrVolumes.Text), ",", ".")
                .Fields("NR_PESO_LIQUIDO").Value = Replace(CDbl(txt_NrPeso_Liquido.Text), ",", ".")
                .Fields("NR_PESO_BRUTO").Value = Replace(CDbl(txt_NrPeso_Bruto.Text), ",", ".")

                ' Unlike the other optional fields, a non-numeric delivery address item is not set
                ' to NULL, so an existing quote keeps its stored value.
                If IsNumeric(txtEnderecoEntrega.Text) Then
                    .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = txtEnderecoEntrega.Text
                End If

                ' With discount release control on, the recorded discount authorizer is cleared on
                ' every save.
                If controlarLiberacaoDesconto Then
                    .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value
                End If

                ' Writes the row. For a new quote, CD_ORCAMENTO is read back from this recordset
                ' further down and becomes the form's key.
                .Update()
            End With

            ' Item repricing needs a numeric txt_Codigo, so it runs only for quotes that were
            ' already saved. txt_Codigo receives the key after the first save.
            If IsNumeric(txt_Codigo.Text) Then

                Dim Cd_Variacao_Tab_Preco As String = "0"
                Dim PrDesconto As String = "0"

                If IsNumeric(txt_Tabela_Preco.Text) Then
                    ' The variation percentage and the table discount percentage both default to
                    ' "0" when no price table is chosen.
                    Cd_Variacao_Tab_Preco = Get_Variacao_Tabela_Preco(txt_Tabela_Preco.Text)
                    PrDesconto = Busca_Campo_Tabela("", Me.Name, "PR_DESCONTO", "TBL_TABELA_PRECOS ",
                                                    "CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND CD_FILIAL = " & Codigo_Filial & "AND CD_EMPRESA = " & Codigo_Empresa)
                End If

                If IsNumeric(Cd_Variacao_Tab_Preco) AndAlso
                IsNumeric(PrDesconto) Then
                    Dim Orcamentos =
                        _buscaOrcamentoServico.ObterOrcamentoItens(txt_Codigo.Text)

                    ' Items are repriced only when X_Atualizar_Valores_Tabela_Preco is set and the
                    ' stored table or payment form differs from the form.
                    If (CdTabelaAtual <> txt_Tabela_Preco.Text OrElse CdPagtoAtual <> txt_FrPagto.Text) AndAlso X_Atualizar_Valores_Tabela_Preco Then

                        For Each itens In Orcamentos

                            Dim Cont_Promocao As Integer = 0
                            Dim Preco As Decimal
                            ' Each item starts from the material's base sale price.
                            Preco = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(
                                $"SELECT VL_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {itens.CodigoMaterial}").VL_VENDA

                            ' Example with base 100, variation 10 and discount 5: 100 + 100*10/100
                            ' = 110, then 110 - 110*5/100 = 104.5. After each applied step,
                            ' CalcularValorTotalMetragem receives the price divided by the item
                            ' quantity. The discount step is skipped when the price is 0 or less.
                            If Cd_Variacao_Tab_Preco <> 0 OrElse PrDesconto <> 0 Then
                                If Cd_Variacao_Tab_Preco <> 0 Then
                                    Preco = Preco + (Preco * Cd_Variacao_Tab_Preco) / 100
                                    Call CalcularValorTotalMetragem(itens.CodigoItem, 0, itens.Quantidade, Preco / itens.Quantidade)
                                End If

                                If PrDesconto <> 0 Then
                                    If Preco > 0 Then
                                        Preco = Preco - (Preco * PrDesconto) / 100
                                    End If

                                    Call CalcularValorTotalMetragem(itens.CodigoItem, 0, itens.Quantidade,
                                                                    Preco / itens.Quantidade)
                                End If
                            Else
                                ' With neither percentage set, the base price comes from
                                ' VL_VENDA_DOIS or VL_VENDA, depending on
                                ' Get_Valor_Venda_Carteira(2). The following steps overwrite it in
                                ' order: branch table, header table, average cost, and finally the
                                ' stored unit price. A later step wins over an earlier one.
                                If Get_Valor_Venda_Carteira(2) = 2 Then
                                    Preco =
                                        CDec(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                Me.Name,
                                                                "VL_VENDA_DOIS", "SEL_MATERIAIS",
                                                                "CD_MATERIAL = " & itens.CodigoMaterial))
                                Else
                                    Preco =
                                        CDec(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                Me.Name,
                                                                "VL_VENDA", "SEL_MATERIAIS",
                                                                "CD_MATERIAL = " & itens.CodigoMaterial))
                                End If


                                ' The branch table price is shown in txt_VlUnitario. Preco itself
                                ' changes only through the steps after Get_Tabela_Preco.
                                txt_VlUnitario.Text =
                                        Get_Tabela_Preco_Filial(itens.CodigoMaterial, Preco, lbl_Tabela_Preco.Text,
                                                            txt_FrPagto.Text,
                                                            txt_DtEmissao.Text)
                                Call Get_Tabela_Preco()

                                If IsNumeric(txt_Tabela_Preco.Text) Then
                                    Preco =
                                        CDec(Get_Tabela_Preco_Cabecalho_Lcto(itens.CodigoMaterial, Preco,
                                                                             txt_Tabela_Preco.Text,
                                                                             txt_FrPagto.Text,
                                                                             txt_DtEmissao.Text,
                                                                             "", txt_Carteira.Text))
                                End If

                                ' When X_Preco_Venda_Custo_Medio is set, the average cost replaces
                                ' any table price computed above.
                                If X_Preco_Venda_Custo_Medio Then
                                    Preco = CType(Busca_CustoMedio(itens.CodigoMaterial, Codigo_Filial), Decimal)
                                End If

                                ' A price that ends at 0 falls back to the unit price already
                                ' stored for that item, so the item is not zeroed.
                                If Preco = 0 Then
                                    Preco =
                                        CDec(Busca_Campo_Tabela("", Me.Name, "VL_UNITARIO", "TBL_ORCAMENTOS_ITENS",
                                                                $"CD_ORCAMENTO = {txt_Codigo.Text} AND CD_MATERIAL = {itens.CodigoMaterial} AND CD_ITEM = {itens.CodigoItem}"))
                                End If

                                ' The promotion flag is set only on this branch; items priced
                                ' through the percentage branch are written with X_PROMOCAO = 0.
                                If VerificaExisteProdutoPromocao(itens.CodigoMaterial) Then
                                    Cont_Promocao = 1
                                End If
                            End If

                            ' The total, unit and net unit values are formatted with the invariant
                            ' culture so the SQL always gets a dot decimal. Example: 104.5 × 3
                            ' gives VL_TOTAL 313.5.
                            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = {CDec(Preco * itens.Quantidade).ToString(System.Globalization.CultureInfo.InvariantCulture)}, VL_UNITARIO = {Preco.ToString(System.Globalization.CultureInfo.InvariantCulture)}, VL_UNITARIO_LIQUIDO = {Preco.ToString(System.Globalization.CultureInfo.InvariantCulture)}, X_PROMOCAO = {Cont_Promocao} WHERE CD_ORCAMENTO =  {itens.CodigoOrcamento} AND CD_ITEM = {itens.CodigoItem}")

                            ' Profit margin is recomputed per item after its price changes.
                            _orcamentoRepositorio.AtualizarMargemLucro(itens.CodigoItem, itens.CodigoMaterial, CInt(Codigo_Empresa), CInt(Codigo_Filial), itens.CodigoOrcamento)
                        Next
                    End If
                End If
            End If

            ' Clears the discount authorizer on every item, matching the header column cleared
            ' before Update.
            If controlarLiberacaoDesconto Then
                Call ConexaoBd.CnBanco.Execute($"UPDATE TBL_ORCAMENTOS_ITENS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_ORCAMENTO =  {TbCabecalho.Fields("CD_ORCAMENTO").Value} ")
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Tax rules and the service tax base use the key from the recordset, which is the new
            ' key right after an insert.
            Verifica_Regra_Impostos(Me, TbCabecalho.Fields("CD_ORCAMENTO").Value, 5)

            Call New LancamentoImpostoServico(TipoLancamentoImpostoServico.Orcamento).GerarBaseCalculoImpostosServicos(TbCabecalho.Fields("CD_ORCAMENTO").Value)

            ' Uses lbl_Cod, which is numeric here because the flag can only be set for quotes that
            ' already existed.
            If X_Recalcular_Frete_Tipo_Orcamento Then
                RecalcularFreteTipoOrcamento(Convert.ToInt32(txt_Tipo_Orcamento.Text), Convert.ToInt32(lbl_Cod.Text))
            End If

            Call RecalcularFcpItensOrcamento(TbCabecalho.Fields("CD_ORCAMENTO").Value, txt_Cliente.Text, True) 'CASO FAÇA ALTERAÇÕES APÓS SALVAR O ORÇAMENTO ELE RECALCULA OS VALORES DO FCP

            '************ Atualizar Tabela de Indices Vendedor
            If X_Alterou_FrPgto Then
                ' The flag is reset after the index update so the next save does not repeat it.
                Call Atualizar_Venda_Indice_FrPagto(lbl_Cod.Text)
                X_Alterou_FrPgto = False
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                ' After the first insert the new key is copied to lbl_Cod, Codigo_Pesquisado and
                ' txt_Codigo, and from then on the form treats the quote as existing.
                lbl_Cod.Text = TbCabecalho.Fields("CD_ORCAMENTO").Value
                Codigo_Pesquisado = lbl_Cod.Text
                txt_Codigo.Text = lbl_Cod.Text
            Else
                Codigo_Pesquisado = lbl_Cod.Text
            End If

            ' Totals are recomputed in the database once the key is known.
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"EXEC SP_TOTAL_ORCAMENTOS @CD_ORCAMENTO = {txt_Codigo.Text}")

            ' Localizar reloads the form from the saved row.
            Call Localizar()

            ' With no items yet, the buttons switch to mode 3 and focus goes to the product field
            ' to start item entry.
            If dgv_Detalhamento.RowCount <= 0 Then
                Controla_Botoes(3)
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
            End If

            If IsNumeric(Cd_Usuario_Autorizou) Then
                ' An authorizer recorded during this session is stamped on the header with the
                ' server date and time.
                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE()" & " WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
            End If

            If txt_Codigo.Text <> "" Then
                ' Payments are generated and then recalculated, followed by the header totals,
                ' only when the quote has a code.
                GerarPagamentoAutomaticamente()
                RecalcularPagamentos()

                _reformaTributariaServico.CalcularTotaisCabecalho("TBL_ORCAMENTOS", txt_Codigo.Text, txt_Cliente.Text)
            End If

            ' The hash is stored after all the writes above, so it covers the final state of the
            ' row.
            Call GravarMD5($"CD_ORCAMENTO = {Codigo_Pesquisado}", "TBL_ORCAMENTOS")

            frm_Principal.st_Status.Text = "Pronto."

            ' The item grid and the totals are reloaded last, so they show the values written by
            ' the steps above.
            Carrega_Grid_Itens()
            Carrega_Totais_NF()
        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open (State 1) and positioned on a row.
            ' It discards only the recordset's pending edit; the error is then reported together
            ' with this method's name.
            If TbCabecalho.State = 1 AndAlso Not TbCabecalho.BOF AndAlso Not TbCabecalho.EOF Then TbCabecalho.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
