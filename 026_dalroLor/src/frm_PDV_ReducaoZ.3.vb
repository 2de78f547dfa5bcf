' Saves one row of DBO.TBL_PDV_REDUCAO_Z from this form's fields through the ADODB recordset
' TbRecibo. Gravar first marks each invalid required field on frm_Principal.ErrorProvider and
' stops if any error is set. It then looks up the printer's serial number and writes every field.
' A non-numeric lbl_Cod means a new row; otherwise the row TbRecibo is positioned on is edited.
' After the update it reloads the record through Localizar and then calls
' Atualiza_Reducao_Z_Cupons, sharing the code through lbl_Cod and Variaveis.Codigo_Pesquisado.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

#Region "Declarações Rotinas"
#End Region

#Region "Cód Rotinas"
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Returns at once while btn_Salvar is disabled, so a call made then writes nothing and
            ' shows no message.
            If Not btn_Salvar.Enabled Then Exit Sub
            Call Formata_Campos()
            ' Queues a Tab keystroke to move focus off the current control; the DoEvents calls
            ' below let the queued key be processed.
            SendKeys.Send("{TAB}")

            'Antes de Gravar Valida os Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Every check runs before the single test at the ErrorProvider, so all bad fields are
            ' flagged in one pass, e.g. an empty filial and an impossible date are both marked
            ' together.
            If Not IsNumeric(ed_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(ed_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_Impressora.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_NrCOO.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCOO, "Número do COO da Redução Z é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtMovimento.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtMovimento, "A Data de Movimento da Redução Z é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtImpressao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtImpressao, "A Data de Impressão da Redução Z é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_Hora_Impressao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Hora_Impressao, "A Hora de Impressão da Redução Z é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Saving stops here while any error is set, after a message and after passing the
            ' provider and form to Seta_Foco_Erro.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Foi Solicitado para trazer o Número de Série ao Gravar a REDUÇÃO Z
            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Série."
            Application.DoEvents()

            ' txt_Impressora was already required to be numeric, so the filter is built as a plain
            ' numeric comparison such as "CD_IMPRESSORA = 3".
            Dim Num_Serie As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_SERIE", "TBL_PDV_IMPRESSORAS", "CD_IMPRESSORA = " & txt_Impressora.Text, "", "")

            ' A blank or whitespace-only serial aborts before the recordset is opened or changed,
            ' so nothing is written.
            If Trim(Num_Serie) = "" Then
                MsgBox("Número de Série da Impressora não Informado!" & vbNewLine & "VERIFIQUE O CADASTRO DA IMPRESSORA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            'Abre os Recordset
            With TbRecibo
                ' The recordset is opened only when closed, filtered on CD_LANCAMENTO = 0 with a
                ' dynamic cursor and pessimistic lock; if already open, its current row is what
                ' gets edited in the update branch.
                If .State = ObjectStateEnum.adStateClosed Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_PDV_REDUCAO_Z WHERE (CD_LANCAMENTO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' A non-numeric code means insert: AddNew starts a row and CD_USUARIO is set only
                ' here, while CD_USUARIOAT below is set on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                'O Numero de Série do PDV
                .Fields("NR_SERIE").Value = Num_Serie

                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_EMPRESA").Value = ed_Empresa.Text
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_IMPRESSORA").Value = txt_Impressora.Text
                .Fields("DT_MOVIMENTO").Value = txt_DtMovimento.Text
                .Fields("DT_REDUCAO_Z").Value = txt_DtImpressao.Text
                .Fields("HR_REDUCAO_Z").Value = txt_Hora_Impressao.Text
                .Fields("NR_DOCUMENTO_INICIAL").Value = txt_NrCupom_Inicial.Text
                .Fields("NR_DOCUMENTO_FINAL").Value = txt_NrCupom_Final.Text
                .Fields("NR_CONTADOR_ORDEM_OPERACAO").Value = txt_NrCOO.Text

                ' CDbl throws on empty or non-numeric text, which reaches the Catch block and
                ' cancels the pending edit; it follows the current culture, so under pt-BR
                ' "1.234,56" becomes 1234.56.
                .Fields("NR_CONTADOR_REINICIO").Value = CDbl(txt_Contador_Reinicio_Operacao.Text)
                .Fields("NR_CONTADOR_REDUCAO_Z").Value = CDbl(txt_Contador_ReducaoZ.Text)
                .Fields("NR_CONTADOR_CUPOM_FISCAL").Value = CDbl(txt_Contador_Cupom_Fiscal.Text)
                .Fields("NR_CONTADOR_FITA_DETALHE").Value = CDbl(txt_Contador_Fita_Detalhe.Text)
                .Fields("NR_CONTADOR_CREDITO_DEBITO").Value = CDbl(txt_Contador_Credito_Debito.Text)
                .Fields("NR_CONTADOR_RELATORIO_GERENCIAL").Value = CDbl(txt_Contador_Relatorio_Gerencial.Text)
                .Fields("NR_CONTADOR_OPERACAO_NAO_FISCAL_CANCELADAS").Value = CDbl(txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Text)
                .Fields("NR_CONTADOR_CUPOM_FISCAL_CANCELADO").Value = CDbl(txt_Contador_Cupom_Fiscal_Cancelado.Text)
                .Fields("NR_CONTADOR_CUPOM_NAO_FISCAL").Value = CDbl(txt_Contador_Operacao_Nao_Fiscal.Text)
                .Fields("VL_TOTAL_GERAL").Value = CDbl(txt_VlTotalizador_Geral.Text)
                .Fields("VL_TOTAL_BRUTO").Value = CDbl(txt_VlVenda_Bruta_Diaria.Text)
                .Fields("VL_VENDA_LIQUIDA").Value = CDbl(txt_VlVenda_Liquida.Text)
                .Fields("VL_ICMS_CANCELADO").Value = CDbl(txt_VlCancelamento_ICMS.Text)
                .Fields("VL_ICMS_DESCONTO").Value = CDbl(txt_VlDesconto_ICMS.Text)
                .Fields("VL_ICMS_ACRESCIMO").Value = CDbl(txt_VlAcrescimo_ICMS.Text)
                .Fields("VL_TOTAL_ISSQN").Value = CDbl(txt_VlTotal_ISSQN.Text)
                .Fields("VL_ISSQN_CANCELADO").Value = CDbl(txt_VlCancelamento_ISSQN.Text)
                .Fields("VL_ISSQN_DESCONTO").Value = CDbl(txt_VlDesconto_ISSQN.Text)
                .Fields("VL_ISSQN_ACRESCIMO").Value = CDbl(txt_VlAcrescimo_ISSQN.Text)
                .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS").Value = CDbl(txt_OPNF_VlTotal.Text)
                .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_ACRESCIMOS").Value = CDbl(txt_OPNF_VlAcrescimos.Text)
                .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_DESCONTOS").Value = CDbl(txt_OPNF_VlDescontos.Text)
                .Fields("VL_TOTAL_OPERACAO_NAO_FISCAIS_CANCELADAS").Value = CDbl(txt_OPNF_VlCancelamentos.Text)
                .Fields("VL_ICMS_SUBSTITUICAO_TRIBUTARIA").Value = CDbl(txt_VlICMS_Substitucao_Tributaria.Text)
                .Fields("VL_ICMS_ISENTO").Value = CDbl(txt_VlICMS_Isento.Text)
                .Fields("VL_ICMS_NAO_INCIDENCIA").Value = CDbl(txt_VlICMS_Nao_Incidencia.Text)
                .Fields("VL_ISSQN_SUBSTITUICAO_TRIBUTARIA").Value = CDbl(txt_VlISSQN_Substituicao_Tributaria.Text)
                .Fields("VL_ISSQN_ISENTO").Value = CDbl(txt_VlISSQN_Isento.Text)
                .Fields("VL_ISSQN_NAO_ICIDENCIA").Value = CDbl(txt_VlISSQN_Nao_Incidencia.Text)
                ' Totals are derived rather than typed, e.g. an ISSQN discount of 2.50 plus an
                ' ICMS discount of 7.50 stores 10.00; cancellations are summed the same way.
                .Fields("VL_TOTAL_DESCONTO").Value = CDbl(txt_VlDesconto_ISSQN.Text) + CDbl(txt_VlDesconto_ICMS.Text)
                .Fields("VL_TOTAL_CANCELADO").Value = CDbl(txt_VlCancelamento_ISSQN.Text) + CDbl(txt_VlCancelamento_ICMS.Text)

                If Not IsDBNull(txt_OBS.Text) Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor, not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Only this call commits the row; any exception before it leaves the edit pending
                ' for the Catch block to cancel.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

            ' A new row gets its key from Busca_Identity and stores it in lbl_Cod, so the next
            ' save on this form takes the edit branch; both branches then reload the saved record
            ' through Localizar.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("DBO.TBL_PDV_REDUCAO_Z")
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If

            ' Runs only after the update and reload succeed, since any earlier exception jumps to
            ' Catch.
            Atualiza_Reducao_Z_Cupons(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen; CancelUpdate is attempted only when the recordset is open
            ' and on a record (not BOF or EOF), discarding unsaved field changes before the error
            ' is reported with this method's name.
            If TbRecibo.State = 1 AndAlso Not TbRecibo.BOF AndAlso Not TbRecibo.EOF Then TbRecibo.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
