' Turns a saved pre-sale (pré-venda) into a sales invoice record (nota de faturamento) after a
' series of checks: no linked coupon, entity allowed to invoice, validated fields, not already
' invoiced, credit approved and user confirmation. The pre-sale's products and services are first
' copied into the per-user temporary table TMP_IMPORTAR_LANCAMENTOS, and that table then drives
' the loop that writes invoice items and services. Tax rates, nature codes (CME) and the stock
' location come from form-level fields that Get_Impostos and the service lookup fill per row.
' Invoice totals, cost apportionment and volumes are computed by stored procedures only after
' every row is written. The resulting invoice is then opened in frm_Notas_Faturamento.
Option Explicit On
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pre_Venda
    Inherits Form

    ''' <summary>
    ''' Each guard clause ends with Exit Sub, so the checks run in order and the first failing one
    ''' stops the run before anything is written; the first database write is the temporary-table
    ''' cleanup, after the confirmation prompt.
    ''' </summary>
    Private Sub Gera_Nota_Venda()

        ' Holds the material's average cost for the current product row; it is written into
        ' VL_CUSTO_MEDIO with its decimal comma turned into a dot.
        Dim I As Decimal
        ' Receives the identity of the new invoice header and is reused as the key for every item,
        ' service and recalculation below.
        Dim Cod_Lancamento As String = ""
        Dim Str_Sql_Detalhe As String = ""

        Try

            ' The pre-sale number is placed straight into the SQL text, so lbl_Cod must already
            ' hold a numeric code at this point; a row in TBL_PDV means a fiscal coupon was
            ' already issued for this pre-sale.
            If Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM TBL_PDV WHERE CD_PRE_VENDA = {0}", lbl_Cod.Text)) Then
                MsgBox("Não permitida geração de Nota Fiscal quando já existe um cupom vinculado.", MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                ' CLng on the client box throws on non-numeric text, which jumps to the Catch
                ' handler instead of showing the block message.
                If Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", CLng(txt_Cliente.Text))) Then
                    MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' Any control still flagged on the main form's ErrorProvider blocks generation, and
            ' focus is moved to the first flagged control.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Sql_DS_CME As String = 0
            Dim Aliquota_INSS As String = 0

            Dim Aliquota_CSLL As String = 0
            Dim Aliquota_IRRF As String = 0

            ' Branch UF, compared later with the entity's UF to choose between in-state and
            ' out-of-state nature codes for services.
            Dim Str_UF As String = frm_Principal.st_UF.Text
            ' Switches both the per-row service handling and the final message and recalculation
            ' between the inline path and the one that calls Gera_Nota_Venda_Servicos.
            Dim Flag_Servico As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()
            ' When the branch is configured to stamp the exit date and time, both are read from
            ' the server clock rather than the local PC; otherwise they stay empty and the header
            ' insert writes NULL.
            Dim Bln_Atualiza_Data_Saida_NF As Boolean = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa)
            Dim Str_Dt_Saida As String = ""
            Dim Str_Hr_Saida As String = ""

            If Bln_Atualiza_Data_Saida_NF Then
                ' Formatted as two-digit year, month and day with no separators, and quoted as a
                ' string literal in the header insert.
                Str_Dt_Saida = Format(Funcoes.Busca_DataHora_Servidor(1), "yyMMdd")
                Str_Hr_Saida = Funcoes.Busca_DataHora_Servidor(3)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Lançamento da Pré-Venda NF."
            Application.DoEvents()
            ' A numeric result means an invoice header already references this pre-sale, so
            ' generating a second one is refused and its number is shown.
            Dim Flag_Pre_Venda_Faturada = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_PRE_VENDA = " & lbl_Cod.Text)
            If IsNumeric(Flag_Pre_Venda_Faturada) = True Then
                MsgBox("Pré-Venda já Faturada no Lançamento de Venda Nr: " & Flag_Pre_Venda_Faturada, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            '
            '       *** TRECHO DO CÓDIGO PARA VERIFICAÇÃO E AUTORIZAÇÃO DE CRÉDITO DA VENDA ***
            If Not Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PDV_PRE_VENDA", OrigemPagamento.Pre_Venda, lbl_Cod.Text) Then
                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Variaveis.frm_Chamou = Me.Name
                    ' Variaveis.frm_Chamou is set just before so the authorization form can tell
                    ' which screen asked for it.
                    Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Not Variaveis.X_Autorizou_Credito Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            '
            If MsgBox("Confirma Gerar Nota Fiscal da Pré-Venda Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only this user's rows are removed, so several users can stage pre-sales in the same
            ' temporary table at once; this must run before the inserts below or leftover rows
            ' would become extra invoice items.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens."
            Application.DoEvents()
            ' Verifica se Existe Itens Inseridos
            If Funcoes.Busca_Count("SEL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 0") > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                Application.DoEvents()
                ' CD_IMPORTACAO receives the pre-sale number and CD_LANCAMENTO the same number for
                ' now; the real invoice number is only known after the header insert.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                            "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,    CD_USUARIO,         CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, AL_IPI, VL_DESCONTO, PR_DESCONTO, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO)" &
                                            "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_PRODUTO, " & Variaveis.Codigo_Usuario & ", CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_PRODUTO,  DS_UNIDADE, AL_IPI, VL_DESCONTO, PR_DESCONTO, CD_PRE_VENDA,  X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO " &
                                          "FROM DBO.SEL_PDV_PRE_VENDA_ITENS WHERE CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 0")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviços."
            Application.DoEvents()
            ' Verifica se Existe Itens Inseridos
            If Funcoes.Busca_Count("SEL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 1") > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                            "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,    CD_USUARIO,         CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, X_SERVICO)" &
                                            "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_PRODUTO, " & Variaveis.Codigo_Usuario & ", CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_PRODUTO,  DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, CD_PRE_VENDA,  X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO,1  " &
                                          "FROM DBO.SEL_PDV_PRE_VENDA_ITENS WHERE CD_PRE_VENDA = " & lbl_Cod.Text & " AND X_SERVICO = 1")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()
            Dim Str_Serie As String = ""
            Str_Serie = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial)
            ' Without a numeric default series the invoice cannot be numbered, so the run stops
            ' here, after staging but before any invoice row exists.
            If IsNumeric(Str_Serie) = False Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbCrLf & "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Faturamento." & vbCrLf & "[Menu / Faturamento / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Loading_Fim()
                Exit Sub
            End If

            Procedures.Verifica_Importa_Obs_Item(Me, 2)

            Ajusta_NrItens()

            Dim StrData_Saida_NF As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()
            StrData_Saida_NF = Funcoes.Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()
            ' Gets the client's state tax registration for tax substitution; a DBNull result is
            ' written as SQL NULL in the header.
            Dim Inscricao_ST = Funcoes.Get_IE_ST_Entidade(txt_Cliente.Text, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial), Me)
            ' The configured presence indicator must convert to Integer; if it cannot, CInt throws
            ' and the Catch handler reports the error before the header is created.
            Dim NR_IND_PRES As Integer = CInt(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial))

            ' Header insert. Observation text has single quotes doubled before being quoted, for
            ' example a'b becomes a''b, and the pre-sale number is appended to it. Style 112
            ' yields yyyymmdd, so DT_EMISSAO holds the server date with no time part. The price
            ' table and redispatch carrier become NULL when not numeric.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO " &
                                             "(    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,               CD_ORIGEM_DADOS, CD_STATUS,    CD_PRE_VENDA,            CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,      CD_FRETE,  CD_VENDEDOR,                  DT_SAIDA,                                                        HR_SAIDA,                                                        CD_USUARIO,             CD_USUARIOAT,           CD_SERIE_NF,      DT_EMISSAO,                                         DT_CADASTRO, DT_ATUALIZACAO, CD_TABELA_PRECO, NR_IE_ST,                                                          DS_OBS, CD_TRANSPORTADOR_REDESPACHO, NR_IND_PRES)" &
                                       "VALUES                                (" & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & CLng(txt_Cliente.Text) & ",  45,              1,        " & lbl_Cod.Text & ", " & CLng(txt_Carteira.Text) & ", " & CLng(txt_FrPagto.Text) & ", 0,     " & CLng(txt_Vendedor.Text) & ", " & IIf(Trim(Str_Dt_Saida) <> "", "'" & Str_Dt_Saida & "'", "NULL") & ", " & IIf(Trim(Str_Hr_Saida) <> "", "'" & Str_Hr_Saida & "'", "NULL") & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & Str_Serie & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),  " & IIf(IsNumeric(txt_Tabela_Preco.Text), txt_Tabela_Preco.Text, "NULL") & ", " & IIf(IsDBNull(Inscricao_ST), "NULL", "'" & Inscricao_ST & "'") & " , '" & Replace(txt_OBS.Text, "'", "''") & " - Pre Venda Nr. " & lbl_Cod.Text & "', " & IIf(IsNumeric(Cd_Transportador_Redespacho), Cd_Transportador_Redespacho, "NULL") & ", " & NR_IND_PRES & ")")

            ' Reads the identity just generated for the header; every later statement depends on
            ' this value.
            Cod_Lancamento = Funcoes.Busca_Identity("TBL_NOTAS_FATURAMENTO")
            ' The header checksum is recorded right after creation and again at the very end, once
            ' totals and taxes have changed the row.
            Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento), "TBL_NOTAS_FATURAMENTO")

            Dim IfStatusMsg As String = ""

            ' Items are only written when a numeric launch code came back; otherwise the loop is
            ' skipped and only the summary steps below run.
            If IsNumeric(Cod_Lancamento) = True Then
                Dim Rst_Itens As New ADODB.Recordset
                Dim Rst_Obs As New ADODB.Recordset
                Dim Str_Obs_Antes As String = ""

                Rst_Obs.ActiveConnection = ConexaoBd.CnBanco
                ' Client-side cursors are used so RecordCount returns the real row count instead
                ' of -1.
                Rst_Obs.CursorLocation = CursorLocationEnum.adUseClient

                With Rst_Itens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Sorting by CD_IMPORTACAO groups rows by source pre-sale, so the status and
                    ' discount update further down fires once per pre-sale. DS_OBS is read with
                    ' ISNULL so the field is never DBNull.
                    Str_Sql_Detalhe = "SELECT CD_LANCAMENTO, CD_ITEM, CD_ITEM_CADASTRO, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS,0) AS DS_OBS FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Itens, Str_Sql_Detalhe)

                    Str_Sql_Detalhe = String.Empty

                    ' An empty staging table skips the loop entirely, leaving the header without
                    ' items.
                    If .RecordCount > 0 Then
                        ' Products and services are numbered by separate counters; staged rows
                        ' product, service, product become items 1 and 2 and service 1.
                        Dim Cd_Item As Integer = 1
                        Dim Cd_Servico As Integer = 1
                        .MoveFirst()

                        While Not .EOF

                            ' Product rows only: the rates are reset to zero before Get_Impostos
                            ' so that a rate it does not set for this material cannot carry over
                            ' from the previous row.
                            If Rst_Itens.Fields("X_SERVICO").Value = False Then

                                Aliquota_ICMS = "0,00"
                                Aliquota_ICMS_ST = "0,00"
                                Aliquota_Margem_ST = "0,00"

                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"

                                Pr_Reducao_ICMS = "0,00"
                                ' Average cost of the material for the current company and branch,
                                ' later written as the item's VL_CUSTO_MEDIO.
                                I = New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).BuscarCustoMedioMaterial(CInt(Rst_Itens.Fields("CD_MATERIAL").Value), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                                Get_Impostos(False, CStr(.Fields("CD_MATERIAL").Value))

                                ' Every product needs a numeric nature code (CME); the first
                                ' product without one stops the whole run and closes the
                                ' recordset.
                                If IsNumeric(Cod_CME) = False Then
                                    MsgBox("Natureza do Estoque do Produto: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbCrLf & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    Rst_Itens = Nothing
                                    Exit Sub
                                End If
                            End If

                            Dim servicoTributacao As DadosGradeTributariaItem
                            ' Service rows on the inline path take their nature code from the
                            ' material register rather than from Get_Impostos.
                            If Not Flag_Servico AndAlso Rst_Itens.Fields("X_SERVICO").Value = True Then

                                With Rst_Obs
                                    If .State = ObjectStateEnum.adStateOpen Then : .Close() : End If
                                    Str_Sql_Detalhe = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value & ")"
                                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Obs, Str_Sql_Detalhe)

                                    Str_Sql_Detalhe = String.Empty

                                    ' Same state as the branch uses the in-state (DUF) columns,
                                    ' otherwise the out-of-state (FUF) ones; with branch UF SP and
                                    ' client UF SP the DUF pair is used. A DBNull column becomes
                                    ' an empty string, which then fails the numeric check below.
                                    If Ds_UF_Entidade = Str_UF Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then : Cod_CME = .Fields("CD_CME_DUF").Value : Else : Cod_CME = "" : End If
                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then : Ds_CME = .Fields("DS_CME_DUF").Value : Else : Ds_CME = "" : End If
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then : Cod_CME = .Fields("CD_CME_FUF").Value : Else : Cod_CME = "" : End If
                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then : Ds_CME = .Fields("DS_CME_FUF").Value : Else : Ds_CME = "" : End If
                                    End If

                                    .Close()
                                End With

                                If IsNumeric(Cod_CME) = False Then
                                    ' This .Fields belongs to the outer Rst_Itens block, because
                                    ' the inner With on Rst_Obs has already ended, so the message
                                    ' names the service row.
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    Rst_Itens = Nothing
                                    Procedures.Loading_Fim()
                                    Exit Sub
                                End If
                            End If

                            ' Looked up for every row, product or service, using the pre-sale
                            ' code; its Observacoes text is appended to product item notes and
                            ' gathered for the invoice header.
                            servicoTributacao = New Mivorio.Empresarial.Negocios.Faturamento.BuscaGradeTributariaServico(IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)(), OrigemPagamento.Pre_Venda, CInt(txt_Codigo.Text), Nothing).Buscar(CInt(Rst_Itens.Fields("CD_MATERIAL").Value))

                            If Rst_Itens.Fields("X_SERVICO").Value = False Then

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                Dim classificacao As ClassificacaoTributaria = ObterClassificacaoTributaria(Cod_CME)
                                ' When no numeric warehouse is set, the column name itself is
                                ' placed in the SELECT, so the item keeps the CD_ALMOXARIFADO
                                ' value of its staged row.
                                Dim Cd_Almoxarifado_SQL As String = If(IsNumeric(Cd_Almoxarifado), FormatarTexto(Cd_Almoxarifado), "CD_ALMOXARIFADO")

                                ' Copies one staged row into the invoice items through INSERT …
                                ' SELECT filtered by user and CD_ITEM. Quantity is also written as
                                ' the delivered quantity. Rates go through CDbl and then have the
                                ' comma swapped for a dot so SQL reads them as decimals, for
                                ' example "18,5" becomes 18.5. The format slots carry the tax
                                ' observation appended to DS_OBS, the average cost, and the
                                ' IBS/CBS CST and classification codes.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                                         "(CD_LANCAMENTO,          CD_ITEM,         CD_VENDEDOR,                  CD_MATERIAL, CD_USUARIO,             CD_USUARIOAT,           CD_CME,          DS_CME,           CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO,            NR_QUANTIDADE, NR_QUANTIDADE_ENTREGUE, AL_ICMS,                                        AL_PIS,                                   AL_COFINS,                                   Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                     AL_ICMS_ANTIGA, PR_REDUCAO,                                       PR_REDUCAO_ST,                                       AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_INFO_ADICIONAL_NFE,                                                                                                                                                                                                                                                    DT_ATUALIZACAO, NR_FICHA_IMPORTACAO, VL_CUSTO_MEDIO,                                CD_CST_IBS_CBS,                                            CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
                                                  "SELECT                                       " & Cod_Lancamento & ", " & Cd_Item & ", " & CLng(txt_Vendedor.Text) & ", CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Ds_CME, "'", "''") & "', CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, " & Cd_Almoxarifado_SQL & ", NR_QUANTIDADE,          NR_QUANTIDADE, " & Replace(CDbl(Aliquota_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " , " & Replace(CDbl(Aliquota_ICMS_ST), ",", ".") & ", " & Replace(CDbl(Aliquota_Margem_ST), ",", ".") & ", AL_ICMS_ANTIGA, " & Replace(CDbl(Pr_Reducao_ICMS), ",", ".") & ", " & Replace(CDbl(Pr_Reducao_ICMSST), ",", ".") & String.Format(", AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO,      PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, iif(DS_OBS IS NULL,' ', DS_OBS) + '{0}' + CASE WHEN DS_MODELO IS NULL THEN '' ELSE ' MODELO: ' + ISNULL(DS_MODELO,'')  END + CASE WHEN DS_COMANDO IS NULL THEN '' ELSE ' COMANDO: ' + ISNULL(DS_COMANDO,'') END,   GETDATE(),      NR_FCI,             {1},   {2}, {3} FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = ", If(servicoTributacao IsNot Nothing, servicoTributacao.Observacoes, ""), I.ToString().Replace(",", "."), FormatarTexto(classificacao?.CodigoCstIbsCbs), FormatarTexto(classificacao?.CodigoClassificacaoTributaria)) & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value)

                                ' The checksum and tax calculation use Cd_Item, which must still
                                ' hold this row's number, so the increment comes after them.
                                Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", Cod_Lancamento, Cd_Item), "TBL_NOTAS_FATURAMENTO_ITENS")
                                Funcoes.Regra_Calculo_Impostos(Me, Cod_Lancamento, Cd_Item, 1, False)

                                Procedures.Lei_Transparencia_Itens(Me, "", Cod_Lancamento, Cd_Item)

                                Cd_Item += 1

                            ElseIf Not Flag_Servico Then

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                                        "(CD_LANCAMENTO,          CD_ITEM,                 CD_VENDEDOR,              CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" &
                                                  "SELECT                                      " & Cod_Lancamento & ", " & Cd_Servico & ", " & CLng(txt_Vendedor.Text) & ", CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Ds_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL,    AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS,                GETDATE() " &
                                                  "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value & "")

                                Procedures.Lei_Transparencia_Servicos(Me, "", Cod_Lancamento, Cd_Servico)

                                Cd_Servico += 1
                            End If

                            ' Tax-grade observations are gathered without repeats: observations A,
                            ' A, B build the text " A B", since Contains skips a text already
                            ' present.
                            If servicoTributacao IsNot Nothing AndAlso
                               servicoTributacao.Observacoes IsNot Nothing Then

                                If Not Str_Obs_Antes.Contains(servicoTributacao.Observacoes) Then
                                    Str_Obs_Antes = $"{Str_Obs_Antes} {servicoTributacao.Observacoes}"
                                End If
                            End If

                            ' IfStatusMsg remembers the last pre-sale code handled, so the status
                            ' change and discount are applied once per distinct CD_IMPORTACAO and
                            ' not once per row.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                If IfStatusMsg <> .Fields("CD_IMPORTACAO").Value.ToString() Then
                                    IfStatusMsg = CStr(.Fields("CD_IMPORTACAO").Value)
                                    frm_Principal.st_Status.Text = "Atualizando Status da Pré-Venda."
                                    Application.DoEvents()
                                    ' Status 2 on the pre-sale is set here, per source pre-sale,
                                    ' as the rows are written.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET CD_STATUS = 2 WHERE CD_PRE_VENDA = " & IfStatusMsg)

                                    ' The form's discount is added onto the header's VL_DESCONTO
                                    ' using the same comma-to-dot conversion; "10,50" is written
                                    ' as 10.5.
                                    If CDbl(txt_VlDesconto.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                        Application.DoEvents()
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                                    End If

                                    ' Portfolio, payment method and salesperson descriptions are
                                    ' appended to the header observation after any text it already
                                    ' has.
                                    Dim Str_Obs_Carteira_FP As String = ""
                                    Str_Obs_Carteira_FP = Str_Obs_Carteira_FP & "Carteira: " & lbl_Carteira.Text & " "
                                    Str_Obs_Carteira_FP = Str_Obs_Carteira_FP & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                                    Str_Obs_Carteira_FP = Str_Obs_Carteira_FP & "Vendedor: " & lbl_Vendedor.Text & " "

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()
                                    If Trim(Str_Obs_Carteira_FP) <> "" Then
                                        ' A NULL DS_OBS is first replaced with a space so the
                                        ' concatenation does not return NULL.
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = iif(DS_OBS IS NULL,' ', DS_OBS) + ' " & Replace(Str_Obs_Carteira_FP, "'", "''") & " ' WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                                    End If
                                End If
                            End If

                            ' Keeps the status bar and window responsive during long item lists.
                            Application.DoEvents()
                            .MoveNext()
                        End While
                    End If

                    ' The gathered tax observations are stored on the header without accents,
                    ' after the loop has seen every row.
                    Call New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).AtualizarObservacaoNota(UtilitarioTexto.RemoverAcentos(Str_Obs_Antes, Nothing), Cod_Lancamento)
                    .Close()
                    Rst_Itens = Nothing
                    Rst_Obs = Nothing
                End With
            End If

            Dim Str_Msg As String
            Str_Msg = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"

            ' On this path a separate service invoice is produced; Variaveis.Codigo_Pesquisado is
            ' read as that invoice's number. If the product invoice ended up with no items, its
            ' header is deleted and the service invoice's number replaces Cod_Lancamento for the
            ' steps below.
            If Flag_Servico Then
                If Not Gera_Nota_Venda_Servicos() Then
                    Procedures.Loading_Fim()
                    Exit Sub
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Lançamento NF Nr.: " & Cod_Lancamento & "."
                    Application.DoEvents()
                    If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & Cod_Lancamento) <= 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Pré-Venda Nr.: " & Cod_Lancamento & "."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                        If Variaveis.Codigo_Pesquisado > 0 Then
                            Str_Msg = Str_Msg & vbCrLf & "Código de Lançamento Número: " & Variaveis.Codigo_Pesquisado
                            Cod_Lancamento = CStr(Variaveis.Codigo_Pesquisado)
                        End If
                    Else
                        If Variaveis.Codigo_Pesquisado > 0 Then
                            Str_Msg = Str_Msg & vbCrLf & "Códigos de Lançamento Números: " & Cod_Lancamento & " e " & Variaveis.Codigo_Pesquisado
                        Else
                            Str_Msg = Str_Msg & vbCrLf & "Código de Lançamento Número: " & Cod_Lancamento
                        End If
                    End If
                End If
            Else
                Str_Msg = Str_Msg & vbCrLf & "Código de Lançamento Número: " & Cod_Lancamento
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' Cost apportionment and totals must run after all items and services exist, because
            ' they work from the rows just written.
            ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Cod_Lancamento)
            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Cod_Lancamento)

            If Flag_Servico Then
                ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Variaveis.Codigo_Pesquisado)
                ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Variaveis.Codigo_Pesquisado)
            End If

            ' Volumes are computed for the company given by Variaveis.Codigo_Empresa.
            ConexaoBd.CnBanco.Execute("SP_CALCULA_VOLUMES_NOTAS_FATURAMENTO " & Cod_Lancamento & ", " & Variaveis.Codigo_Empresa)

            ' Tax rules are checked at header level after totals, then the IBS/CBS header totals
            ' are recalculated for the client.
            Funcoes.Verifica_Regra_Impostos(Me, Cod_Lancamento, 1)

            Call _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", Cod_Lancamento, txt_Cliente.Text)

            MsgBox(Str_Msg, MsgBoxStyle.Information, My.Application.Info.Title)

            '       *** TRECHO DO CÓDIGO PARA VISUALIZAÇÃO DO LANÇAMENTO DE VENDA GERADO ***
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            ' Codigo_Pesquisado first points at the pre-sale so Localizar reloads it with its new
            ' status, and is then reused to carry the invoice number to the invoice form.
            Localizar()

            Variaveis.Codigo_Pesquisado = CLng(Cod_Lancamento)
            Cod_Lancamento = String.Empty
            IfStatusMsg = String.Empty

            Variaveis.frm_Chamou = Me.Name
            If Variaveis.Codigo_Pesquisado > 0 Then
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                ' Disposing any open instance makes the invoice form load fresh with the new
                ' launch code and the "CHAMOU_CADASTRO" mode.
                If Not frm_Notas_Faturamento.IsDisposed Then : frm_Notas_Faturamento.Dispose() : End If
                Procedures.CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
            End If

            ' The final checksum is taken after all recalculations, keyed on Codigo_Pesquisado,
            ' which now holds the invoice number.
            Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", Variaveis.Codigo_Pesquisado), "TBL_NOTAS_FATURAMENTO")

        Catch eEx As Exception

            ' Any exception, including failed CLng/CInt conversions and SQL errors, is reported
            ' with the method name, and nothing written before the failure is undone here.
            Procedures.Trata_Erros(eEx.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

End Class
