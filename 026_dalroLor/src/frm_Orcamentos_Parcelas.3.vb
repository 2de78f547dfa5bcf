' Handles deleting and saving one installment row of a quote for whichever calling form is named
' in frm_Chamou_Parcelas ("frm_Orcamentos" or "frm_Orcamentos_Balcao"). That name decides which
' caller's due date, emission date, total, code and payment-terms fields are read. Gravar
' validates the fields, writes through the shared recordset TbOrcamentoParcelas, and then finds
' the saved row again through Codigo_Pesquisado and Localizar. After either change, the grid,
' installment values and totals are reloaded. Exceptions in both routines go to Trata_Erros.
Imports ADODB
Partial Public Class frm_Orcamentos_Parcelas
    Inherits System.Windows.Forms.Form

    Private Sub Excluir()

        Try

            ' Both routines check their button's Enabled state first, so the action follows the
            ' form's current button state whatever triggered it.
            If Me.btn_Excluir.Enabled = False Then Exit Sub

            'Verificar se campos numericos existem e estão preenchidos
            If Not IsNumeric(Me.ed_NrParcela.Text) Then MsgBox("Registro ainda não foi inserido, operação não permitida.", _
                                                               MsgBoxStyle.Critical, _
                                                               My.Application.Info.Title) : Exit Sub

            Me.st_Status.Text = "EXECUTANDO EXCLUSÃO..."
            ' DoEvents lets the status text repaint before the following work keeps the UI thread
            ' busy.
            System.Windows.Forms.Application.DoEvents()

            ' Any value other than the two known form names skips the due-date check entirely.
            Select Case frm_Chamou_Parcelas
                Case "frm_Orcamentos"
                    ' When Get_Lancamento_Vencido returns True the deletion is abandoned, and the
                    ' status text is left at the executing message.
                    If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) Then Exit Sub

                Case "frm_Orcamentos_Balcao"
                    If Get_Lancamento_Vencido(frm_Orcamentos_Balcao.txt_DtVencimento.Text, Me, True, False) Then Exit Sub

            End Select

            'Se estiver preenchido excluir.
            If IsNumeric(Me.ed_NrParcela.Text) Then

                ' vbDefaultButton2 makes No the default button, so pressing Enter cancels the
                ' deletion.
                If MsgBox("Excluir Parcela Nr. " & Me.ed_NrParcela.Text & " do Documento ?", _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, _
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' The WHERE clause is built by concatenation. Val turns non-numeric quote text
                ' into 0, while the installment number goes in as typed, since it already passed
                ' IsNumeric. For example, quote "15" and installment "3" give "WHERE (nr_orcamento
                ' = 15) AND (nr_parcela = 3)".
                Call Deleta_Dados("orcamentos_parcelas", "WHERE (nr_orcamento = " & Val(ed_Orcamento.Text) & ")" & _
                                  " AND (nr_parcela = " & Me.ed_NrParcela.Text & ")")

                ' Moves the shared row pointer Linha_Atual back by one, matching the single
                ' removed row.
                Linha_Atual -= 1

                'Atualiza Numero das Parcelas
                Call Atualiza_Numero_Parcelas()

            Else

                If MsgBox("Zerar informações da Parcela ?", _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, _
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            'Carrega DataGrid
            Call Carrega_Dat_Parcelas()

            'Carrega e Armazena Parcelas
            Select Case frm_Chamou_Parcelas

                Case "frm_Orcamentos"

                    ' After the reload, the values are recalculated with installment "0", old
                    ' value "0" and the flag True, using the caller's total and payment terms.
                    Call Atualiza_Valor_Parcelas(Me, Me.ed_Orcamento.Text, "0", frm_Orcamentos.ed_VlTotal.Text, "0", Me.dgv_Detalhamento, Me.st_Status, _
                                                 True, frm_Orcamentos.txt_FrPagto.Text)

                Case "frm_Orcamentos_Balcao"

                    ' The counter-sale caller supplies ed_VlTotalNF as its total instead of
                    ' ed_VlTotal.
                    Call Atualiza_Valor_Parcelas(Me, Me.ed_Orcamento.Text, "0", frm_Orcamentos_Balcao.ed_VlTotalNF.Text, "0", Me.dgv_Detalhamento, Me.st_Status, _
                                                 True, frm_Orcamentos_Balcao.txt_FrPagto.Text)

            End Select

            Call Carrega_Totais_Parcelas()

            Call Novo(2)

            ' Focus is requested only when the value field is enabled.
            If Me.txt_VlParcela.Enabled = True Then Me.txt_VlParcela.Focus()
            Me.st_Status.Text = "PRONTO."

        Catch ex As Exception

            ' The reported text ends with the running method's name, for example "... - Excluir".
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Dim Query As Recordset
        Dim SQL As String

        Try

            If Me.btn_Salvar.Enabled = False Then Exit Sub

            'Fazer os Format dos Campos
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "VERIFICANDO INFORMAÇÕES..."
            System.Windows.Forms.Application.DoEvents()

            'Verificar se existem campos mem branco
            If CDbl(Me.txt_VlParcela.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlParcela, "DIGITAR O VALOR DO VENCIMENTO.")
            ' These two checks only flag controls on the ErrorProvider and the save continues.
            ' Verifica_ErrorProvider stops it later. CDbl in the check above raises an exception
            ' on non-numeric text, which goes straight to Catch.
            If Not IsDate(Me.txt_DtVencimento.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, "DIGITAR A DT. VENCIMENTO")

            ' The day-limit check runs only when the emission date is a valid date, and a False
            ' result ends the save.
            If IsDate(Me.ed_DtEmissao.Text) Then If Not Verifica_Dias_Alterar_Dados(Me, Me.ed_DtEmissao.Text) Then Exit Sub

            Select Case frm_Chamou_Parcelas
                Case "frm_Orcamentos"
                    'Verificar a data de vencimento
                    If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) Then Exit Sub

                    'a data de vencimento não pode ser menor que a dt. base do documento
                    If IsDate(Me.txt_DtVencimento.Text) Then
                        ' Unlike the flags above, a due date earlier than the caller's emission
                        ' date is reported and ends the save at once.
                        If CDate(Me.txt_DtVencimento.Text) < CDate(frm_Orcamentos.txt_DtEmissao.Text) Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, "A data de vencimento da parcela não pode ser inferior a data base dos documentos.")
                            Exit Sub
                        End If
                    End If

                Case "frm_Orcamentos_Balcao"
                    'Verificar a data de vencimento
                    If Get_Lancamento_Vencido(frm_Orcamentos_Balcao.txt_DtVencimento.Text, Me, True, False) Then Exit Sub

                    'a data de vencimento não pode ser menor que a dt. base do documento
                    If IsDate(Me.txt_DtVencimento.Text) Then
                        If CDate(Me.txt_DtVencimento.Text) < CDate(frm_Orcamentos_Balcao.txt_DtEmissao.Text) Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, "A data de vencimento da parcela não pode ser inferior a data base dos documentos.")
                            Exit Sub
                        End If
                    End If

            End Select

            ' A non-numeric minimum is replaced by "0", so the comparison below cannot fail on
            ' conversion and any positive value passes.
            If Not IsNumeric(Vl_Minimo_Parcela) Then Vl_Minimo_Parcela = "0"

            frm_Principal.st_Status.Text = "VERIFICANDO O VALOR MINIMO DAS PARCELAS..."
            System.Windows.Forms.Application.DoEvents()

            'verifica se o valor da parcela não é inferior ao minimo permitido
            If CDbl(Me.txt_VlParcela.Text) < CDbl(Vl_Minimo_Parcela) Then
                ' The "#,##0.00" pattern shows a minimum of 1234.5 as 1,234.50 under an English
                ' culture.
                MsgBox("VALOR INFORMADO PARA A PARCELA, NÃO PODE SER INFERIOR AO VALOR MINIMO PERMITIDO." & vbNewLine & vbNewLine & _
                       "VALOR MININO: " & Format(CDbl(Vl_Minimo_Parcela), "#,##0.00"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Se existir erro-provider, apresentar mensagem e posicionar 
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' This point is reached only after every immediate-exit check passed, and it
                ' collects the flags set by the two earlier checks.
                MsgBox("INFORMAÇÃO(ÕES) INVALIDA(S) OU NÃO PREENCHIDOS." & vbNewLine & vbNewLine & _
                       "POR FAVOR, VERIFIQUE...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "GRAVANDO NOVAS INFORMAÇÕES..."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            'Inserir Itens de Parcela
            Query = TbOrcamentoParcelas

            ' State 0 means closed. The whole table is opened once with a dynamic cursor and
            ' pessimistic locking, and the recordset is reused by later calls while it stays open.
            If Query.State = 0 Then

                SQL = "SELECT * FROM orcamentos_parcelas"
                Query.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                SQL = String.Empty

            End If

            'é um novo registro
            If Not IsNumeric(Me.ed_NrParcela.Text) Then

                ' Only a new row gets its number from Busca_MaxItem, filtered by the caller's
                ' lbl_Cod, and only a new row gets the user fields and dt_emissao from
                ' Busca_DataHora_Servidor(4).
                Query.AddNew()

                Select Case frm_Chamou_Parcelas
                    Case "frm_Orcamentos"
                        Me.ed_NrParcela.Text = Busca_MaxItem("nr_parcela", "orcamentos_parcelas", "WHERE nr_orcamento = " & Val(frm_Orcamentos.lbl_Cod.Text))

                    Case "frm_Orcamentos_Balcao"
                        Me.ed_NrParcela.Text = Busca_MaxItem("nr_parcela", "orcamentos_parcelas", "WHERE nr_orcamento = " & Val(frm_Orcamentos_Balcao.lbl_Cod.Text))

                End Select

                Query.Fields("nr_parcela").Value = Me.ed_NrParcela.Text
                Query.Fields("CD_USUARIO").Value = Codigo_Usuario
                Query.Fields("cd_usuário_inc").Value = Codigo_Usuario
                Query.Fields("dt_emissao").Value = Busca_DataHora_Servidor(4)

            Else 'é uma alteração

            End If

            ' For an alteration no row is positioned here, so these fields are written to whatever
            ' row the shared recordset currently points at.
            Query.Fields("nr_orcamento").Value = Me.ed_Orcamento.Text
            Query.Fields("dt_vencimento").Value = Me.txt_DtVencimento.Text
            Query.Fields("nr_parcela").Value = Me.ed_NrParcela.Text
            Query.Fields("vl_parcela").Value = CDbl(Me.txt_VlParcela.Text)

            Query.Update()
            ' Setting the local variable to Nothing drops only this reference, and
            ' TbOrcamentoParcelas itself stays open for the next save.
            Query = Nothing

            Select Case frm_Chamou_Parcelas

                Case "frm_Orcamentos"
                    ' The recalculation runs only when lbl_ID holds a number. It passes the saved
                    ' installment number, Vl_Parcela_Localizada as the previous value, and the
                    ' flag False.
                    If IsNumeric(Me.lbl_ID.Text) Then

                        Call Atualiza_Valor_Parcelas(Me, Me.ed_Orcamento.Text, Me.ed_NrParcela.Text, frm_Orcamentos.ed_VlTotal.Text, Vl_Parcela_Localizada, Me.dgv_Detalhamento, _
                                                     Me.st_Status, False, frm_Orcamentos.txt_FrPagto.Text)

                    End If

                Case "frm_Orcamentos_Balcao"
                    If IsNumeric(Me.lbl_ID.Text) Then

                        Call Atualiza_Valor_Parcelas(Me, Me.ed_Orcamento.Text, Me.ed_NrParcela.Text, frm_Orcamentos_Balcao.ed_VlTotalNF.Text, Vl_Parcela_Localizada, Me.dgv_Detalhamento, _
                                                     Me.st_Status, False, frm_Orcamentos_Balcao.txt_FrPagto.Text)

                    End If

            End Select

            frm_Principal.st_Status.Text = "LOCALIZANDO INFORMAÇÕES SALVA..."

            ' CLng fails on non-numeric text, but by now ed_NrParcela holds either the typed
            ' number or the one from Busca_MaxItem.
            Codigo_Pesquisado = CLng(Me.ed_NrParcela.Text)
            Call Localizar()
            Call Carrega_Totais_Parcelas()

            'este procedimento ja esta chamando a liberação dos Bts_Mudar_Estados.
            If X_Novo_Registro_Item Then SendKeys.Send("%" & Busca_Descricao_Tecla(Cd_Novo) & "{ENTER}")
            ' When X_Novo_Registro_Item is set, the keystroke sent above starts a new entry before
            ' the status is reset.
            Me.st_Status.Text = "PRONTO."

        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open (State 1) and positioned on a
            ' record, which drops pending field edits before the error is reported.
            If TbOrcamentoParcelas.State = 1 AndAlso Not TbOrcamentoParcelas.BOF AndAlso Not TbOrcamentoParcelas.EOF Then TbOrcamentoParcelas.CancelUpdate()
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

End Class
