' Edits the installments of one note from the other-notes form: it loads a single installment row
' of T_Nota_Emitida_Parcelas into the fields, saves it back, deletes it, or clears the form for a
' new one, keeping the note's installment totals in step. The header is copied from
' frm_Outras_Notas first, and ed_Nota must hold the note code before any query runs, because every
' SQL filter uses it. The form-level recordset TbNotaEmitidaParcelas is shared: Localizar leaves
' it open on the loaded row, and Gravar updates that row or adds one. Codigo_Pesquisado passes the
' item to reload into Localizar. Vl_Parcela_Localizada keeps the value as loaded, for
' recalculating the other installments.
Option Strict Off
Option Explicit On
Imports ADODB

Partial Public Class frm_Outras_Notas_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status text restored at the end of each successful operation.
    ''' </summary>
    Private Const Mensagem_Padrao As String = "Pronto."
    ' Installment number and value passed to Atualiza_Valor_Parcelas when all installments are recalculated.
    Private Const Codigo_Operacao_Financeira As String = "0"

    Private Sub Cancelar()
        Try
            ' With an installment number on screen, cancelling reloads it from the database and
            ' discards edits; otherwise the form is cleared back to the initial button state.
            If IsNumeric(ed_NrParcela.Text) Then
                Codigo_Pesquisado = ed_NrParcela.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()

        Try

            ' Keyboard shortcuts can reach this method, so the button state is checked as well as
            ' the click.
            If Not btn_Excluir.Enabled Then Exit Sub

            If Not IsNumeric(ed_NrParcela.Text) Then
                MsgBox("Número da parcela não informado para exclusão !", vbCritical + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If
            st_Status.Text = "Excluindo parcela ..."
            Application.DoEvents()
            If IsNumeric(ed_NrParcela.Text) Then
                If MsgBox("Tem Certeza que deseja excluir a parcela !" & ed_NrParcela.Text & " ? ", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    ' Deletes by note and item number. For example, note 150 and installment 3
                    ' give "Nr_Nota = 150 And Num_Item = 3;".
                    Deleta_Dados("T_Nota_Emitida_Parcelas", "Nr_Nota = " & ed_Nota.Text & " And Num_Item = " & ed_NrParcela.Text & ";")
                    ' Linha_Atual moves back one row because a row was removed, and the remaining
                    ' installments are then renumbered.
                    Linha_Atual = Linha_Atual - 1
                    Call Atualiza_Numero_Parcelas()
                End If
            Else
                If MsgBox("Tem Certeza que deseja excluir todas as parcelas com estes dados pesquisados !", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' The grid is reloaded and every installment's value recalculated against the note
            ' total. After that the totals are refreshed, and Novo(2) closes the recordset so the
            ' next save adds a new row.
            Call Carrega_Dat_Parcelas()
            Call Atualiza_Valor_Parcelas(Me, ed_Nota.Text, Codigo_Operacao_Financeira, frm_Outras_Notas.ed_VlTotalNF.Text, Codigo_Operacao_Financeira, dgv_Detalhamento, st_Status, True, frm_Outras_Notas.txt_FrPagto.Text)
            Call Carrega_Totais_Parcelas()
            Call Novo(2)
            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()

            st_Status.Text = Mensagem_Padrao

        Catch EX As Exception
            Trata_Erros(EX.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Dim SQL As String

        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            ' The TAB moves focus out of the current field, so its value is committed before the
            ' fields are formatted and checked.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Conferindo preenchimentos do cadastro ..."
            Application.DoEvents()

            ' This flags a zero or negative installment value. The check compares the text against
            ' 0 under Option Strict Off.
            If txt_VlParcela.Text <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "Número da parcela não informado !")
            If Not IsDate(txt_DtVencimento.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de vencimento não informada !")

            If IsDate(ed_DtEmissao.Text) Then
                ' The edit is refused when the emission date falls outside what
                ' Verifica_Dias_Alterar_Dados allows.
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then Exit Sub
            End If

            If IsDate(txt_DtVencimento.Text) Then
                ' A due date earlier than the parent form's emission date blocks the save at once,
                ' without going through the error summary below.
                If CDate(txt_DtVencimento.Text) < CDate(frm_Outras_Notas.txt_DtEmissao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de vencimento menor que data de emissão !")
                    Exit Sub
                End If
            End If

            ' All field errors found so far are reported together, and focus goes to the first
            ' flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Operação inválida! Existem itens com dados inconsistentes", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Gravando os dados ..."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbNotaEmitidaParcelas
                If .State = ObjectStateEnum.adStateClosed Then
                    ' The "1 = 2" filter opens an empty recordset that carries only the table's
                    ' columns, so AddNew can append a row without reading data.
                    SQL = "SELECT * FROM T_Nota_Emitida_Parcelas Where 1 = 2;"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = ""
                End If
                ' With no installment number on screen this is a new row. It takes the next item
                ' number for the note from Busca_MaxItem and records the creating user. Otherwise
                ' the row left open by Localizar is edited in place.
                If Not IsNumeric(ed_NrParcela.Text) Then
                    .AddNew()
                    ed_NrParcela.Text = Busca_MaxItem("Num_Item", "T_Nota_Emitida_Parcelas", " Where Nr_Nota = " & frm_Outras_Notas.lbl_Cod.Text)
                    .Fields("Num_Item").Value = ed_NrParcela.Text
                    .Fields("Cd_Usuario").Value = Codigo_Usuario
                End If
                .Fields("Nr_Nota").Value = ed_Nota.Text
                .Fields("Num_Caixa").Value = Codigo_Usuario
                .Fields("Dt_Vencimento").Value = txt_DtVencimento.Text
                .Fields("Num_Item").Value = ed_NrParcela.Text
                .Fields("Vl_Documento").Value = CDbl(txt_VlParcela.Text)
                .Fields("Dt_Atualizacao").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            ' lbl_ID holds a number only after Localizar has loaded an existing row. In that case
            ' the other installments are rebalanced using the old value in Vl_Parcela_Localizada.
            If IsNumeric(lbl_ID.Text) Then
                Call Atualiza_Valor_Parcelas(Me, ed_Nota.Text, ed_NrParcela.Text, _
                frm_Outras_Notas.ed_VlTotalNF.Text, Vl_Parcela_Localizada, dgv_Detalhamento, st_Status, False, frm_Outras_Notas.txt_FrPagto.Text)
            End If
            frm_Principal.st_Status.Text = "Atualizando as informações na tabela ..."
            ' The saved row is reloaded so the screen shows the stored values and dates.
            Codigo_Pesquisado = ed_NrParcela.Text
            Call Localizar()
            Call Carrega_Totais_Parcelas()
            If X_Novo_Registro_Item Then
                ' When X_Novo_Registro_Item is set, the shortcut for the New command is sent, so
                ' entry continues with a blank installment.
                SendKeys.Send("%{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = Mensagem_Padrao

        Catch EX As Exception
            ' Pending changes are cancelled only when the recordset is open and positioned on a
            ' row.
            If TbNotaEmitidaParcelas.State = 1 AndAlso Not TbNotaEmitidaParcelas.BOF AndAlso Not TbNotaEmitidaParcelas.EOF Then TbNotaEmitidaParcelas.CancelUpdate()
            Trata_Erros(EX.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Localizar()

        Dim SQL As String

        Try

            ' Codigo_Pesquisado set to 0 means nothing to look up. It is reset to 0 after each
            ' query, so each request is used only once.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Localizando os dados no banco ..."
            Application.DoEvents()

            Call Loading_Inicia(False)
            With TbNotaEmitidaParcelas
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' For example, item 3 of note 150 gives "WHERE Num_Item = 3 And Nr_Nota = 150;".
                ' The recordset stays open on this row, so Gravar can update it.
                SQL = "SELECT * FROM T_Nota_Emitida_Parcelas WHERE Num_Item = " & Codigo_Pesquisado & " And Nr_Nota = " & ed_Nota.Text & ";"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                SQL = ""
                ' When no row matches, the form stays cleared from Type_Cast, and the buttons are
                ' put in the loaded state.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                If IsNumeric(.Fields("ID").Value) Then lbl_ID.Text = .Fields("ID").Value
                If IsNumeric(.Fields("Num_Item").Value) Then ed_NrParcela.Text = .Fields("Num_Item").Value
                If IsNumeric(.Fields("Vl_Documento").Value) Then txt_VlParcela.Text = .Fields("Vl_Documento").Value
                If IsDate(.Fields("Dt_Vencimento").Value) Then txt_DtVencimento.Text = .Fields("Dt_Vencimento").Value
                If IsDate(.Fields("Dt_Cadastro").Value) Then lbl_DtCadastro.Text = .Fields("Dt_Cadastro").Value
                If IsDate(.Fields("Dt_Atualizacao").Value) Then lbl_DtAtualizacao.Text = .Fields("Dt_Atualizacao").Value
                dtp_Vencimento.Value = txt_DtVencimento.Text
                ' Kept as loaded, so Gravar can pass the previous value when it recalculates the
                ' other installments.
                Vl_Parcela_Localizada = txt_VlParcela.Text
                st_Status.Text = "Carregando dados dos usuários ..."
                Application.DoEvents()
                If Not IsDBNull(.Fields("Cd_Usuario").Value) Then lbl_Usuario.Text = .Fields("Cd_Usuario").Value
                If Not IsDBNull(.Fields("Cd_Usuario_At").Value) Then lbl_UsuarioAt.Text = .Fields("Cd_Usuario_At").Value
            End With
            Call Carrega_Totais_Parcelas()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = Mensagem_Padrao

        Catch EX As Exception
            Trata_Erros(EX.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Novo(ByVal Comando As Byte)

        Try

            ' Nothing is done when the parent note's status is 2 or 99.
            If CDbl(frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(frm_Outras_Notas.ed_Status.Text) = 99 Then Exit Sub

            st_Status.Text = "Criando um novo registro ..."
            Application.DoEvents()
            ' Comando 0 is a user request. If editing is under way (Edit disabled), the user is
            ' asked whether to save first.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Deseja gravar as alterações efetuada no item atual ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Comando 2 closes the recordset. The next Gravar then opens an empty one and adds a
            ' row instead of overwriting the last one loaded.
            If Comando = 2 Then
                If TbNotaEmitidaParcelas.State = ObjectStateEnum.adStateOpen Then TbNotaEmitidaParcelas.Close()
            End If

            Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = Mensagem_Padrao

        Catch EX As Exception
            Trata_Erros(EX.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Carregando dados cadastrais ..."
            Application.DoEvents()

            ' ed_Nota is the note code that all of this form's SELECT and DELETE filters use, so
            ' it must be filled before them.
            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Entidade.Text = frm_Outras_Notas.txt_Entidade.Text
            lab_Entidade.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text
            ed_Carteira.Text = frm_Outras_Notas.txt_Carteira.Text
            lab_Carteira.Text = frm_Outras_Notas.lbl_Carteira.Text
            ed_FrPagto.Text = frm_Outras_Notas.txt_FrPagto.Text
            lab_FrPagto.Text = frm_Outras_Notas.lbl_FrPagto.Text
            ' The note's total value shown here is the same one used when installment values are
            ' recalculated.
            ed_VlLancamento.Text = frm_Outras_Notas.ed_VlTotalNF.Text

            st_Status.Text = Mensagem_Padrao

        Catch EX As Exception
            Trata_Erros(EX.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

End Class
