' Saves the contract header edited on this form and then brings the contract's dependent service
' values in line with it. Gravar checks the required fields with the shared ErrorProvider. It
' writes the row through the ADODB recordset TbContratos_Gestao, inserting when lbl_Cod is not
' numeric and editing the current row otherwise. It then recalculates the header total through
' _contratosServico and calls Localizar. When a currency is set, it runs the T-SQL from the two
' builder functions to reprice active fixed and variable services from the latest exchange rate.
' The header row must be committed before the recalculation and repricing, which read it from the
' database.
Imports System
Imports Mivorio.Empresarial.BD
Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

#Region "Gravar"
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Calls made while btn_Salvar is disabled return at once, without validating or
            ' writing anything.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The TAB moves focus off the control being edited so its leave handling runs, and the
            ' DoEvents below lets that queued keystroke be processed before any value is read.
            SendKeys.Send("{TAB}")

            ' Tag is an Object, so the later "> 0" test is late-bound; a Nothing Tag compares as
            ' zero and stores DBNull.
            Dim cdEntidadeFuncionario = CType(ehtFuncionario.Child(), ucPesquisaFuncionario).Tag

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            Formata_Campos()

            ' Each check only marks its control on the shared ErrorProvider, so every missing
            ' field is flagged in one pass before the single stop decision below.
            If IsNumeric(txt_Entidade.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Servico.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Indice.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Indice, "Código do Indíce é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Only that each date parses is checked here; the order of the start and end dates is
            ' not compared.
            If IsDate(txt_DtFinal.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Final é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Início é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' On any flagged error nothing is written: a message is shown and focus moves to a
            ' flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)
            With TbContratos_Gestao

                ' The CD_CONTRATO = 0 filter gives an updatable recordset for AddNew; a dynamic
                ' cursor with optimistic locking defers locking until Update.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    .Open("SELECT * FROM DBO.TBL_CONTRATOS_GESTAO WHERE (CD_CONTRATO = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    .Open("SELECT * FROM DBO.TBL_CONTRATOS_GESTAO WHERE (CD_CONTRATO = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                End If

                ' CD_USUARIO is written only on insert, while CD_USUARIOAT below is written on
                ' every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("CD_SERVICO").Value = txt_Servico.Text
                .Fields("CD_INDICE").Value = txt_Indice.Text
                .Fields("DT_INICIO").Value = txt_DtInicial.Text
                .Fields("DT_FIM").Value = txt_DtFinal.Text

                ' CDbl throws on blank or non-numeric text, which sends the save to the Catch
                ' block before Update.
                .Fields("VL_CONTRATO").Value = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, CDbl(txt_VlContrato.Text))
                ' With no currency, CD_MOEDA becomes DBNull and VL_CONVERTIDO is stored as 0
                ' instead of a converted amount.
                .Fields("CD_MOEDA").Value = IIf(txtMoeda.Text = "", DBNull.Value, txtMoeda.Text)
                .Fields("VL_CONVERTIDO").Value = If(txtMoeda.Text = "", 0D, Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, CDbl(txtValorConvertido.Text)))

                ' The rate is kept to 7 decimals whatever numeroCasasDecimais is, and CDbl runs
                ' even with no currency, so txtValorCotacao must always hold a number.
                TbContratos_Gestao.Fields("VL_COTACAO").Value = Funcoes.ConverterValorCasasDecimais(7, CDbl(txtValorCotacao.Text))

                ' Optional codes follow one rule: non-numeric or empty text stores DBNull. The
                ' free-text fields below store DBNull when blank after Trim, and otherwise store
                ' the untrimmed text.
                If IsNumeric(txt_tabelaContabil.Text) = True Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_tabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = System.DBNull.Value
                End If

                ' The city code is only tested for being non-empty, not for being numeric.
                If txtCodigoCidade.Text <> "" Then
                    .Fields("CD_CIDADE").Value = txtCodigoCidade.Text
                Else
                    .Fields("CD_CIDADE").Value = System.DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                If Trim(txt_OBS_Interna.Text) <> "" Then
                    .Fields("DS_OBS_INTERNA").Value = txt_OBS_Interna.Text
                Else
                    .Fields("DS_OBS_INTERNA").Value = System.DBNull.Value
                End If

                If Trim(txt_Comentarios.Text) <> "" Then
                    .Fields("DS_COMENTARIOS").Value = txt_Comentarios.Text
                Else
                    .Fields("DS_COMENTARIOS").Value = System.DBNull.Value
                End If

                If Trim(txt_Local_Prestacao_Servico.Text) <> "" Then
                    .Fields("DS_LOCAL_PRESTACAO").Value = txt_Local_Prestacao_Servico.Text
                Else
                    .Fields("DS_LOCAL_PRESTACAO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Equipamento.Text) = True Then
                    .Fields("CD_EQUIPAMENTO").Value = txt_Equipamento.Text
                Else
                    .Fields("CD_EQUIPAMENTO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Carteira.Text) = True Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_FrPagto.Text) = True Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) = True Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = System.DBNull.Value
                End If

                If Trim(txt_NrContrato.Text) <> "" Then
                    .Fields("NR_CONTRATO").Value = txt_NrContrato.Text
                Else
                    .Fields("NR_CONTRATO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Ano_Reajuste.Text) = True Then
                    .Fields("NR_ANO_REAJUSTE").Value = txt_Ano_Reajuste.Text
                Else
                    .Fields("NR_ANO_REAJUSTE").Value = System.DBNull.Value
                End If

                If IsNumeric(cmb_Mes_Reajuste.Text) = True Then
                    .Fields("NR_MES_REAJUSTE").Value = cmb_Mes_Reajuste.Text
                Else
                    .Fields("NR_MES_REAJUSTE").Value = System.DBNull.Value
                End If

                If cdEntidadeFuncionario > 0 Then
                    .Fields("CD_ENTIDADE_FUNCIONARIO").Value = cdEntidadeFuncionario
                Else
                    .Fields("CD_ENTIDADE_FUNCIONARIO").Value = System.DBNull.Value
                End If

                ' Combo boxes are stored by SelectedIndex, so item order defines the stored codes,
                ' and no selection stores -1.
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex

                .Fields("NR_FORMA_FATURAMENTO").Value = cmb_Forma_Faturamento.SelectedIndex

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("X_RENOVAR_CONTRATO").Value = cmbRenovarContrato.SelectedIndex

                ' Update commits the row; on insert, the new CD_CONTRATO is read back from this
                ' recordset below.
                .Update()
            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only a new record fills lbl_Cod, so the next save on this form edits this row
            ' instead of inserting another.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbContratos_Gestao.Fields("CD_CONTRATO").Value
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            Dim nrPadraoValoTotalContratoStr As String
            ' This reads the company and branch setting that is passed to the total recalculation.
            ' CType to Integer throws on an empty or non-numeric value, and by then the header row
            ' is already saved.
            nrPadraoValoTotalContratoStr = Busca_Campo_Tabela("", "", "NR_PADRAO_VL_TOTAL_CONTRATOS",
                                                                   "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                                                   "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' The header total is recalculated only after Update, so the service reads the
            ' committed row.
            _contratosServico.RecalcularValorContratoCabecalho(Convert.ToInt64(Codigo_Pesquisado), CType(nrPadraoValoTotalContratoStr, Integer))

            Localizar()

            ' Repricing runs only when a currency is set. The generated SQL picks the contract by
            ' txt_Codigo, not by lbl_Cod.
            If txtMoeda.Text <> "" Then
                ConexaoBd.CnBanco.Execute(RetornarSqlAtualizacaoServicosFixos)
                ConexaoBd.CnBanco.Execute(RetornarSqlAtualizacaoServicosVariaveis)

            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen. Pending edits are cancelled only when the recordset sits on
            ' a row, because CancelUpdate at BOF or EOF would raise a second error inside the
            ' handler.
            If TbContratos_Gestao.State = 1 AndAlso Not TbContratos_Gestao.BOF AndAlso Not TbContratos_Gestao.EOF Then TbContratos_Gestao.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Function RetornarSqlAtualizacaoServicosFixos() As String
        Dim SQL As New StringBuilder

        ' @COTACAO is DECIMAL(18,4), so a rate stored with more places is rounded to 4. For
        ' example, 5.1234567 is used as 5.1235. Val turns the currency text into a number before
        ' it is embedded in the SQL.
        SQL.AppendLine($"DECLARE @COTACAO as DECIMAL(18,4) = ISNULL((SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = {If(txtMoeda.Text = "", 0, CLng(Val(txtMoeda.Text)))} ORDER BY DT_COTACAO DESC ),0)")
        SQL.AppendLine("IF @COTACAO <> 0")
        SQL.AppendLine("BEGIN")
        SQL.AppendLine("UPDATE TBL_CONTRATOS_GESTAO_VALORES_FIXOS")
        SQL.AppendLine("   SET VL_VALOR = round((TBL_CONTRATOS_GESTAO_VALORES_FIXOS.VL_CONVERTIDO * @cotacao),2)")
        SQL.AppendLine("FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS")
        SQL.AppendLine("INNER JOIN TBL_CONTRATOS_GESTAO ON TBL_CONTRATOS_GESTAO.CD_CONTRATO = TBL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_CONTRATO AND")
        SQL.AppendLine("                                   TBL_CONTRATOS_GESTAO.X_ATIVO = 1")
        SQL.AppendLine($"WHERE TBL_CONTRATOS_GESTAO.CD_CONTRATO = { CLng(Val(txt_Codigo.Text)) } AND TBL_CONTRATOS_GESTAO_VALORES_FIXOS.X_ATIVO = 1")
        SQL.AppendLine("END")
        Return SQL.ToString()
    End Function
    ''' <summary>
    ''' Same batch as the fixed-value builder, but it updates VL_UNITARIO of variable-value rows.
    ''' These rows are joined to the contract through CD_CONTRATO_VINCULADO instead of CD_CONTRATO.
    ''' </summary>
    Private Function RetornarSqlAtualizacaoServicosVariaveis() As String
        Dim SQL As New StringBuilder

        SQL.AppendLine($"DECLARE @COTACAO as DECIMAL(18,4) = ISNULL((SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = {If(txtMoeda.Text = "", 0, CLng(Val(txtMoeda.Text)))} ORDER BY DT_COTACAO DESC ),0)")
        SQL.AppendLine("IF @COTACAO <> 0")
        SQL.AppendLine("BEGIN")
        SQL.AppendLine("UPDATE TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")
        SQL.AppendLine("   SET VL_UNITARIO = round((TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.VL_CONVERTIDO * @COTACAO),2)")
        SQL.AppendLine("FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")
        SQL.AppendLine("INNER JOIN TBL_CONTRATOS_GESTAO ON TBL_CONTRATOS_GESTAO.CD_CONTRATO = TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_CONTRATO_VINCULADO AND")
        SQL.AppendLine("                                   TBL_CONTRATOS_GESTAO.X_ATIVO = 1")
        SQL.AppendLine($"WHERE TBL_CONTRATOS_GESTAO.CD_CONTRATO = { CLng(Val(txt_Codigo.Text)) } AND TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.X_ATIVO = 1")
        SQL.AppendLine("END")
        Return SQL.ToString()
    End Function
#End Region

End Class
