' Handles the actions of the installment screen for a billing note: printing its two reports,
' entering edit mode, cancelling, deleting and saving installments. Gravar validates the fields,
' writes through the shared TbNotaFaturamentoParcelas recordset, then reloads the saved row with
' Localizar and refreshes the totals. Excluir deletes one row, then rebuilds the grid, values and
' totals and resets the entry with Novo(2). Both report methods set the shared
' Ds_Formula_Relatorio filter on a launch code before calling Centra_Relatorio, and Relatorio may
' call Gravar first so that a numeric code exists. Every method passes exceptions to
' Procedures.Trata_Erros together with its own name.
Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    Private Sub Relatorio()
        Try
            ' With no numeric launch code yet, the record is saved first. If the code is still not
            ' numeric afterwards (Gravar exited on validation or a disabled Salvar button),
            ' printing stops, because the code is concatenated straight into the filter.
            If Not IsNumeric(ed_Lancamento.Text) Then
                Gravar(0)
                If Not IsNumeric(ed_Lancamento.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields(CAMPO_TB_PERMISSOES__RELATORIOS).Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox(MENSAGEM_EDICAO, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = MENSAGEM_RELATORIOS
            ' DoEvents lets the status text repaint before the report work starts.
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Whichever branch ran above, ed_Lancamento is numeric here, so with code 42 the
            ' filter reads {Tb_Notas_Faturamento_Parcelas.Cod_Lancamento} = 42.
            Ds_Formula_Relatorio = " {Tb_Notas_Faturamento_Parcelas.Cod_Lancamento} = " & ed_Lancamento.Text


            Procedures.Centra_Relatorio(REPORT_NOTAS_FATURAMENTO_PARCELAS, " ", " ", Nothing)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ".Erro em " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the duplicate/receipt report. It is allowed only for a numeric document whose status
    ''' is Fechado, and only when the note's carteira has Ref_Recibo set.
    ''' </summary>
    Private Sub Relatorio_Duplicata()
        Try
            ' Or evaluates both tests, and either a non-numeric document number or any status
            ' other than Fechado stops the print.
            If Not IsNumeric(Dados_Cabecalho.Nr_Documento.Text) Or Not Dados_Cabecalho.Cod_Status = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Fechado Then
                MsgBox("Selecione uma nota para imprimir o relat鏎io.", vbCritical + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If
            st_Status.Text = "Verificando RECIBO/DUPLICATA..."
            Application.DoEvents()

            Dim TbParametroRelatorios As New ADODB.Recordset
            With TbParametroRelatorios
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Val turns a blank or non-numeric carteira code into 0, so the query text is always
            ' well formed.
            Dim Comando_SQL As String = "Select Ref_Recibo, Ref_Duplicata From Tb_Relatorios_Carteiras_x_Modelos " & "Where Cod_Carteira = " & Val(Dados_Cabecalho.Cod_Carteira.Text) & ";"
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbParametroRelatorios, Comando_SQL)

            Comando_SQL = String.Empty

            ' The Ref_Recibo flag of the carteira's model row gates printing. A False value shows
            ' the carteira code and description and stops.
            If TbParametroRelatorios.Fields("Ref_Recibo").Value = False Then
                MsgBox("Para a carteira" & Trim(Dados_Cabecalho.Cod_Carteira.Text) & " - " & Dados_Cabecalho.Ds_Carteira.Text, vbCritical + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            TbParametroRelatorios.Close()
            TbParametroRelatorios = Nothing

            st_Status.Text = MENSAGEM_RELATORIOS
            Application.DoEvents()

            ' Me.Name plus ".Duplicata" in frm_Chamou tells code that reads it that this is the
            ' duplicate path rather than the plain installment report.
            frm_Chamou = Me.Name & ".Duplicata"

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' This filter takes the launch code from the header data (Dados_Cabecalho), not from
            ' ed_Lancamento.
            Ds_Formula_Relatorio = " {Tb_Notas_Faturamento_Parcelas.Cod_Lancamento} = " & Dados_Cabecalho.Cod_Lancamento.Text


            Procedures.Centra_Relatorio(REPORT_DUPLICATAS_NOTAS_FISCAIS, " ", " ", Nothing)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ".Erro em " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' Notes with status Fechado or Liberado are closed, and their installments cannot be edited.
            If Dados_Cabecalho.Cod_Status = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Fechado Or Dados_Cabecalho.Cod_Status = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Liberado Then
                MsgBox("A Nota " & Dados_Cabecalho.Nr_Documento.Text & " est fechada n鉶 ser鉶 permitidas altera貿es de parcelas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Edit mode is entered only while the Editar button is enabled.
            If Not btn_Editar.Enabled Then Exit Sub

            ' The registration date goes to Verifica_Dias_Alterar_Dados, which can veto the edit.
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            ' State 3 of Controla_Botoes is the edit state. Cancelar returns to state 1.
            Controla_Botoes(3)

            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()

            st_Status.Text = MENSAGEM_ALTERAR

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ".Erro em " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A numeric installment number means a stored row, so reloading it through Localizar
            ' discards unsaved edits. Otherwise the fields are reset by Type_Cast and the buttons
            ' go back to state 1.
            If IsNumeric(ed_NrParcela.Text) Then
                Codigo_Pesquisado = ed_NrParcela.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ".Erro em " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            If Not IsNumeric(ed_NrParcela.Text) Then
                MsgBox("N鉶 existe parcela selecionada para exclus鉶.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            st_Status.Text = MENSAGEM_EXCLUSAO
            Application.DoEvents()

            If IsNumeric(ed_NrParcela.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not confirm a
                ' delete.
                If MsgBox("Confirma exclus鉶 da Parcela n鷐ero " & ed_NrParcela.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' The row is matched on both keys. For launch 42 and installment 3, only that one
                ' installment is removed.
                Procedures.Deleta_Dados("Tb_Notas_Faturamento_Parcelas", "From Tb_Notas_Faturamento_Parcelas " & " Where Cod_Lancamento = " & Val(ed_Lancamento.Text) & " And Nr_Parcela = " & ed_NrParcela.Text & ";")

                ' Linha_Atual steps back one row because the deleted row leaves the grid.
                Linha_Atual -= 1
                Atualiza_Numero_Parcelas()
            Else
                If MsgBox("N鉶 foi selecionada nenhuma Parcela para exclus鉶, confirma remo鈬o de todas parcelas da nota selecionada ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Carrega_Dat_Parcelas()
            ' After the delete, values are recomputed against the header total, with "0" passed as
            ' both installment number and previous value, before totals reload and Novo(2)
            ' prepares a fresh entry.
            Procedures.Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, "0", Dados_Cabecalho.Vl_Total.Text, "0", dgv_Detalhamento, st_Status, True, Dados_Cabecalho.Cod_Forma_Pagamento.Text)
            Carrega_Totais_Parcelas()
            Novo(2)

            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()

            st_Status.Text = MENSAGEM_ALTERAR

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ".Erro em " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Gravar(ByVal Comando As Byte)
        Dim Comando_SQL As String
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Enter is sent first so the control being typed in commits its text before
            ' Formata_Campos formats the inputs.
            SendKeys.Send(TECLA_ENTER)  'Envia o foco para o bot鉶.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Validando informa貿es para Grava鈬o, aguarde..."
            Application.DoEvents()

            ' Errors are attached to controls through the ErrorProvider rather than returned. They
            ' are checked together at Verifica_ErrorProvider below. A non-numeric value makes CDbl
            ' throw into the Catch block.
            If CDbl(txt_VlParcela.Text) <= 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "Valor da parcela tem que ser maior que 0.")
            End If

            If Not IsDate(txt_DtVencimento.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Favor informar a data de vencimento da parcela.")
            End If

            If IsDate(Dados_Cabecalho.Dt_Emissao.Text) Then
                ' With a valid emission date, Verifica_Dias_Alterar_Dados can abort the save
                ' without a message from this method.
                If Not Procedures.Verifica_Dias_Alterar_Dados(Me, Dados_Cabecalho.Dt_Emissao.Text) Then Exit Sub
            End If

            If IsDate(txt_DtVencimento.Text) Then
                ' A due date even one day before the emission date sets the error and exits at
                ' once.
                If CDate(txt_DtVencimento.Text) < CDate(Dados_Cabecalho.Dt_Emissao.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento n鉶 pode ser inferior a Data de Emiss鉶.")
                    Exit Sub
                End If
            End If

            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox(MENSAGEM_ERROR_PROVIDER, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = MENSAGEM_GRAVANDO4
            Application.DoEvents()

            Loading_Inicia(False)

            ' State 0 is the closed state. The shared recordset is opened over the whole table
            ' with a dynamic, pessimistic cursor only when it is closed, and is reused after that.
            If TbNotaFaturamentoParcelas.State = 0 Then
                Comando_SQL = "Select * from Tb_Notas_Faturamento_Parcelas "
                TbNotaFaturamentoParcelas.Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Comando_SQL = String.Empty
            End If

            ' A non-numeric installment number means a new row: AddNew, then the next number from
            ' Busca_MaxItem for this launch. Otherwise the fields below overwrite whatever record
            ' the recordset is positioned on.
            If Not IsNumeric(ed_NrParcela.Text) Then
                TbNotaFaturamentoParcelas.AddNew()

                ed_NrParcela.Text = Funcoes.Busca_MaxItem("Nr_Parcela", "Tb_Notas_Faturamento_Parcelas", "And Cod_Lancamento = " & Val(Dados_Cabecalho.Cod_Lancamento.Text))

                TbNotaFaturamentoParcelas.Fields("Nr_Parcela").Value = ed_NrParcela.Text
                TbNotaFaturamentoParcelas.Fields("Cod_Usuario").Value = Codigo_Usuario
            End If

            TbNotaFaturamentoParcelas.Fields("Cod_Lancamento").Value = ed_Lancamento.Text
            TbNotaFaturamentoParcelas.Fields("Cod_Empresa").Value = Codigo_Usuario
            TbNotaFaturamentoParcelas.Fields("Dt_Vencimento").Value = txt_DtVencimento.Text
            TbNotaFaturamentoParcelas.Fields("Nr_Parcela").Value = ed_NrParcela.Text

            TbNotaFaturamentoParcelas.Fields("Vl_Parcela").Value = CDbl(txt_VlParcela.Text)

            ' A blank or non-numeric carteira is stored as a database null.
            If IsNumeric(txt_Carteira.Text) Then
                TbNotaFaturamentoParcelas.Fields("Num_Carteira").Value = txt_Carteira.Text
            Else
                TbNotaFaturamentoParcelas.Fields("Num_Carteira").Value = DBNull.Value
            End If

            ' The timestamp comes from the server clock rather than the local machine.
            TbNotaFaturamentoParcelas.Fields("Dt_Cadastro").Value = Funcoes.Busca_DataHora_Servidor(4)

            TbNotaFaturamentoParcelas.Update()

            ' Values are recomputed against the note total only when lbl_ID holds a number.
            If IsNumeric(lbl_ID.Text) Then
                Procedures.Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, ed_NrParcela.Text, Dados_Cabecalho.Vl_Total.Text, Vl_Parcela_Localizada, dgv_Detalhamento, st_Status, False, Dados_Cabecalho.Cod_Forma_Pagamento.Text)
            End If

            frm_Principal.st_Status.Text = "Carregando nova parcela inclu韉a ..."

            ' The saved installment is reloaded by number, so the form shows what was stored.
            Codigo_Pesquisado = ed_NrParcela.Text
            Call Localizar()

            Carrega_Totais_Parcelas()

            st_Status.Text = MENSAGEM_ALTERAR

        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (state 1) and on a
            ' record, so the failed row is not left pending in the shared recordset.
            If TbNotaFaturamentoParcelas.State = 1 AndAlso Not TbNotaFaturamentoParcelas.BOF AndAlso Not TbNotaFaturamentoParcelas.EOF Then TbNotaFaturamentoParcelas.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & ".Erro em " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
