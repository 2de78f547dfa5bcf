' Handles four toolbar actions of the simplified service order form: printing the DAV document,
' entering edit mode, cancelling an edit and deleting an order. Each routine reads the order
' number from lbl_Cod and the status code from ed_Status; a non-numeric lbl_Cod means the order
' has not been saved yet. Progress text goes to the main form's status bar, followed by DoEvents
' so it repaints before the slower steps. Deletion first checks for links to invoices, sales
' orders, budgets, requisitions and production orders, and removes the child rows and then the
' main TBL_ORDEM_SERVICO row only when all of these checks pass. Every routine sends exceptions to
' Trata_Erros along with the method name.
Imports System.Math
Imports ADODB
Imports Newtonsoft
Imports [Hash] = Newtonsoft.Json.Linq

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Rotulos"

    ''' <summary>
    ''' Prints the DAV for the current order. The order must have a number, so an unsaved form is
    ''' saved first through Gravar(0), and printing stops if it still has no number afterwards.
    ''' </summary>
    Private Sub Relatorio_DAV()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' The save prompt appears only when the status is not 7, the permission row allows
                ' X_ALTERAR and btn_Editar is disabled. Answering No prints whatever is already
                ' stored.
                If ed_Status.Text <> "7" AndAlso ((TbPermissoes.Fields("X_ALTERAR").Value = True) AndAlso (btn_Editar.Enabled = False)) Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If

            ' The X_PDV block comes after the save step, so the record may already have been saved
            ' when printing is refused.
            If (X_PDV) Then
                MsgBox("MÓDULO BLOQUEADO DE ACORDO COM A PERSONALIZAÇÃO!" & vbNewLine &
                       vbNewLine & "UTILIZE O MÓDULO PAF-ECF PARA EMISSÃO DE ORDEM DE SERVIÇO!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If


            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' frm_Chamou and Ds_Formula_Relatorio are shared values and must be set before
            ' Centra_Relatorio is called. The formula limits the report to the current order; for
            ' example, order 152 gives {SEL_ORDEM_SERVICO.CD_ORDEM} = 152.
            frm_Chamou = Me.Name & "_DAV"
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO.CD_ORDEM} = " & lbl_Cod.Text

            Centra_Relatorio("rel_DAV_OS.lay", "DAV.", "DAV-OS - Documento Auxiliar de Venda", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form into edit mode through Controla_Botoes(3), but only after the status,
    ''' button and date checks pass.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' Status 2 blocks editing unless X_OBS_Transporte is set. When it is set, the warning
            ' is shown and the routine continues to the checks below.
            If ed_Status.Text = "2" Then
                If Not X_OBS_Transporte Then
                    MsgBox("Não é Possível Alterar uma Ordem de Serviço Concluída/Finalizada.", MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                Else
                    MsgBox("Ordem de Serviço Concluída/Finalizada!" & vbNewLine & vbNewLine & "APENAS AS OBSERVAÇÕES DE TRANSPORTE PODEM SER ALTERADAS.", MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                End If
            End If


            ' The status is compared with the number 7 only after IsNumeric succeeds, so a blank
            ' or text status skips this check and raises no conversion error.
            If IsNumeric(ed_Status.Text) Then
                'Status Trancado
                If ed_Status.Text = 7 Then
                    MsgBox("Status do Lançamento não Permite Editar/Alterar Dados!", MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' A disabled Editar button ends the routine here, so the date check and the button
            ' change run only when editing is offered.
            If Not btn_Editar.Enabled Then Exit Sub

            ' A False result from the date check leaves the buttons as they were.
            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards pending changes. A saved order is read again through Localizar using
    ''' Codigo_Pesquisado, while an unsaved form is passed to Type_Cast and the buttons return to
    ''' state 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current order only after a series of link checks. Each check fills Ls_Msg, and
    ''' any non-blank message stops the deletion before any row is removed.
    ''' </summary>
    Private Sub Excluir()
        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Lançamento de Entrada Número : " & lbl_Cod.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Verificando Nota Fiscal Vinculada."
                System.Windows.Forms.Application.DoEvents()

                Dim Ls_Sql As String = ""
                Dim Ls_Msg As String = ""
                Dim TbTemp As New ADODB.Recordset

                ' The client-side cursor gives a real RecordCount, which the branches below depend
                ' on.
                TbTemp.ActiveConnection = CnBanco
                TbTemp.CursorLocation = CursorLocationEnum.adUseClient

                With TbTemp
                    If .State = 1 Then .Close()
                    Ls_Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Ls_Sql)
                    Ls_Sql = String.Empty
                    ' When there are two or more invoices, only the first two lancamento codes go
                    ' into the message; for example, rows 10, 11 and 12 give "10 e 11".
                    If .RecordCount > 1 Then
                        Ls_Msg = "IMPOSSÍVEL EXCLUIR!" & vbNewLine & vbNewLine & "Ordem de Serviço já Faturada nos Lançamentos de Venda Números: " & .Fields("CD_LANCAMENTO").Value & " e "
                        .MoveNext()
                        Ls_Msg &= .Fields("CD_LANCAMENTO").Value
                    ElseIf .RecordCount = 1 Then
                        Ls_Msg = "IMPOSSÍVEL EXCLUIR!" & vbNewLine & vbNewLine & "Ordem de Serviço já Faturada no Lançamento de Venda Número: " & .Fields("CD_LANCAMENTO").Value
                    End If
                    If .State = 1 Then .Close()
                End With

                If Trim(Ls_Msg) <> "" Then
                    MsgBox(Ls_Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Pedidos Vinculados."
                System.Windows.Forms.Application.DoEvents()

                With TbTemp
                    If .State = 1 Then .Close()
                    Ls_Sql = "SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Ls_Sql)
                    Ls_Sql = String.Empty
                    ' The sales order result is not shown here. Ls_Msg carries into the budget
                    ' check and is displayed at the next blank test.
                    If .RecordCount > 1 Then
                        Ls_Msg = "IMPOSSÍVEL EXCLUIR!" & vbNewLine & vbNewLine & "Ordem de Serviço já Vinculada nos Pedidos de Venda Números: " & .Fields("CD_PEDIDO").Value & " e "
                        .MoveNext()
                        Ls_Msg &= .Fields("CD_PEDIDO").Value
                    ElseIf .RecordCount = 1 Then
                        Ls_Msg = "IMPOSSÍVEL EXCLUIR!" & vbNewLine & vbNewLine & "Ordem de Serviço já Vinculada nos Pedidos de Venda Número: " & .Fields("CD_PEDIDO").Value
                    End If
                    If .State = 1 Then .Close()
                End With

                'Traz o CD_Orcamento para verificação
                Dim LsCodOrcamento As String
                LsCodOrcamento = Funcoes.Verifica_Orcamento_Viculado_Ordem_Servico(lbl_Cod.Text)

                ' Any non-empty budget code replaces whatever Ls_Msg held with the budget message.
                If LsCodOrcamento <> "" Then
                    Ls_Msg = "IMPOSSÍVEL EXCLUIR!" & vbNewLine & vbNewLine & "Ordem de Serviço possui Orçamento vinculado, Código do Orçamento: " & vbNewLine
                    Ls_Msg &= LsCodOrcamento
                End If

                If Trim(Ls_Msg) <> "" Then
                    MsgBox(Ls_Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If


                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Requisições Vinculadas."
                System.Windows.Forms.Application.DoEvents()

                With TbTemp
                    If .State = 1 Then .Close()
                    Ls_Sql = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Ls_Sql)
                    Ls_Sql = String.Empty
                    ' Every linked requisition gets its own line. The heading is added only while
                    ' Ls_Msg is still blank, so the first row writes the heading plus its number
                    ' and later rows add just their numbers.
                    If .RecordCount > 0 Then
                        While Not .EOF
                            If Trim(Ls_Msg) = "" Then
                                Ls_Msg = "IMPOSSÍVEL EXCLUIR!" & vbNewLine & vbNewLine & "Ordem de Serviço já Vinculada nas Requisições Abaixo: " & vbNewLine
                                Ls_Msg = Ls_Msg & "Requisição Nr.: " & .Fields("CD_REQUISICAO").Value & vbNewLine
                            Else
                                Ls_Msg = Ls_Msg & "Requisição Nr.: " & .Fields("CD_REQUISICAO").Value & vbNewLine
                            End If
                            .MoveNext()
                        End While
                    End If
                    If .State = 1 Then .Close()
                End With

                If Trim(Ls_Msg) <> "" Then
                    MsgBox(Ls_Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Ordem de Produção Vinculada."
                System.Windows.Forms.Application.DoEvents()
                ' Looks up CD_ENTRADA in TBL_ORDEM_PRODUCAO for this order. Only a numeric result
                ' counts as a linked production order.
                Dim LsCodOrdemProducao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTRADA", "TBL_ORDEM_PRODUCAO", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")
                If IsNumeric(LsCodOrdemProducao) Then
                    MsgBox("Existe Ordem de Produção Vinculada a Ordem de Serviço Atual!" & vbNewLine & "Impossível Excluir." & vbNewLine & "Lançamento de Ordem de Produção Nr.: " & LsCodOrdemProducao, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                If (TbTemp.State = 1) Then
                    TbTemp.Close()
                End If

                ' The recordset is released here because none of the deletions below use it.
                TbTemp = Nothing
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                System.Windows.Forms.Application.DoEvents()
                ' Deletion starts only at this point, after every check has passed. The child
                ' tables are cleared first and the main TBL_ORDEM_SERVICO row is removed last.
                Loading_Inicia(False)
                'Vou começar a Excluir dos Sub Arquivos
                Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS", "CD_ORDEM", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO", "CD_ORDEM", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE", "CD_ORDEM", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM", lbl_Cod.Text)

                Deleta_Dados("DBO.TBL_ORDEM_SERVICO_PARCELAS", $"(CD_ORDEM = {lbl_Cod.Text})")
                ' The payment methods table is keyed by CD_LANCAMENTO instead of CD_ORDEM, but it
                ' is filtered with the same order number.
                Deleta_Dados("DBO.TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO", $"(CD_LANCAMENTO = {lbl_Cod.Text})")

                'Agora deleta o Arquivo Principal
                Deleta_Dados("TBL_ORDEM_SERVICO", "(CD_ORDEM = " & lbl_Cod.Text & ")")
            Else
                ' An unsaved form has nothing stored in the database, so confirming here only
                ' resets the form through Novo(2).
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Novo(2) runs both after a completed deletion and after cancelling an unsaved entry.
            Novo(2)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
