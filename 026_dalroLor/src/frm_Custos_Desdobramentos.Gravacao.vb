' Writes one cost split of the form to TBL_CUSTOS_DESDOBRADOS and prepares two of its inputs.
' Carrega_Dados_Cabecalho fills the total to split from the source document of the entry. The
' txt_Centro_Custo Validating handler accepts only a known, non-synthetic cost centre of the
' company. Gravar relies on those handlers having run, which it forces by tabbing out of the
' focused field. It uses lbl_ID to choose between insert and update through the form-level
' recordset TbDesdobramento, and with Comando 0 hands the saved ID to Localizar through
' Codigo_Pesquisado.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Custos_Desdobramentos

    ''' <summary>
    ''' Saves the split on screen in TBL_CUSTOS_DESDOBRADOS: the row of lbl_ID, or a new one (next
    ''' item of the entry and origin). The origin is this form's Tag and the calling screen is
    ''' frm_Chamou_Custo, as in the import of models; the item, instalment and instalment item of the
    ''' source come from the same helpers the suggested values use. Then the row is loaded again.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Tabbing out raises the Validating event of the focused field, and DoEvents lets it
            ' run, so the checks below see its final value and any error it set.
            SendKeys.Send("{TAB}")
            Application.DoEvents()

            If Not IsNumeric(ed_Lancamento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, ed_Lancamento, "Código do Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Zero, a negative amount and non-numeric text all count as a missing cost.
            If Not IsNumeric(txt_VlCusto.Text) OrElse ToDecimal(txt_VlCusto.Text, 0D) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlCusto, "Valor do Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' A refusal from the management-account check stops the save before any recordset is
            ' opened.
            If Not ValidarContaGerencial() Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gravando Desdobramento." : Application.DoEvents()
            Dim Origem = ObterTipoOrigem()
            Dim Novo_Registro As Boolean = Not IsNumeric(lbl_ID.Text)

            With TbDesdobramento
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' For a new split, CD_ID = 0 gives AddNew a recordset to work in; the pessimistic
                ' lock keeps an edited row locked until Update.
                .Open("SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_ID = " & If(Novo_Registro, 0L, CLng(lbl_ID.Text)) & ")", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                If Novo_Registro Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_LANCAMENTO").Value = CLng(ed_Lancamento.Text)
                    ' A typed item number is kept; otherwise ObterProximoCodigoItemDesdobramento
                    ' supplies one from the entry code.
                    .Fields("CD_ITEM").Value = If(IsNumeric(ed_Item.Text), CLng(ed_Item.Text), ObterProximoCodigoItemDesdobramento(ed_Lancamento.Text))
                    .Fields("CD_ORIGEM").Value = Me.Tag
                    .Fields("DS_NOME_FORMULARIO").Value = frm_Chamou_Custo
                    Dim Item_Nota As Integer = ObterCodigoItemNotaFiscal(Origem)
                    ' Item, instalment and instalment item are assigned only when positive; a 0
                    ' from the origin leaves the column unassigned.
                    If Item_Nota > 0 Then .Fields("CD_ITEM_NF").Value = Item_Nota
                    Dim Parcela As Integer = ObterNumeroParcela(Origem)
                    If Parcela > 0 Then .Fields("NR_PARCELA").Value = Parcela
                    Dim Item_Parcela As Integer = ObterCodigoItemParcela(Origem)
                    If Item_Parcela > 0 Then .Fields("CD_ITEM_PARCELA").Value = Item_Parcela
                    If IsDate(ed_DtEmissao.Text) Then .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                ' An ID whose row is gone ends the save with no message and no reload.
                ElseIf .RecordCount = 0 Then
                    .Close()
                    Exit Sub
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' From here on, fields are written on insert and update alike; an empty branch
                ' falls back to Codigo_Filial, while the optional links become NULL.
                .Fields("CD_FILIAL").Value = If(IsNumeric(txt_Filial.Text), CLng(txt_Filial.Text), Codigo_Filial)
                .Fields("CD_CENTRO_CUSTO").Value = If(IsNumeric(txt_Centro_Custo.Text), CObj(CLng(txt_Centro_Custo.Text)), DBNull.Value)
                .Fields("CD_CONTA_GERENCIAL").Value = If(IsNumeric(txt_Conta_Gerencial.Text), CObj(CLng(txt_Conta_Gerencial.Text)), DBNull.Value)
                .Fields("CD_VEICULO").Value = If(IsNumeric(txt_Veiculo.Text), CObj(CLng(txt_Veiculo.Text)), DBNull.Value)
                .Fields("CD_OBRA").Value = If(IsNumeric(txt_Obra.Text), CObj(CLng(txt_Obra.Text)), DBNull.Value)
                .Fields("CD_ENTIDADE").Value = If(IsNumeric(txt_Colaborador.Text), CObj(CLng(txt_Colaborador.Text)), DBNull.Value)
                .Fields("NR_PERCENTUAL").Value = ToDecimal(txt_NrPercentual.Text, 0D)
                .Fields("VL_CUSTO").Value = ToDecimal(txt_VlCusto.Text, 0D)
                ' Without a valid date the entry date becomes Dt_Servidor_Login; competence is
                ' stored whenever it is non-blank, and payment only when it is a date.
                .Fields("DT_LANCAMENTO").Value = If(IsDate(txt_DtLancamento.Text), CObj(txt_DtLancamento.Text), CObj(Dt_Servidor_Login))
                .Fields("DT_COMPETENCIA").Value = If(Trim(txt_DtCompetencia.Text) <> "", CObj(txt_DtCompetencia.Text), DBNull.Value)
                .Fields("DT_PAGAMENTO").Value = If(IsDate(txt_DtPagamento.Text), CObj(txt_DtPagamento.Text), DBNull.Value)
                .Fields("DS_OBS").Value = If(Trim(txt_OBS.Text) <> "", CObj(txt_OBS.Text), DBNull.Value)
                ' SelectedIndex -1, meaning nothing chosen, is stored as 0.
                .Fields("X_OPERACAO").Value = Math.Max(0, cmb_Operacao.SelectedIndex)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
                ' After Update the identity is put in lbl_ID, so the next save of this screen
                ' updates the same row.
                If Novo_Registro Then lbl_ID.Text = Busca_Identity("TBL_CUSTOS_DESDOBRADOS")
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Only Comando 0 reloads the saved row; other callers keep the screen as it is.
            If Comando = 0 AndAlso IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If
        Catch ex As Exception
            ' CancelUpdate drops a half-written AddNew or edit, so TbDesdobramento is not left
            ' with pending changes.
            If TbDesdobramento.State = 1 Then TbDesdobramento.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The total to split, when the calling screen left ed_VlTotal empty: for sales invoices, entry
    ''' invoices, purchase orders and production-order headers it is read from the source (the
    ''' ObterValorTotal helpers); other origins keep what the calling screen put there.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            If Not IsNumeric(ed_Lancamento.Text) Then Exit Sub
            ' -1 means no total was read; other origins, and production-order splits that are not
            ' the header, keep it, and the box is left alone.
            Dim Total As Decimal = -1D
            Select Case ObterTipoOrigem()
                Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscais
                    Total = ObterValorTotalNotaFiscalVenda(ed_Lancamento.Text)
                Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisEntrada
                    Total = ObterValorTotalNotaFiscalEntrada(ed_Lancamento.Text)
                Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensCompra
                    Total = ObterValorTotalOrdemCompra(ed_Lancamento.Text)
                Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensProducao
                    If EhDesdobramentoCapaOrdemProducao() Then Total = ObterValorTotalCustoApontadoOrdemProducao(ed_Lancamento.Text)
            End Select
            ' The source total only fills a box that reads as zero, so a value from the calling
            ' screen wins: a sales invoice of 1500 fills an empty box, but 200 already there
            ' stays.
            If Total >= 0 AndAlso ToDecimal(ed_VlTotal.Text, 0D) = 0 Then ed_VlTotal.Text = CStr(Total)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The cost centre of the company (SEL_CUSTOS_CENTRO_CUSTOS); a synthetic one is refused and cleared.</summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' Empty or non-numeric input clears the description and the error, keeping the field
            ' optional.
            If Not IsNumeric(txt_Centro_Custo.Text) Then
                lbl_Centro_Custo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = ? AND CD_EMPRESA = ?",
                                                          CLng(txt_Centro_Custo.Text), Codigo_Empresa)
            ' Cancelling keeps focus in the field until the code is known.
            If Tb.RecordCount = 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            ElseIf Convert.ToString(Tb.Fields("X_TIPO_CONTA").Value) = "S" Then
                MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                lbl_Centro_Custo.Text = ""
                txt_Centro_Custo.Text = ""
            Else
                lbl_Centro_Custo.Text = Convert.ToString(Tb.Fields("DS_CENTRO_CUSTO").Value)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If
            Tb.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
