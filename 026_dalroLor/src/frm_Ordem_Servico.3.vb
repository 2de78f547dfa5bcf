' Handles the actions on a service order shown in this form: printing the DAV-OS report, entering
' edit mode, discarding changes and deleting the order. Every method treats a numeric lbl_Cod.Text
' as the key of a saved order and a non-numeric one as an unsaved entry. ed_Status.Text gates the
' flow: "7" blocks both editing and the save prompt before printing, and "2" restricts editing.
' Progress is written to frm_Principal.st_Status, and Application.DoEvents is called so the text
' repaints before slow work. Each method catches its own exceptions and passes them to Trata_Erros
' with the method name.
Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    Private Sub Relatorio_DAV()
        Try
            ' An unsaved order is saved first. If lbl_Cod.Text is still not numeric afterwards,
            ' the report is abandoned, because the report filter below needs a numeric order code.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For a saved order, the user is only asked whether to save when the status is not
                ' "7", the X_ALTERAR permission is True and btn_Editar is disabled.
                If ed_Status.Text <> "7" Then
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If
            ' The X_PDV block is checked only after any save above, so a save can still happen
            ' even when printing is then refused.
            If X_PDV = True Then
                MsgBox("MÓDULO BLOQUEADO DE ACORDO COM A PERSONALIZAÇÃO!" & vbCrLf & vbCrLf & _
                       "UTILIZE O MÓDULO PAF-ECF PARA EMISSÃO DE ORDEM DE SERVIÇO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' frm_Chamou and Ds_Formula_Relatorio are the values the report path reads. The
            ' formula limits the report to this order; for code 15 it becomes
            ' {SEL_ORDEM_SERVICO.CD_ORDEM} = 15.
            frm_Chamou = Me.Name & "_" & "DAV"
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO.CD_ORDEM} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_DAV_OS.lay", "DAV.", "DAV-OS - Documento Auxiliar de Venda", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The situation rule applies only when txt_Status_Situacao holds a number. A blank or
            ' non-numeric situation skips this check.
            If IsNumeric(txt_Status_Situacao.Text) Then
                If sitPermiteAlterar = False Then
                    MsgBox("Situação do Lançamento não Permite Editar/Alterar Dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            ' ed_Status.Text is compared with the number 7 here, while elsewhere it is compared
            ' with the string "7".
            If ed_Status.Text = 7 Then
                MsgBox("Status do Lançamento não Permite Editar/Alterar Dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Status "2" blocks editing unless X_OBS_Transporte is True. In that case the user is
            ' only warned, and execution continues into edit mode.
            If ed_Status.Text = "2" Then
                If X_OBS_Transporte = False Then
                    MsgBox("Não é Possível Alterar uma Ordem de Serviço Concluída/Finalizada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    MsgBox("Ordem de Serviço Concluída/Finalizada!" & vbCrLf & vbCrLf & _
                           "APENAS AS OBSERVAÇÕES DE TRANSPORTE PODEM SER ALTERADAS.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If
            ' The btn_Editar check runs after the status messages, so those messages can still
            ' appear when editing is not available.
            If btn_Editar.Enabled = False Then Exit Sub
            If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub
            ' Edit mode is entered only after the age check on lbl_DtCadastro passes.
            ' Controla_Botoes(3) then switches the buttons.
            Call Controla_Botoes(3)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved order is reloaded through Localizar, using Codigo_Pesquisado as the search
            ' key, which throws away unsaved edits. An unsaved entry is cleared with Type_Cast and
            ' the buttons are reset with Controla_Botoes(1).
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            Dim Ds_SQL As String
            Dim Ds_Msg As String
            Dim Ds_Chave_Or, Ds_Code_OF As String
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A saved order must pass every link check below before anything is deleted. If there
            ' is no saved code, the user only confirms abandoning the entry.
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes "No" the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Lançamento de Entrada Número : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Verificando Nota Fiscal Vinculada."
                Application.DoEvents()
                'VERIFICA SE OS PEDIDOS ESTAO VINCULADOS A NOTAS FISCAIS.
                Ds_SQL = ""
                Ds_Msg = ""
                Dim TbSelecao As New ADODB.Recordset
                TbSelecao.ActiveConnection = CnBanco : TbSelecao.CursorLocation = 3
                With TbSelecao
                    If .State = 1 Then .Close()
                    ' One TbSelecao recordset is reused for all of these queries. It is closed
                    ' before each reopen, and it is also closed on every early exit.
                    Ds_SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbSelecao, Ds_SQL)
                    Ds_SQL = String.Empty
                    ' When there are several billing entries, only the first two codes are joined
                    ' with " e ". For example, with rows 40, 41 and 42 the message shows "40 e
                    ' 41".
                    If .RecordCount > 1 Then
                        Ds_Msg = "IMPOSSÍVEL EXCLUIR!" & vbCrLf & vbCrLf & _
                                 "Ordem de Serviço já Faturada nos Lançamentos de Venda Números: " & .Fields("CD_LANCAMENTO").Value & " e "
                        .MoveNext()
                        Ds_Msg = Ds_Msg & .Fields("CD_LANCAMENTO").Value
                    ElseIf .RecordCount = 1 Then
                        Ds_Msg = "IMPOSSÍVEL EXCLUIR!" & vbCrLf & vbCrLf & _
                                 "Ordem de Serviço já Faturada no Lançamento de Venda Número: " & .Fields("CD_LANCAMENTO").Value
                    End If
                End With
                If Trim(Ds_Msg) <> "" Then
                    MsgBox(Ds_Msg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If TbSelecao.State = 1 Then TbSelecao.Close()
                    Exit Sub
                End If
                'VERIFICA SE OS PEDIDOS ESTAO VINCULADOS A UM PEDIDO DE VENDA...
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Pedidos Vinculados."
                Application.DoEvents()
                With TbSelecao
                    If .State = 1 Then .Close()
                    ' This query checks for sales orders that reference this service order, using
                    ' the same message pattern as the billing check.
                    Ds_SQL = "SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbSelecao, Ds_SQL)
                    Ds_SQL = String.Empty
                    If .RecordCount > 1 Then
                        Ds_Msg = "IMPOSSÍVEL EXCLUIR!" & vbCrLf & vbCrLf & _
                                 "Ordem de Serviço já Vinculada nos Pedidos de Venda Números: " & .Fields("CD_PEDIDO").Value & " e "
                        .MoveNext()
                        Ds_Msg = Ds_Msg & .Fields("CD_PEDIDO").Value
                    ElseIf .RecordCount = 1 Then
                        Ds_Msg = "IMPOSSÍVEL EXCLUIR!" & vbCrLf & vbCrLf & _
                                 "Ordem de Serviço já Vinculada nos Pedidos de Venda Número: " & .Fields("CD_PEDIDO").Value
                    End If
                End With
                If Trim(Ds_Msg) <> "" Then
                    MsgBox(Ds_Msg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If TbSelecao.State = 1 Then TbSelecao.Close()
                    Exit Sub
                End If
                'VERIFICA SE EXISTE REQUISICOES VINCULADAS AO SERVICO...
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Requisições Vinculadas."
                Application.DoEvents()
                With TbSelecao
                    If .State = 1 Then .Close()
                    Ds_SQL = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbSelecao, Ds_SQL)
                    Ds_SQL = String.Empty
                    ' Each linked requisition adds its own line to Ds_Msg. That message is shown
                    ' by the check that follows the budget lookup.
                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            If Trim(Ds_Msg) = "" Then
                                Ds_Msg = "IMPOSSÍVEL EXCLUIR!" & vbCrLf & vbCrLf & _
                                         "Ordem de Serviço já Vinculada nas Requisições Abaixo: " & vbCrLf
                                Ds_Msg = Ds_Msg & "Requisição Nr.: " & .Fields("CD_REQUISICAO").Value & vbCrLf
                            Else
                                Ds_Msg = Ds_Msg & "Requisição Nr.: " & .Fields("CD_REQUISICAO").Value & vbCrLf
                            End If
                            .MoveNext()
                        Loop
                    End If
                End With
                'VERIFICA SE EXISTE ORCAMENTO VINCULADO.
                Ds_Chave_Or = Funcoes.Verifica_Orcamento_Viculado_Ordem_Servico(lbl_Cod.Text)
                ' A non-empty key returned by Verifica_Orcamento_Viculado_Ordem_Servico means a
                ' linked budget exists. Its message replaces the text in Ds_Msg.
                If Ds_Chave_Or <> "" Then
                    Ds_Msg = "IMPOSSÍVEL EXCLUIR!" & vbCrLf & vbCrLf & _
                             "Ordem de Serviço possui Orçamento vinculado, Código do Orçamento: " & vbCrLf
                    Ds_Msg = Ds_Msg & Ds_Chave_Or
                End If
                If Trim(Ds_Msg) <> "" Then
                    MsgBox(Ds_Msg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If TbSelecao.State = 1 Then TbSelecao.Close()
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Ordem de Produção Vinculada."
                Application.DoEvents()
                Ds_Code_OF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ENTRADA", "TBL_ORDEM_PRODUCAO", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")
                ' Busca_Campo_Tabela returns CD_ENTRADA from a matching TBL_ORDEM_PRODUCAO row. A
                ' numeric result means a production order is linked, so deletion stops.
                If IsNumeric(Ds_Code_OF) Then
                    MsgBox("Existe Ordem de Produção Vinculada a Ordem de Serviço Atual!" & vbCrLf & _
                           "Impossível Excluir." & vbCrLf & _
                           "Lançamento de Ordem de Produção Nr.: " & Ds_Code_OF, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If TbSelecao.State = 1 Then TbSelecao.Close()
                    Exit Sub
                End If

                If TbSelecao.State = 1 Then TbSelecao.Close()
                TbSelecao = Nothing
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                'EXCLUI SERVICO SELECIONADO...
                Call Loading_Inicia(False)
                ' The value defaults to 0 when no event row references this order. Val turns
                ' lbl_Cod.Text into the number used in the query.
                Dim _cdEvento = Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT CD_EVENTO FROM TBL_ENTIDADES_EVENTOS WHERE CD_ORDEM_SERVICO = {0}", Val(lbl_Cod.Text)), 0, False)

                ' The event row is kept; only its reference to this order is set to NULL before
                ' the order is removed.
                If _cdEvento > 0 Then
                    CnBanco.Execute(String.Format("UPDATE TBL_ENTIDADES_EVENTOS SET CD_ORDEM_SERVICO = NULL WHERE CD_EVENTO = {0}", _cdEvento))
                End If

                ' Child tables are emptied before the TBL_ORDEM_SERVICO row itself, so no child
                ' row is left pointing at a deleted header.
                Call Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS", "CD_ORDEM", lbl_Cod.Text)
                Call Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO", "CD_ORDEM", lbl_Cod.Text)
                Call Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM", lbl_Cod.Text)
                Call Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE", "CD_ORDEM", lbl_Cod.Text)
                Call Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM", lbl_Cod.Text)
                Call Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM", lbl_Cod.Text)
                Call Deleta_Dados("DBO.TBL_ORDEM_SERVICO_PARCELAS", String.Format("(CD_ORDEM = {0})", lbl_Cod.Text))
                ' Payment-form rows are matched on CD_LANCAMENTO, not CD_ORDEM, and use the same
                ' order code.
                Call Deleta_Dados("DBO.TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO", String.Format("(CD_LANCAMENTO = {0})", lbl_Cod.Text))
                Call Deleta_Dados("TBL_ORDEM_SERVICO", "(CD_ORDEM = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Both paths end here: after a deletion, or after confirming that an unsaved entry
            ' should be cancelled, Novo(2) resets the form.
            Call Novo(2)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
