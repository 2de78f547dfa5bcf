' Saves a received cheque from this form's fields into DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS
' through an ADODB recordset, then keeps the client's credit limit in step with it. Gravar flags
' every invalid required field on the shared ErrorProvider and stops if any remain. It also stops
' if the fiscal period is closed for the posting date, or for the settlement date when the cheque
' is settled. It then warns about a duplicate cheque, adds or updates the row, and reads back the
' new identity. Finally it returns the cheque to a calling settlement form and closes, or
' refreshes the grid through Localizar.
Imports System.Reflection
Imports ADODB
Partial Public Class frm_Financeiro_Cheques_Recebidos
    Inherits System.Windows.Forms.Form

#Region "Objetos Ocultos do Formulário"
    'Objetos ocultos utilizados para execução de Query de Pesquisa

#End Region

#Region "Gravar"
    ''' <summary>
    ''' A numeric lbl_Cod marks an existing record. That one test picks the duplicate query, decides
    ''' whether AddNew runs, and decides whether the identity is fetched after the update.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            'Monta Instrução SQL
            Dim Qry As String = ""
            If btn_Salvar.Enabled = False Then Exit Sub 'Se o botão estiver desabilitado, não pode gravar
            ' Sending TAB moves focus off the control being edited, so any leave or validation
            ' handling on it runs before the fields are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the validation and database work block
            ' the UI thread.
            Application.DoEvents()

            ' None of these checks leaves the method. Each failure only marks its control on the
            ' ErrorProvider, so the user sees every problem at once when Verifica_ErrorProvider is
            ' checked below.
            If Not IsNumeric(txt_Entidade.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtLancamento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Transferência é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtBomPara.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtBomPara, "A Data Contábil é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Documento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Bacen.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do Bacen é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' CDbl raises an exception on empty or non-numeric text. That case is handled by the
            ' Catch block, not by the ErrorProvider.
            If CDbl(txt_VlCheque.Text) = 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlCheque, "O Valor do Cheque tem que ser maior que zero.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Carteira.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Index 1 means settled, because the index is stored as X_BAIXADO further down. Only a
            ' settled cheque needs a settlement date, and that date's fiscal period must also be
            ' open. A True result from Get_Situacao_Periodo_Contabil_Fiscal ends the save before
            ' anything is written.
            If cmb_Baixado.SelectedIndex = 1 Then
                If Not IsDate(txt_DtBaixa.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa, "A Data de Baixa do Cheque é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                'Verifica se o Periodo Contábil Fiscal está aberto
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtBaixa.Text) = True Then Exit Sub
            End If

            'Verifica se o Periodo Contábil Fiscal está aberto
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) = True Then Exit Sub

            ' The transfer checking account is required only when the X_Obrigatorio_CC_TRF
            ' configuration flag is set.
            If X_Obrigatorio_CC_TRF = True Then
                If Not IsNumeric(txt_Conta_Corrente_Transferencia.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Transferencia, "Conta Corrente de Transferência é Obrigatória de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
            End If

            'Verifica se os Campos Obrigatórios estão Ok
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check matches document number, cheque value and client on the
            ' SEL_FINANCEIRO_CHEQUES_RECEBIDOS view. Any earlier result set is closed before the
            ' recordset is reopened.
            With TbPesquisaChequeRecebidos
                'Verificar se Já Existe um Lançamento com estes dados
                If .State = 1 Then .Close()
                'Monta Instrução para Fazer a Pesquisa
                If IsNumeric(lbl_Cod.Text) Then
                    ' When editing, CD_LANCAMENTO <> the current code keeps the record from
                    ' matching itself. The value goes through CDbl and then has its comma swapped
                    ' for a dot. Under a comma-decimal culture, "1.234,50" becomes 1234.5 and is
                    ' rendered as "1234,5", which is written into the SQL as 1234.5.
                    Qry = "SELECT NR_DOCUMENTO, VL_CHEQUE, CD_CLIENTE FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (NR_DOCUMENTO = " & txt_Documento.Text & ") AND (VL_CHEQUE = " & Replace(CDbl(txt_VlCheque.Text), ",", ".") & ") AND (CD_CLIENTE = " & txt_Entidade.Text & ") AND (CD_LANCAMENTO <> " & CLng(txt_Codigo.Text) & " )"
                Else
                    Qry = "SELECT NR_DOCUMENTO, VL_CHEQUE, CD_CLIENTE FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (NR_DOCUMENTO = " & txt_Documento.Text & ") AND (VL_CHEQUE = " & Replace(CDbl(txt_VlCheque.Text), ",", ".") & ") AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
                End If
                'Open Recordset'
                .Open(Qry, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Qry = String.Empty
                ' A match is only a warning. Answering Yes continues with the save, while No
                ' resets the form through Type_Cast and Controla_Botoes(1) and leaves without
                ' writing.
                If .RecordCount > 0 Then
                    If MsgBox("ATENÇÃO!" & vbNewLine _
                              & vbNewLine _
                              & "PARA O CLIENTE: " & txt_Entidade.Text & "-" & lbl_Entidade.Text & vbNewLine _
                              & vbNewLine _
                              & "JÁ EXISTE CADASTRO PARA O CHEQUE NÚMERO: " & txt_Documento.Text & " VALOR: " & txt_VlCheque.Text & vbNewLine _
                              & vbNewLine _
                              & "DESEJA MESMO ASSIM SALVAR O REGISTRO?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                        Type_Cast(Me)
                        Controla_Botoes(1)
                        txt_Codigo.Focus()
                        Exit Sub
                    End If
                End If
            End With

            'Inicia Aplicação da Gravação dos Dados
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False) 'Inicia Loading

            With TbChequeRecebidos
                'Verificar se Já Existe um Lançamento com estes dados
                If .State = 0 Then
                    ' The recordset is opened only if it is closed. The CD_LANCAMENTO = 0 filter
                    ' gives it the table's columns so a new row can be appended.
                    Qry = "SELECT DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS.*  FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE (CD_LANCAMENTO = 0)"
                    .Open(Qry, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Qry = String.Empty
                End If

                'Adiciona New
                If Not IsNumeric(lbl_Cod.Text) Then
                    ' Without AddNew, the field assignments below change whichever row the open
                    ' recordset is currently positioned on. That is the update path for an
                    ' existing cheque.
                    .AddNew()
                    ' CD_USUARIO is written only when the row is created. CD_USUARIOAT is
                    ' overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CLIENTE").Value = txt_Entidade.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_BACEN").Value = txt_Bacen.Text

                ' Optional numeric codes are stored as DBNull whenever their text is not numeric,
                ' so blank or invalid entries never reach the column.
                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Praca.Text) Then
                    .Fields("CD_PRACA").Value = txt_Praca.Text
                Else
                    .Fields("CD_PRACA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Corrente_Transferencia.Text) Then
                    .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente_Transferencia.Text
                Else
                    .Fields("CD_CONTA_CORRENTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_NFVenda.Text) Then
                    .Fields("CD_NOTA_FATURAMENTO").Value = txt_NFVenda.Text
                Else
                    .Fields("CD_NOTA_FATURAMENTO").Value = DBNull.Value
                End If


                ' DT_BAIXA is stored whenever the text is a valid date, regardless of the
                ' cmb_Baixado selection.
                If IsDate(txt_DtBaixa.Text) Then
                    .Fields("DT_BAIXA").Value = txt_DtBaixa.Text
                Else
                    .Fields("DT_BAIXA").Value = DBNull.Value
                End If

                ' Optional text fields become DBNull when blank after trimming. Otherwise the
                ' untrimmed text is stored.
                If Trim(txt_NrAgencia.Text) <> "" Then
                    .Fields("NR_AGENCIA").Value = txt_NrAgencia.Text
                Else
                    .Fields("NR_AGENCIA").Value = DBNull.Value
                End If

                If Trim(txt_NrAgencia_DV.Text) <> "" Then
                    .Fields("NR_AGENCIA_DV").Value = txt_NrAgencia_DV.Text
                Else
                    .Fields("NR_AGENCIA_DV").Value = DBNull.Value
                End If

                If Trim(txt_NrConta.Text) <> "" Then
                    .Fields("NR_CONTACORRENTE").Value = txt_NrConta.Text
                Else
                    .Fields("NR_CONTACORRENTE").Value = DBNull.Value
                End If

                If Trim(txt_NrConta_DV.Text) <> "" Then
                    .Fields("NR_CONTACORRENTE_DV").Value = txt_NrConta_DV.Text
                Else
                    .Fields("NR_CONTACORRENTE_DV").Value = DBNull.Value
                End If

                If Trim(txt_NrCNPJ.Text) <> "" Then
                    .Fields("NR_CPFCNPJ_EMISSOR").Value = txt_NrCNPJ.Text
                Else
                    .Fields("NR_CPFCNPJ_EMISSOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Nota_Fiscal.Text) Then
                    .Fields("NR_NOTA_FISCAL").Value = txt_Nota_Fiscal.Text
                Else
                    .Fields("NR_NOTA_FISCAL").Value = DBNull.Value
                End If

                ' These fields were validated above, so they are assigned without null handling.
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("DT_EMISSAO").Value = txt_DtLancamento.Text
                .Fields("DT_BOMPARA").Value = txt_DtBomPara.Text
                .Fields("DS_EMISSOR_CHEQUE").Value = txt_Emissor.Text
                .Fields("DS_VALOR_EXTENSO").Value = lbl_ValorExtenso.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' The value is written in the same dot-decimal form that the duplicate query used.
                .Fields("VL_CHEQUE").Value = Replace(CDbl(txt_VlCheque.Text), ",", ".")
                ' Combo indexes are stored as they are: 0 for not settled and 1 for settled. The
                ' same holds for the credit-limit flag.
                .Fields("X_BAIXADO").Value = cmb_Baixado.SelectedIndex
                .Fields("X_LIMITE_CREDITO").Value = cmb_Movimenta_Credito.SelectedIndex
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                'Atualiza Tabela
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            'Pega Ultimo Código Para Atualizar a Tela
            If Not IsNumeric(lbl_Cod.Text) Then
                ' For a new row, the identity is read back and copied into both code fields. A
                ' later save of the same record then takes the update path.
                lbl_Cod.Text = Busca_Identity("DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS")
                txt_Codigo.Text = lbl_Cod.Text
            End If

            If IsNumeric(lbl_Cod.Text) Then
                ' A credit-limit row is linked to the cheque through CD_LANCAMENTO_CHEQUE. An
                ' unsettled cheque has any such rows deleted. A settled one has
                ' SP_GERA_LIMITE_CREDITO run with the cheque code, the user and the client.
                If cmb_Baixado.SelectedIndex = 0 Then
                    'Se o Cheque Não Estiver Baixado, Excluo Limite de Crédito
                    CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE (CD_LANCAMENTO_CHEQUE = " & lbl_Cod.Text & ")")
                Else
                    'Caso Esteja Baixado, Doy Credito na Conta
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                    Application.DoEvents()
                    CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & lbl_Cod.Text & ", 4, 0, 0, " & Codigo_Usuario & ", " & txt_Entidade.Text)
                End If
            End If

            'Retorna o que foi grava para o campo e avisa ao usuário
            If frm_Detalhamento <> "" Then
                ' frm_Detalhamento holds the caller's form name. Only the two settlement forms
                ' receive the cheque number, Bacen code, client and launch code. Any other
                ' non-empty name skips the hand-back but still refreshes and closes the form.
                Select Case frm_Detalhamento
                    Case "frm_Financeiro_Baixa_Titulos_Baixa"
                        frm_Financeiro_Baixa_Titulos_Baixa.txt_NrCheque.Text = txt_Documento.Text
                        frm_Financeiro_Baixa_Titulos_Baixa.txt_Entidade_Cheque.Text = txt_Entidade.Text
                        frm_Financeiro_Baixa_Titulos_Baixa.txt_Nr_Bacen_Cheque.Text = txt_Bacen.Text
                        frm_Financeiro_Baixa_Titulos_Baixa.Cd_Lancamento_Cheque = lbl_Cod.Text

                    Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                        frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_NrCheque.Text = txt_Documento.Text
                        frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Nr_Bacen_Cheque.Text = txt_Bacen.Text
                        frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Entidade_Cheque.Text = txt_Entidade.Text
                        frm_Financeiro_Baixa_Titulos_Baixa_Multipla.Cd_Lancamento_Cheque = lbl_Cod.Text
                End Select

                'Atualiza Tela Para Mostrar GRID
                Codigo_Pesquisado = lbl_Cod.Text
                ' Codigo_Pesquisado is set and txt_DescCampo cleared just before Localizar. This
                ' branch then closes the form, so control goes back to the caller.
                txt_DescCampo = ""
                Localizar()
                Me.Close()
                Exit Sub
            End If

            ' In the standalone case the form stays open and Localizar is called again with the
            ' saved code.
            Codigo_Pesquisado = lbl_Cod.Text
            'Atualiza Tela Para Mostrar GRID
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending insert or edit is cancelled only when the recordset is open and positioned
            ' on a row, because CancelUpdate needs a current record. The method name is then
            ' appended to the message passed to Trata_Erros.
            If TbChequeRecebidos.State = 1 AndAlso Not TbChequeRecebidos.BOF AndAlso Not TbChequeRecebidos.EOF Then TbChequeRecebidos.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
