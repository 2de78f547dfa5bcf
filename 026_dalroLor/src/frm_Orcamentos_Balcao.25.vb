' Turns the quote (orçamento) loaded in the form into a sales invoice launch in
' TBL_NOTAS_FATURAMENTO, with its product items and, depending on configuration, its services.
' Gera_Nota_Venda first runs a long chain of guards that read form fields, the loaded header
' recordset TbCabecalho and several configuration tables. It then stages the quote's items and
' services in TMP_IMPORTAR_LANCAMENTOS under the current user's code, inserts the note header, and
' walks the staged rows to write each invoice line with its operation code and tax rates.
' Afterwards it marks the quote and any linked service orders as billed, runs the total and tax
' routines, and opens the invoice screen that matches the result. Much of the state it touches
' (tax rate fields, Codigo_Pesquisado, frm_Nome, the authorization flag) lives outside the method
' and is shared with the other forms it calls.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.TalsaRo.Dominio.Modelo.Documento.Acesso
Imports Mivorio.Empresarial.TalsaRo.Dominio.Modelo.DocFiscais.Negocios.Viacep
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos_Balcao
    Inherits Form

    ''' <summary>
    ''' Builds the invoice launch for the quote whose code is in lbl_Cod. Every guard that fails
    ''' ends the method with Exit Sub. Checks that only flag a field through
    ''' Procedures.Provider_Erro do not stop it at once; they are collected by the
    ''' Verifica_ErrorProvider check further down. Any exception is sent to Procedures.Trata_Erros
    ''' along with the method name.
    ''' </summary>
    Private Sub Gera_Nota_Venda()

        Try

            ' The seller discount check runs only when controlarLiberacaoDesconto is set. It is
            ' passed the quote code, the payment form and the seller, with "Orçamento" as the
            ' origin.
            If controlarLiberacaoDesconto Then
                If Not Funcoes.Verifica_Permissao_Desconto_Vendedor(txt_Codigo.Text, txt_FrPagto.Text, txt_Vendedor.Text, "Orçamento") Then
                    MsgBox("Desconto não autorizado para este Orçamento!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
            End If

            ' These two guards end the method without any message. That happens when the quote has
            ' no numeric code yet, or when the note total is zero or negative. ed_VlTotalNF.Text
            ' is compared to 0 through an implicit numeric conversion.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            If ed_VlTotalNF.Text <= 0 Then
                Exit Sub
            End If

            ' A missing seller or client only puts an error icon on its field here. The method
            ' stops on these only later, at the Verifica_ErrorProvider check.
            If Not IsNumeric(txt_Vendedor.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Cliente.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Gerar Nota Fiscal.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Clients whose entity row has X_BLOQUEAR_NF_VENDA set are refused before any data is
            ' written. The query only runs when the client code is numeric.
            If IsNumeric(txt_Cliente.Text) AndAlso Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {txt_Cliente.Text}", False, False) Then
                MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim Campos_Items As String = ""
            Dim Campos_OBS As String = ""
            Dim Cod_Situacao_Final_Fluxograma As String = ""
            Dim X_Finalizacao As String = ""
            Dim X_Permitir_Gerar_NF As String = ""

            ' The NFC-e billing form and the number of any coupon already issued at the point of
            ' sale for this quote decide what gets staged. Coupon 0 stages both items and
            ' services. A coupon with form Servicos stages items only, and a coupon with form
            ' Produtos stages services only. A coupon with form ProdutosServicos is refused just
            ' below. A coupon with any other form stages neither.
            Dim formaFaturamentoNfce = ObterFormaFaturamentoNfce()
            Dim cupomFiscalOrcamentoImportadoPdv = ObterNumeroCupomFiscalOrcamentoImportadoPdv()
            Dim gerarItens As Boolean = (cupomFiscalOrcamentoImportadoPdv = 0 OrElse formaFaturamentoNfce = FormaFaturamentoNfce.Servicos)
            Dim gerarServicos As Boolean = (cupomFiscalOrcamentoImportadoPdv = 0 OrElse formaFaturamentoNfce = FormaFaturamentoNfce.Produtos)

            If cupomFiscalOrcamentoImportadoPdv > 0 AndAlso formaFaturamentoNfce = FormaFaturamentoNfce.ProdutosServicos Then
                MsgBox($"JÁ EXISTE UM CUPOM VINCULADO PARA O ORÇAMENTO ATUAL!{vbNewLine}Cupom Nr.: {cupomFiscalOrcamentoImportadoPdv}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Solicitação."
            Application.DoEvents()

            ' If a purchase request was raised from this quote, a transfer note for that request
            ' must already exist in TBL_NOTAS_EMITIDAS. Otherwise billing is refused.
            Dim Cod_Solicitacao_Compra As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_SOLICITACAO", "TBL_COMPRAS_SOLICITACAO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")

            If IsNumeric(Cod_Solicitacao_Compra) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando NF de Transferência."
                Application.DoEvents()
                If Not IsNumeric(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_SOLICITACAO = " & Cod_Solicitacao_Compra, "", "")) Then
                    MsgBox("Não Existe Nota Fiscal de Transferência Gerada para o Orçamento Atual!" & vbNewLine &
                           "Impossível Gerar Nota Fiscal!",
                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Validade do Orçamento."
            Application.DoEvents()

            ' The validity is counted in whole days from the emission date to the server date, and
            ' a value of 0 turns the check off. Example: with 10 validity days and an emission on
            ' the 1st, a server date of the 15th gives 14 > 10, so the quote counts as expired. A
            ' server date of the 11th gives exactly 10 and passes.
            If TbCabecalho.Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value > 0 Then
                If DateDiff(DateInterval.Day, CDate(txt_DtEmissao.Text), CDate(Dt_Servidor)) > TbCabecalho.Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value Then
                    MsgBox("VALIDADE DO ORÇAMENTO EXPIROU PARA O CLIENTE ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Fluxograma do Orçamento."
            Application.DoEvents()

            ' When the company has a status flow configured, the quote's status must be numeric.
            ' Two flags of that status are then read from TBL_STATUS_ORDEM_SERVICO and its
            ' position in the flow is located.
            If Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                If Not IsNumeric(txt_Status_Situacao.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Status da Situação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
                    Application.DoEvents()
                    X_Permitir_Gerar_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_GERAR_NF", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")

                    ' An empty lookup is treated as False. Putting False into the String variable
                    ' stores the text "False", which CBool reads back as False in the check below.
                    If Trim(X_Permitir_Gerar_NF) = "" Then
                        X_Permitir_Gerar_NF = False
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
                    Application.DoEvents()
                    X_Finalizacao = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")

                    If Trim(X_Finalizacao) = "" Then
                        X_Finalizacao = False
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situações de Orçamento."
                    Application.DoEvents()
                    ' CD_ITEM is the position of the current status within the company's flow. It
                    ' falls back to "0" when the status is not part of the flow.
                    Dim Cod_Situacao_Orcamento_Fluxograma As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_STATUS  = " & txt_Status_Situacao.Text, "", "")
                    If Not IsNumeric(Cod_Situacao_Orcamento_Fluxograma) Then
                        Cod_Situacao_Orcamento_Fluxograma = "0"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Situação Final Fluxograma."
                    Application.DoEvents()
                    ' The final position is taken as the row count minus one. Example: 5 flow rows
                    ' give "4". A single row gives "0", which is raised to "1".
                    Cod_Situacao_Final_Fluxograma = CStr(Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1)

                    If Cod_Situacao_Final_Fluxograma = "0" Then
                        Cod_Situacao_Final_Fluxograma = "1"
                    End If

                    ' Billing is refused only when the status lacks either of the two flags and
                    ' the quote is also not at the final position. Example: a quote at position 4
                    ' of a 5-row flow passes even with both flags off. A quote at position 2
                    ' passes only if both flags are True.
                    If (Not CBool(X_Permitir_Gerar_NF) Or Not CBool(X_Finalizacao)) AndAlso CDbl(Cod_Situacao_Orcamento_Fluxograma) <> CDbl(Cod_Situacao_Final_Fluxograma) Then
                        MsgBox("Situação do Orçamento atual não Permite Faturamento!" & vbNewLine &
                               "Não é Possível Gerar Nota Fiscal." & vbNewLine &
                               "Verifique o Fluxograma de Situações do Orçamento para Continuar o Processo.",
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Situação Final Fluxograma."
                    Application.DoEvents()
                    ' The variable is reused here to hold the CD_STATUS of the highest CD_ITEM in
                    ' the flow, no longer a position. That status is written to the quote later,
                    ' once staging is done. The variable starts as "", so that later update only
                    ' happens when this branch has run.
                    Cod_Situacao_Final_Fluxograma = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " ORDER BY CD_ITEM DESC", "", "")

                    If Cod_Situacao_Final_Fluxograma = "0" Then
                        Cod_Situacao_Final_Fluxograma = "1"
                    End If
                End If
            Else
                ' Without a configured flow, only X_PERMITIR_GERAR_NF is checked. It is checked
                ' only when the quote has a numeric status, so a quote with no status goes on.
                If IsNumeric(txt_Status_Situacao.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
                    Application.DoEvents()

                    X_Permitir_Gerar_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_GERAR_NF", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")

                    If Trim(X_Permitir_Gerar_NF) = "" Then
                        X_Permitir_Gerar_NF = False
                    End If

                    If Not CBool(X_Permitir_Gerar_NF) Then
                        MsgBox("Situação Atual do Orçamento não Permite Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                Application.DoEvents()

                ' The purchase order number is required only when the client's entity row has
                ' X_EXIGE_ORDEM_COMPRA set. Every other path calls Provider_Erro with an empty
                ' message, which is how this code leaves the field without an error.
                If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")) Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Numero de Ordem de Compra do Cliente deve ser informado conforme configuração do cadastro.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' When btn_Editar is disabled, the form's pending changes are written with Gravar(0).
            ' The quote is then reloaded through Localizar, which reads its code from
            ' Codigo_Pesquisado. This way the staging below reads the saved rows.
            If Not btn_Editar.Enabled Then
                Gravar(0)
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            End If

            Dim TbItensOrcamento As New ADODB.Recordset
            With TbItensOrcamento
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            ' Each quote item is checked against its product register. The first item whose
            ' product has X_CONTROLE_ESTOQUE_LOTE set but has no lot stops the method, after both
            ' recordsets are closed.
            Campos_Items = "SELECT * FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItensOrcamento, Campos_Items)
            Campos_Items = String.Empty
            Dim Cod_Lote As String = ""

            If TbItensOrcamento.RecordCount > 0 Then
                Do While Not TbItensOrcamento.EOF

                    If TbItensOrcamento.Fields("CD_LOTE").Value IsNot DBNull.Value Then
                        Cod_Lote = TbItensOrcamento.Fields("CD_LOTE").Value
                    Else
                        Cod_Lote = ""
                    End If


                    Dim Rs As New ADODB.Recordset
                    ' The material code is read from the current item row and put straight into
                    ' the lookup of its product register row.
                    Dim cd_material As Object = TbItensOrcamento.Fields("CD_MATERIAL").Value
                    With Rs
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3
                    End With
                    Campos_Items = $"SELECT * FROM TBL_MATERIAIS WHERE CD_MATERIAL = {cd_material}"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, Campos_Items)

                    If (Rs.Fields("X_CONTROLE_ESTOQUE_LOTE").Value = True And Cod_Lote = "") Then

                        MessageBox.Show("O item " & Rs.Fields("CD_MATERIAL").Value & " - " & "'" & Rs.Fields("DS_MATERIAL").Value & "'" & vbNewLine &
                                        "está configurado para controle de lote, porém está sem Lote informado.", "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        If Rs.State = 1 Then Rs.Close()
                        If TbItensOrcamento.State = 1 Then TbItensOrcamento.Close()
                        Exit Sub
                    End If

                    If Rs.State = 1 Then Rs.Close()
                    Rs = Nothing

                    TbItensOrcamento.MoveNext()
                Loop
            End If
            If TbItensOrcamento.State = 1 Then TbItensOrcamento.Close()
            TbItensOrcamento = Nothing

            ' All the field errors raised above are enforced here: seller, client, flow status and
            ' purchase order. Focus is moved to the first flagged field, and nothing has been
            ' written yet except by Gravar.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Cod_Tipo_Orcamento_Simples_Remessa As String = String.Empty
            Dim Nome_Tipo_Orcamento_Simples_Remessa As String = String.Empty

            ' When the quote type has a simple-shipment nature configured, its code and
            ' description are read here. Inside the line loop they replace every line's operation
            ' and zero every tax rate.
            If IsNumeric(txt_Tipo_Orcamento.Text) Then
                Cod_Tipo_Orcamento_Simples_Remessa = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NATUREZA_SIMPLES_REMESSA", "SEL_TIPO_ORCAMENTO", "CD_TIPO_ORCAMENTO = " & txt_Tipo_Orcamento.Text, "", "")
                Nome_Tipo_Orcamento_Simples_Remessa = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NATUREZA_SIMPLES_REMESSA", "SEL_TIPO_ORCAMENTO", "CD_TIPO_ORCAMENTO = " & txt_Tipo_Orcamento.Text, "", "")
            End If
            Dim X_Serv_Dif As Boolean = False
            ' The client's state is compared with the branch state shown in the main form. For a
            ' product without its own operation code, the comparison picks the same-state columns
            ' (DUF) when the states are equal and the other-state columns (FUF) when they differ.
            Dim X_UF_Dif As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", $"CD_ENTIDADE = {txt_Cliente.Text}", "", "")
            Dim X_UF_Filial As String = frm_Principal.st_UF.Text

            Dim Codigo_Operacao_Saida As String = "", Descricao_Operacao_Saida As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()
            ' The client must exist in TBL_ENTIDADES. Earlier checks only required the code to be
            ' numeric.
            If Funcoes.Busca_Count("TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text) <= 0 Then
                MsgBox("Cliente Atual não está Cadastrado no Sistema!" & vbNewLine &
                       "Verifique o Cadastro de Cliente [Menu / Faturamento / Cadastros / Clientes].",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()
            ' A quote that already has a row in TBL_NOTAS_FATURAMENTO is refused, so the same
            ' quote cannot be billed twice.
            Dim Cod_Lancamento As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
            If IsNumeric(Cod_Lancamento) Then
                MsgBox("Orçamento já Faturado no Lançamento de Venda Nr: " & Cod_Lancamento, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' When the launch counts as overdue, the option X_Atualizar_Orcamento_Vencido is set
            ' and the form is not in PDV mode, unit prices are refreshed from the product register
            ' before anything is staged.
            If Funcoes.Get_Lancamento_Vencido(txt_DtVencimento.Text, Me, True, X_Atualizar_Orcamento_Vencido) Then
                If X_Atualizar_Orcamento_Vencido AndAlso X_PDV = False Then
                    Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(False, False)
                End If
            End If

            ' This is the last point where the user can cancel before data is written. The default
            ' button is No.
            If MsgBox("Confirma Gerar Nota Fiscal do Orçamento Nr: " & lbl_Cod.Text & "?",
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim X_Valor_Minimo_NF As String

            ' The minimum-value check uses the same condition as gerarItens. It is skipped when
            ' the current user already holds autorizaValorInferiorMinimoCarteira.
            If cupomFiscalOrcamentoImportadoPdv = 0 OrElse formaFaturamentoNfce = FormaFaturamentoNfce.Servicos Then

                If Not autorizaValorInferiorMinimoCarteira Then
                    X_Valor_Minimo_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_ORCAMENTOS", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & txt_Carteira.Text, "", "")

                    ' The product total is compared with the wallet's minimum, and a minimum of 0
                    ' turns the check off. Example: a minimum of 100 and products of 80 ask for
                    ' release. The authorization form is opened with frm_Chamou set to the form
                    ' name plus "_Minimo_Carteira", and the method goes on only if
                    ' X_Autorizou_Credito is True afterwards.
                    If CDbl(X_Valor_Minimo_NF) > 0 Then
                        If CDbl(ed_VlProdutos.Text) < CDbl(X_Valor_Minimo_NF) Then
                            If MsgBox("Valor Total do Orçamento é Inferior ao Mínimo Configurado para a Carteira Atual." & vbNewLine &
                                      "Verifique o Total do Orçamento!" & vbNewLine &
                                      "Deseja Efetuar Liberação?",
                                      MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Chamou = Me.Name & "_Minimo_Carteira"
                                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If Not X_Autorizou_Credito Then
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Faturamento."
            Application.DoEvents()
            ' The branch's billing form drives the rest of the method. With 0, service rows are
            ' written into the same note inside the line loop. With 1, services are left to
            ' Gera_Nota_Venda_Servicos after the loop.
            Dim X_Forma_Faturamento As Long = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_FORMA_FATURAMENTO_ORCAMENTO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' The staging table is shared and keyed by CD_USUARIO. This user's old rows are
            ' removed so the staged set holds only this quote's lines.
            ConexaoBd.CnBanco.Execute(
              "DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            If gerarItens Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                Application.DoEvents()

                If Funcoes.Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & lbl_Cod.Text) > 0 Then
                    ' Product items are copied into staging. CD_LANCAMENTO and CD_IMPORTACAO both
                    ' receive the quote code, and CodigoPontoRetirada maps to CD_PONTO_RETIRADA.
                    ' X_Serv_Dif records that at least one product was staged, and that choice of
                    ' series follows below.
                    ConexaoBd.CnBanco.Execute(
                      "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, " &
                      "      CD_ITEM, CD_LOTE, CD_VENDEDOR, CD_MATERIAL,     CD_USUARIO, " &
                      "         VL_DESCONTO, PR_DESCONTO, VL_DESCONTO_RATEADO, " &
                      "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, " &
                      "CD_CME, DS_CME, CD_IMPORTACAO, PR_COMISSAO, " &
                      "AL_ICMS, AL_IPI, PR_LUCRO_CALCULADO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, CD_ALMOXARIFADO, DS_OBS, " &
                      "X_PROMOCAO, " &
                      "CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_USUARIO_AUTORIZOU_DESCONTO, " &
                      "CD_OBRA, VL_FCP_ICMS,VL_FCP_ST, CD_TABELA_PRECO, AL_FCP, AL_FCP_ST, CD_PONTO_RETIRADA, " &
                      " NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_CORTE, NR_DENSIDADE, " &
                      "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, " &
                      "AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, " &
                      "VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, " &
                      "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, CD_CST_IBS_CBS)" &
                      "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_LOTE, CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", " &
                      " VL_DESCONTO, PR_DESCONTO, VL_DESCONTO_RATEADO, " &
                      "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, " &
                      "CD_CME, DS_CME, CD_ORCAMENTO, " &
                      " PR_COMISSAO, AL_ICMS, AL_IPI, PR_LUCRO_CALCULADO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, CD_ALMOXARIFADO, DS_OBS, X_PROMOCAO, " &
                      "CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_USUARIO_AUTORIZOU_DESCONTO, " &
                      "CD_OBRA, VL_FCP_ICMS,VL_FCP_ST, CD_TABELA_PRECO, AL_FCP, AL_FCP_ST, CodigoPontoRetirada,NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_CORTE, NR_DENSIDADE, " &
                      "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, CD_CST_IBS_CBS " &
                      "FROM DBO.SEL_ORCAMENTOS_ITENS " &
                      "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                    X_Serv_Dif = True
                End If

            End If

            If gerarServicos Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                Application.DoEvents()

                If Funcoes.Busca_Count("TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & lbl_Cod.Text) > 0 Then
                    ' Services are staged in the same columns as products. CD_SERVICO goes into
                    ' CD_MATERIAL, DS_SERVICO into DS_MATERIAL, and X_SERVICO is fixed to 1. The
                    ' line loop uses that flag to tell the two kinds apart.
                    ConexaoBd.CnBanco.Execute(
                      "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, " &
                      "      CD_IMPORTACAO, CD_VENDEDOR, CD_ITEM, CD_MATERIAL,    CD_USUARIO, " &
                      "        CD_CME, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " &
                      "DS_MATERIAL, DS_UNIDADE, AL_ISS, PR_COMISSAO, DS_OBS, X_SERVICO, " &
                      "VL_CUSTO_OS, VL_DESCONTO, PR_DESCONTO, VL_DESCONTO_RATEADO, " &
                      "CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, CD_TABELA_PRECO, " &
                      "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, " &
                      "AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, " &
                      "VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO)" &
                      "SELECT                                " & lbl_Cod.Text & ", CD_ORCAMENTO,  CD_VENDEDOR, CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " &
                      "CD_CME, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " &
                      "DS_SERVICO,  DS_UNIDADE, AL_ISS, PR_COMISSAO, DS_OBS, 1        , " &
                      "VL_CUSTO_OS, VL_DESCONTO, PR_DESCONTO, VL_DESCONTO_RATEADO, " &
                      "CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, CD_TABELA_PRECO, " &
                      "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, " &
                      "AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, " &
                      "VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO " &
                      "FROM DBO.SEL_ORCAMENTOS_SERVICOS " &
                      "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                End If

            End If

            ' The FCI number is refreshed through the form before the lines are read back from
            ' staging.
            Funcoes.Atualizar_Numero_FCI(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()
            ' The series column depends on what was staged. If any product was staged,
            ' CD_SERIE_PADRAO_NF is used; if only services were, CD_SERIE_PADRAO_NFS is used. A
            ' non-numeric result stops the method before the header exists.
            Dim Cod_Serie_NF As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, If(X_Serv_Dif, "CD_SERIE_PADRAO_NF", "CD_SERIE_PADRAO_NFS"), "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            If Not IsNumeric(Cod_Serie_NF) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine &
                       "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Orçamento." & vbNewLine &
                       "[Menu / Faturamento / Orçamentos - Dav / Configurações]",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()
            ' These two calls run after staging and before the header insert. They work through
            ' the form itself rather than through arguments.
            Procedures.Verifica_Importa_Obs_Item(Me, 0)
            Ajusta_NrItens()

            If IsNumeric(Cod_Situacao_Final_Fluxograma) Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação do Orçamento."
                Application.DoEvents()
                ' The quote moves to the final status of the flow, the CD_STATUS found earlier.
                ' That happens before the note header is created.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = " & CDbl(Cod_Situacao_Final_Fluxograma) & " WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                GravarMD5($"CD_ORCAMENTO = {lbl_Cod.Text}", "TBL_ORCAMENTOS", "")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()
            ' The header is inserted from the script built for the chosen series. Busca_Identity
            ' then reads the identity of TBL_NOTAS_FATURAMENTO, so no other insert into that table
            ' may come between the two calls.
            ConexaoBd.CnBanco.Execute(GerarScriptSqlInserirDadosCabecalhoNotasFaturamento(Cod_Serie_NF))
            Dim Cod_Lancamento_Venda_Gerada As String = Funcoes.Busca_Identity("TBL_NOTAS_FATURAMENTO")

            ' After each write to a tracked table, GravarMD5 is called with the same key filter.
            ' Later updates to the same row call it again.
            GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_Venda_Gerada}", "TBL_NOTAS_FATURAMENTO", "")

            Dim X_OBS_GERAL_NOTA As String = ""

            If IsNumeric(Cod_Lancamento_Venda_Gerada) Then

                ' The financial discount is applied to the new launch according to
                ' X_Deduzir_Desconto_Financeiro and the client.
                Procedures.Atualiza_Desconto_Financeiro(Me, X_Deduzir_Desconto_Financeiro, txt_Cliente.Text, Cod_Lancamento_Venda_Gerada)

                Dim TbItens As New ADODB.Recordset
                Dim TbAuxiliar As New ADODB.Recordset
                ' TbAuxiliar2 is a second name for the TbItens recordset object. MoveNext on one
                ' advances both, and fields read through either name come from the same current
                ' row.
                Dim TbAuxiliar2 As ADODB.Recordset = TbItens
                With TbAuxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                With TbAuxiliar2
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With


                ' The staged rows are read back ordered by CD_IMPORTACAO, with DS_OBS turned into
                ' an empty string when null. Their order sets the line numbers given to the
                ' invoice.
                Campos_Items = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS, '') AS DS_OBS FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, Campos_Items)
                Campos_Items = String.Empty
                Dim Observacao_Item As String = ""

                If TbAuxiliar2.RecordCount > 0 Then

                    ' Products and services are numbered separately, each starting at 1.
                    ' Num_Itens_Produto moves only on product rows, and Num_Itens_Servico moves
                    ' only when a service line is written.
                    Dim Num_Itens_Produto As Integer = 1
                    Dim Num_Itens_Servico As Integer = 1
                    Dim Num_Itens_Geral As Integer = 1

                    TbAuxiliar2.MoveFirst()

                    Do While Not TbAuxiliar2.EOF

                        ' The tax grid is looked up per row for the quote and the material. When
                        ' it returns a result and the row is a product, its operation code and
                        ' rates override those found from staging and from the register.
                        Dim gradeServico = New Mivorio.Empresarial.Negocios.Faturamento.BuscaGradeTributariaServico(_contexto, OrigemPagamento.Orcamento, CInt(txt_Codigo.Text), Nothing).Buscar(TbItens.Fields("CD_MATERIAL").Value)

                        If TbItens.Fields("X_SERVICO").Value = False Then
                            ' A product line first takes the operation staged for its material,
                            ' import code and item. Failing that, it takes the DUF or FUF column
                            ' of its material register. A null column leaves an empty code.
                            Codigo_Operacao_Saida = (Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & TbAuxiliar2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", ""))
                            Descricao_Operacao_Saida = (Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & TbAuxiliar2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", ""))

                            If Not IsNumeric(Codigo_Operacao_Saida) Then

                                With TbAuxiliar
                                    If .State = 1 Then .Close()
                                    Campos_Items = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value & ")"
                                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAuxiliar, Campos_Items)
                                End With
                                Campos_Items = String.Empty

                                If X_UF_Dif = X_UF_Filial Then
                                    If Not IsDBNull(TbAuxiliar.Fields("CD_CME_DUF").Value) Then
                                        Codigo_Operacao_Saida = TbAuxiliar.Fields("CD_CME_DUF").Value
                                    Else
                                        Codigo_Operacao_Saida = ""
                                    End If
                                    If Not IsDBNull(TbAuxiliar.Fields("DS_CME_DUF").Value) Then
                                        Descricao_Operacao_Saida = TbAuxiliar.Fields("DS_CME_DUF").Value
                                    Else
                                        Descricao_Operacao_Saida = ""
                                    End If
                                Else
                                    If Not IsDBNull(TbAuxiliar.Fields("CD_CME_FUF").Value) Then
                                        Codigo_Operacao_Saida = TbAuxiliar.Fields("CD_CME_FUF").Value
                                    Else
                                        Codigo_Operacao_Saida = ""
                                    End If
                                    If Not IsDBNull(TbAuxiliar.Fields("DS_CME_FUF").Value) Then
                                        Descricao_Operacao_Saida = TbAuxiliar.Fields("DS_CME_FUF").Value
                                    Else
                                        Descricao_Operacao_Saida = ""
                                    End If
                                End If
                                TbAuxiliar.Close()

                            End If
                            ' A product without any operation code undoes the note by deleting its
                            ' items, services and header, then stops. The earlier quote status
                            ' update and the staged rows are left as they are.
                            If Not IsNumeric(Codigo_Operacao_Saida) Then
                                MsgBox("Natureza do Estoque do Produto: " & TbAuxiliar2.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].",
                                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TbAuxiliar2.Close()
                                TbItens = Nothing
                                Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_Venda_Gerada))
                                Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_Venda_Gerada))
                                Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_Venda_Gerada))
                                Exit Sub
                            End If
                        End If

                        ' Service rows look up their operation code only when services go into
                        ' this same note, that is, when the billing form is 0. The lookup follows
                        ' the same staged-then-register order as for products. When the billing
                        ' form is 1, service rows are passed over here.
                        If X_Forma_Faturamento = 0 Then
                            If TbItens.Fields("X_SERVICO").Value = True Then
                                Codigo_Operacao_Saida = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & TbAuxiliar2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Descricao_Operacao_Saida = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & TbAuxiliar2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                If Not IsNumeric(Codigo_Operacao_Saida) Then

                                    With TbAuxiliar
                                        If .State = 1 Then .Close()
                                        Campos_Items = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value & ")"
                                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAuxiliar, Campos_Items)
                                    End With
                                    Campos_Items = String.Empty

                                    If X_UF_Dif = X_UF_Filial Then
                                        If Not IsDBNull(TbAuxiliar.Fields("CD_CME_DUF").Value) Then
                                            Codigo_Operacao_Saida = TbAuxiliar.Fields("CD_CME_DUF").Value
                                        Else
                                            Codigo_Operacao_Saida = ""
                                        End If
                                        If Not IsDBNull(TbAuxiliar.Fields("DS_CME_DUF").Value) Then
                                            Descricao_Operacao_Saida = TbAuxiliar.Fields("DS_CME_DUF").Value
                                        Else
                                            Descricao_Operacao_Saida = ""
                                        End If
                                    Else
                                        If Not IsDBNull(TbAuxiliar.Fields("CD_CME_FUF").Value) Then
                                            Codigo_Operacao_Saida = TbAuxiliar.Fields("CD_CME_FUF").Value
                                        Else
                                            Codigo_Operacao_Saida = ""
                                        End If
                                        If Not IsDBNull(TbAuxiliar.Fields("DS_CME_FUF").Value) Then
                                            Descricao_Operacao_Saida = TbAuxiliar.Fields("DS_CME_FUF").Value
                                        Else
                                            Descricao_Operacao_Saida = ""
                                        End If
                                    End If
                                    TbAuxiliar.Close()

                                End If
                                ' A service without an operation code undoes the note in the same
                                ' way as a product does. It deletes items, services and header and
                                ' then stops.
                                If Not IsNumeric(Codigo_Operacao_Saida) Then
                                    MsgBox("Natureza do Estoque do Serviço: " & TbAuxiliar2.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine &
                                           "Favor Verificar Configurações [Menu / Estoque / Cadastros / Serviços].",
                                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    TbAuxiliar2.Close()
                                    TbItens = Nothing
                                    Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_Venda_Gerada))
                                    Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_Venda_Gerada))
                                    Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento_Venda_Gerada))
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' The tax rate fields are not declared in this method, so they keep their
                        ' values between rows. They are reset for every row so a rate never
                        ' carries over from the previous line. ICMS comes from the staged row when
                        ' the import code is numeric and is "0,00" otherwise.
                        Aliquota_ICMS = If(Not IsNumeric(TbAuxiliar2.Fields("CD_IMPORTACAO").Value), "0,00", Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & TbAuxiliar2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", ""))
                        Aliquota_ISS = "0,00"
                        Aliquota_INSS = "0,00"
                        Aliquota_IRRF = "0,00"
                        Aliquota_CSLL = "0,00"
                        Al_PIS = 0
                        Al_COFINS = 0

                        ' Grid values apply only to product rows. A grid operation code replaces
                        ' the current one only when it is greater than 0, and PIS or COFINS only
                        ' when positive. Without a grid, the ICMS reduction is validated against
                        ' the material instead.
                        If gradeServico IsNot Nothing AndAlso TbItens.Fields("X_SERVICO").Value = False Then
                            If gradeServico.CodigoCmeSaida > 0 Then
                                Codigo_Operacao_Saida = gradeServico.CodigoCmeSaida.Value
                                Descricao_Operacao_Saida = gradeServico.DescricaoCmeSaida
                            End If

                            Pr_Reducao_ICMS = gradeServico.PercentualReducaoIcms
                            prReducaoIcmsSt = gradeServico.PercentualReducaoIcmsSt
                            Aliquota_Margem_ST = gradeServico.MargemSituacaoTributaria
                            Aliquota_ICMS = gradeServico.AliquotaIcms
                            Aliquota_ICMS_ST = gradeServico.AliquotaIcmsSubstituto

                            If gradeServico.AliquotaPis > 0 Then Al_PIS = gradeServico.AliquotaPis
                            If gradeServico.AliquotaCofins > 0 Then Al_COFINS = gradeServico.AliquotaCofins
                        Else
                            Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, TbItens.Fields("CD_MATERIAL").Value, Pr_Reducao_ICMS)
                        End If

                        ' A simple-shipment nature overrides everything set above, grid values
                        ' included. Every row, product or service, gets that nature and zero for
                        ' every tax rate.
                        If IsNumeric(Cod_Tipo_Orcamento_Simples_Remessa) Then
                            Codigo_Operacao_Saida = Cod_Tipo_Orcamento_Simples_Remessa
                            Descricao_Operacao_Saida = Nome_Tipo_Orcamento_Simples_Remessa
                            Aliquota_ICMS = "0,00"
                            Aliquota_ISS = "0,00"
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                            Pr_Reducao_ICMS = "0,00"
                            Aliquota_Margem_ST = "0,00"
                            Aliquota_ICMS_ST = "0,00"
                            Al_PIS = "0"
                            Al_COFINS = "0"
                        End If

                        If TbItens.Fields("X_SERVICO").Value = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()

                            ' The product line is inserted with the ST reduction from the grid, or
                            ' 0 when there is no grid. Taxes, transparency data and FCP are then
                            ' computed on the stored row. MD5 is recorded again because those
                            ' calls change it.
                            ConexaoBd.CnBanco.Execute(GerarScriptSqlInserirDadosNotasFaturamentoItens(Cod_Lancamento_Venda_Gerada, Num_Itens_Produto, Codigo_Operacao_Saida, Descricao_Operacao_Saida, If(gradeServico?.PercentualReducaoIcmsSt, 0D)))

                            GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_Venda_Gerada} AND CD_ITEM = {Num_Itens_Produto}", "TBL_NOTAS_FATURAMENTO_ITENS", "")

                            Funcoes.Regra_Calculo_Impostos(Me, Cod_Lancamento_Venda_Gerada, Num_Itens_Produto, 1, False)

                            Procedures.Lei_Transparencia_Itens(Me, "", Cod_Lancamento_Venda_Gerada, Num_Itens_Produto)

                            _fcpServico.CalcularImpostosFcpFcpSt(Funcoes.ToInteger(Cod_Lancamento_Venda_Gerada, 0), Num_Itens_Produto, TbItens.Fields("CD_MATERIAL").Value, Funcoes.ToInteger(Codigo_Operacao_Saida, 0), txt_Cliente.Text, Mivorio.Empresarial.Negocios.Fcp.[Enum].OrigemLancamento.NotaFaturamento, False)

                            GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_Venda_Gerada} AND CD_ITEM = {Num_Itens_Produto}", "TBL_NOTAS_FATURAMENTO_ITENS", "")

                        Else
                            ' Get_Aliquota_Impostos is called with the row's operation and
                            ' material before the statement is built. That statement reads
                            ' Aliquota_IRRF, Aliquota_INSS and Aliquota_CSLL.
                            If X_Forma_Faturamento = 0 Then

                                Get_Aliquota_Impostos(Codigo_Operacao_Saida, TbItens.Fields("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()
                                ' The staged service row is copied into
                                ' TBL_NOTAS_FATURAMENTO_SERVICOS. The ISS base is set to VL_TOTAL.
                                ' A staged seller that is 0 or null is replaced by txt_Vendedor.
                                ' Rates are converted to a point decimal: under a comma culture,
                                ' "1,50" becomes 1.5, which is written as "1,5" and then changed
                                ' to "1.5".
                                ConexaoBd.CnBanco.Execute(
                                "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO,          CD_ITEM,             CD_VENDEDOR," &
                                "                                                                      CD_SERVICO,      CD_USUARIO," &
                                "            CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " &
                                "VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        " &
                                "AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, PR_COMISSAO, DT_ATUALIZACAO, " &
                                "VL_CUSTO_OS, VL_DESCONTO_ITEM, PR_DESCONTO_ITEM, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, " &
                                "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, " &
                                "AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, " &
                                "VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, " &
                                   "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS )SELECT                                      " & Cod_Lancamento_Venda_Gerada & ", " & Num_Itens_Servico & ", " &
                                "CASE WHEN CD_VENDEDOR > 0 THEN CD_VENDEDOR ELSE " & txt_Vendedor.Text & " END, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                Codigo_Usuario & ", " & Codigo_Operacao_Saida & ", '" & Replace(Descricao_Operacao_Saida, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " &
                                "VL_TOTAL,    AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " &
                                "DS_MATERIAL, DS_UNIDADE, DS_OBS,                PR_COMISSAO, GETDATE() ,     " &
                                "VL_CUSTO_OS, VL_DESCONTO     , PR_DESCONTO,      CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, " &
                                "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS  " &
                                "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & "")


                                Procedures.Lei_Transparencia_Servicos(Me, "", Cod_Lancamento_Venda_Gerada, Num_Itens_Servico)
                                Num_Itens_Servico += 1
                            End If
                        End If

                        ' Grid observations are gathered once each into the general note text.
                        ' Example: "A" and then "A" again leaves " A". A later "B" makes it " A
                        ' B". Because the test is Contains, a text already present inside a longer
                        ' one is also skipped.
                        If Not gradeServico?.Observacoes Is Nothing Then
                            If (Not X_OBS_GERAL_NOTA.Contains(gradeServico?.Observacoes)) Then
                                X_OBS_GERAL_NOTA = $"{X_OBS_GERAL_NOTA} {gradeServico?.Observacoes}"
                            End If
                        End If

                        ' When X_Regra_OBS_Gerar_NF is set, the rule text for a product line is
                        ' appended to DS_INFO_ADICIONAL_NFE, unless the staged DS_OBS already
                        ' contains it. A null column takes the text as is, and otherwise a space
                        ' and the text are added.
                        If TbItens.Fields("X_SERVICO").Value = False Then
                            If X_Regra_OBS_Gerar_NF = True Then
                                Observacao_Item = Funcoes.Get_Regra_OBS_NF_Item(Cod_Lancamento_Venda_Gerada, CStr(Num_Itens_Produto), "", 1)

                                If Trim(Observacao_Item) <> "" Then
                                    If TbItens.Fields("DS_OBS").Value.ToString().IndexOf(Observacao_Item) < 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                        Application.DoEvents()
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = CASE WHEN DS_INFO_ADICIONAL_NFE IS NULL THEN '" & Replace(Observacao_Item, "'", "''") & "' ELSE DS_INFO_ADICIONAL_NFE + ' " & Replace(Observacao_Item, "'", "''") & "' END WHERE CD_LANCAMENTO = " & Cod_Lancamento_Venda_Gerada & " AND CD_ITEM = " & Num_Itens_Produto)
                                        GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_Venda_Gerada} AND CD_ITEM = {Num_Itens_Produto}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
                                    End If
                                End If
                            End If
                        End If

                        If TbItens.Fields("X_SERVICO").Value = False Then Num_Itens_Produto += 1
                        Num_Itens_Geral += 1

                        Application.DoEvents()

                        TbAuxiliar2.MoveNext()

                    Loop

                    frm_Principal.st_Status.Text = "Atualizando Status do Orçamento."
                    Application.DoEvents()
                    ' The quote is marked with status 2 only when at least one staged row was
                    ' processed. The header is then updated from the quote, and the gathered
                    ' observations are saved without accents.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                    GravarMD5($"CD_ORCAMENTO = {lbl_Cod.Text}", "TBL_ORCAMENTOS", "")

                    AtualizarCabecalhoNota(lbl_Cod.Text, Cod_Lancamento_Venda_Gerada)

                    _repositorioFaturamento.AtualizarObservacaoNota(UtilitarioTexto.RemoverAcentos(X_OBS_GERAL_NOTA), Cod_Lancamento_Venda_Gerada)

                End If

                If Trim(Campos_OBS) <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                    Application.DoEvents()
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & UtilitarioTexto.RemoverAcentos(Campos_OBS) & "' WHERE CD_LANCAMENTO = " & Cod_Lancamento_Venda_Gerada)
                    GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_Venda_Gerada}", "TBL_NOTAS_FATURAMENTO", "")
                End If

                ' The shared recordset is closed through the alias, and all three references are
                ' then released.
                TbAuxiliar2.Close()
                TbItens = Nothing
                TbAuxiliar = Nothing
                TbAuxiliar2 = Nothing
            End If

            Dim TbOS As New ADODB.Recordset
            With TbOS
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Ordem de Serviço Vinculado."
            Application.DoEvents()
            ' Service orders are linked in two directions, and both are set to status 2. One is
            ' every order whose CD_ORCAMENTO points to this quote. The other is the order named in
            ' the quote's own CD_ORDEM_SERVICO.
            Campos_Items = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOS, Campos_Items)
            Campos_Items = String.Empty

            If TbOS.RecordCount > 0 Then
                Do While Not TbOS.EOF

                    If IsNumeric(TbOS.Fields("CD_ORCAMENTO").Value) Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço [" & TbOS.Fields("CD_ORDEM").Value & "] Vinculada."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & TbOS.Fields("CD_ORDEM").Value)
                        GravarMD5($"CD_ORDEM = {TbOS.Fields("CD_ORDEM").Value}", "TBL_ORDEM_SERVICO", "")
                    End If

                    TbOS.MoveNext()
                Loop
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Ordem de Serviço Vinculado."
            Application.DoEvents()

            If TbOS.State = 1 Then TbOS.Close()

            Campos_Items = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOS, Campos_Items)
            Campos_Items = String.Empty

            If TbOS.RecordCount > 0 Then
                If IsNumeric(TbOS.Fields("CD_ORDEM_SERVICO").Value) Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço [" & TbOS.Fields("CD_ORDEM_SERVICO").Value & "] Vinculada."
                    Application.DoEvents()
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & TbOS.Fields("CD_ORDEM_SERVICO").Value)
                    GravarMD5($"CD_ORDEM = {TbOS.Fields("CD_ORDEM_SERVICO").Value}", "TBL_ORDEM_SERVICO", "")
                End If
            End If

            TbOS.Close()

            TbOS = Nothing
            TbOS = Nothing

            Dim Mensagem As String = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"

            ' With billing form 1, services go to a separate note. After Gera_Nota_Venda_Servicos
            ' returns, Codigo_Pesquisado is read as that second launch code.
            If X_Forma_Faturamento = 1 Then
                If Not Gera_Nota_Venda_Servicos() Then
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Itens Lançamento NF Nr.: " & Cod_Lancamento_Venda_Gerada & "."
                Application.DoEvents()
                ' If the product note has no items, its header is deleted and the rest of the
                ' method works on the service launch. Otherwise the message lists both codes.
                If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & Cod_Lancamento_Venda_Gerada) <= 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamento NF Nr.: " & Cod_Lancamento_Venda_Gerada & "."
                    Application.DoEvents()
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento_Venda_Gerada)
                    If Codigo_Pesquisado > 0 Then
                        Mensagem = Mensagem & vbNewLine & "Código de Lançamento Número: " & Codigo_Pesquisado
                        Cod_Lancamento_Venda_Gerada = Codigo_Pesquisado
                    End If
                Else
                    If Codigo_Pesquisado > 0 Then
                        Mensagem = Mensagem & vbNewLine & "Códigos de Lançamento Números: " & Cod_Lancamento_Venda_Gerada & " e " & Codigo_Pesquisado
                    Else
                        Mensagem = Mensagem & vbNewLine & "Código de Lançamento Número: " & Cod_Lancamento_Venda_Gerada
                    End If
                End If
            Else
                Mensagem = Mensagem & vbNewLine & "Código de Lançamento Número: " & Cod_Lancamento_Venda_Gerada
            End If

            ' A manual log entry is recorded on the quote, naming this method.
            Procedures.Gravar_Log_Manual(CLng(lbl_Cod.Text), "TBL_ORCAMENTOS", "", "GEROU NOTA FATURAMENTO - FUNCAO: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Me)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' Cost allocation runs first, then the note totals, always on the launch code that
            ' remains after the steps above.
            ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Cod_Lancamento_Venda_Gerada)

            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Cod_Lancamento_Venda_Gerada)

            ' With X_Faturamento_Rapido set, no success message is shown. The same flag later
            ' chooses the caller name given to the next screen.
            If X_Faturamento_Rapido = False Then
                MsgBox(Mensagem, MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            ' Header totals, tax rules, service tax bases and a copy of the quote's payments are
            ' all applied to the generated launch. This happens after the stored procedures have
            ' set the totals.
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", Cod_Lancamento_Venda_Gerada, txt_Cliente.Text)
            Funcoes.Verifica_Regra_Impostos(Me, Cod_Lancamento_Venda_Gerada, 1)

            Dim codigoVenda As String

            Dim regrasImpostoServico = New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.NotaFiscal)
            regrasImpostoServico.GerarBaseCalculoImpostosServicos(Cod_Lancamento_Venda_Gerada)

            Me.CopiarPagamentosNotaVendaGerada(Cod_Lancamento_Venda_Gerada)

            Dim NovoLancamento As New Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas.OutrasNotasServico(_contexto, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

            codigoVenda = lbl_Cod.Text

            ' Transfer notes between stores are generated from the quote code. Their codes are
            ' shown only when at least one was created.
            Dim listaCodigosNotasTransferenciaEntreLojas = NovoLancamento.GerarAutomaticamenteNotaTransferenciaPorOrcamento(codigoVenda)

            If listaCodigosNotasTransferenciaEntreLojas.Count > 0 Then
                MsgBox($"Nota de transferência gerada, código: {String.Join(", ", listaCodigosNotasTransferenciaEntreLojas)}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' The quote is reloaded so the form shows its new state. The generated launch's items
            ' and services are then counted to choose the screen, with a null list counted as 0.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            Dim itens = _repositorioFaturamento.ObterItens(CInt(Cod_Lancamento_Venda_Gerada))
            Dim servicos = _repositorioFaturamento.ObterServicos(CInt(Cod_Lancamento_Venda_Gerada))
            Dim qtdeItens = If(itens IsNot Nothing, itens.Count, 0)
            Dim qtdeServicos = If(servicos IsNot Nothing, servicos.Count, 0)

            ' From here Codigo_Pesquisado holds the invoice code for the screen opened next, no
            ' longer the quote code. CodLancamentoServico is cleared together with the launch
            ' code.
            Codigo_Pesquisado = CLng(Cod_Lancamento_Venda_Gerada)
            Cod_Lancamento_Venda_Gerada = String.Empty
            CodLancamentoServico = String.Empty

            If (Codigo_Pesquisado > 0) Then
                If (X_Faturamento_Rapido = False) Then
                    frm_Nome = "CHAMOU_CADASTRO"
                Else
                    frm_Nome = "CHAMOU_CADASTRO_RAPIDO"
                End If

                ' A note with services but no items opens the NFS-e invoice screen, and any other
                ' note opens the standard screen. In both cases the existing invoice form is
                ' disposed first, so the next screen does not reuse that instance.
                If (qtdeServicos > 0 AndAlso qtdeItens = 0) Then
                    If Not frm_Notas_Faturamento.IsDisposed Then
                        frm_Notas_Faturamento.Dispose()
                    End If
                    Procedures.CentraMDIFilho(frm_Principal, frm_Notas_Faturamento_NFSe, 1)
                Else
                    If Not frm_Notas_Faturamento.IsDisposed Then
                        frm_Notas_Faturamento.Dispose()
                    End If
                    Procedures.Get_Tela_Padrao(2)
                End If
            End If

        Catch ex As Exception
            ' Errors are reported with the method name.
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
