' Drives the record lifecycle of the transfer-request form: new, edit, view, save, delete, cancel
' and print. Controla_Botoes is the hub. Its Comando value 1 prepares a blank request, 3 opens the
' loaded one for editing and 4 sets the state after a load, each gated by the X_INCLUIR, X_ALTERAR
' and X_EXCLUIR flags in TbPermissoes. Gravar writes the header through the shared TbSolicitacao
' recordset and then reloads it with Localizar. All actions read lbl_Cod, where a numeric value
' marks a stored request and anything else an unsaved one, and Alterar, Excluir and Gravar exit at
' once when their button is disabled, so the modes set here decide which of them run.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando picks the mode; values other than 1, 3 and 4 only run the lot check and status
    ''' updates at the end. When the user has none of the include, delete and alter rights, the
    ''' first branch wins whatever Comando is: Habilita_Campo is called with 2 and the editing
    ''' buttons go off.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status text repaint before the work below.
            Application.DoEvents()

            Me.Tag = ""

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            ElseIf Comando = 1 Then
                If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                    Habilita_Campo(1, Me)
                    Me.btn_Salvar.Enabled = True
                    Me.btn_Excluir.Enabled = True
                Else
                    Habilita_Campo(2, Me)
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Excluir.Enabled = False
                End If

                Configura_Campos(Me)
                ' Both snapshots are reset to a single element (length 1), so the first mode-4
                ' call after a new record finds no prior snapshot to compare and only stores a
                ' baseline.
                ReDim Vetor_Dados_Atual(0)
                ReDim Vetor_Dados_Anterior(0)
                Me.btn_Novo.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Cancelar.Enabled = True

                Me.ed_NrItens.Text = 0

                frm_Principal.st_Status.Text = "Buscando dados da Filial."
                Me.txt_Filial.Text = Codigo_Filial
                ' The validating handlers are called directly, so the session's branch and status
                ' 1 are looked up as if typed. The same argument object is reused for both calls,
                ' and its Cancel flag is not read afterwards.
                Dim Argumentos As New CancelEventArgs
                Me.txt_Filial_Validating(Me, Argumentos)

                frm_Principal.st_Status.Text = "Validando Status."
                Me.ed_Status.Text = "1"
                Me.ed_Status_Validating(Me, Argumentos)

                Me.lbl_Outras_NF.Text = ""
                Me.lbl_Orcamento.Text = ""

                txt_DescCampo = ""
                Formata_Campos()

                Me.ControlarEdicaoLote()

                frm_Principal.ErrorProvider.Clear()
            ElseIf Comando = 3 Then
                ' Without alter rights mode 3 changes nothing here, and the form keeps its current
                ' buttons.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    Habilita_Campo(1, Me)

                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False

                    Configura_Campos(Me)

                    If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                        Me.btn_Excluir.Enabled = True
                    Else
                        Me.btn_Excluir.Enabled = False
                    End If

                    Me.btn_Cancelar.Enabled = True

                    Me.ControlarEdicaoLote()
                End If
            ElseIf Comando = 4 Then
                Habilita_Campo(2, Me)

                If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                    Me.btn_Novo.Enabled = True
                Else
                    Me.btn_Novo.Enabled = False
                End If
                Me.btn_Salvar.Enabled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    Me.btn_Editar.Enabled = True
                Else
                    Me.btn_Editar.Enabled = False
                End If

                Me.btn_Excluir.Enabled = False
                Me.btn_Cancelar.Enabled = False

                frm_Principal.ErrorProvider.Clear()

                ' Audit step: the screen is captured and, when a previous snapshot of more than
                ' one element exists, both are handed to Grava_Vetor_Dados_Tela with the request
                ' code. For example, a mode-1 reset leaves length 1, so that call is skipped and
                ' the capture just becomes the new baseline.
                Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                If Vetor_Dados_Anterior.Length > 1 Then
                    Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_SOLICITACAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                End If
                Vetor_Dados_Anterior = Vetor_Dados_Atual
            End If

            ' Runs after every mode, so the lot controls follow the product currently shown.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, label_Lote, txt_Lote, lbl_Lote, btn_Lote, False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' An unsaved request is saved first. If lbl_Cod is still not numeric afterwards, the
            ' save did not complete (disabled Salvar or failed validation), and the report is
            ' dropped because its filter needs the code.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            frm_Chamou = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Restricts the report to the current request; for example, code 57 gives
            ' "{SEL_COMPRAS_SOLICITACAO.CD_SOLICITACAO} = 57".
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_SOLICITACAO} = " + lbl_Cod.Text

            Centra_Relatorio("rel_Compras_Solicitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Transferência", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Status 2 marks a finished request. CDbl throws on non-numeric status text, which
            ' ends in the Catch.
            If CDbl(Me.ed_Status.Text) = 2 Then
                MsgBox("Atenção... Solicitação de Transferência Nr. " & lbl_Cod.Text & " FINALIZADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            ElseIf btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Call Controla_Botoes(3)
            If txt_Filial_Destino.Enabled = True Then
                txt_Filial_Destino.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A stored request is discarded by reloading it through Localizar. An unsaved one is
            ' reset with Type_Cast and brought back to blank new mode.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer.
                If MsgBox("Confirma Exclusão da Solicitação de Transferência : " + lbl_Cod.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Dim Cd_Cotacao As String 'Coterá o Código da Cotação.
                ' Any numeric CD_COTACAO found for this request blocks the delete.
                Cd_Cotacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_COTACAO", "TBL_COMPRAS_COTACAO", "CD_SOLICITACAO = " + lbl_Cod.Text, "", "")
                If IsNumeric(Cd_Cotacao) Then
                    MsgBox("Existe Cotação Vinculada à Solicitação Atual!" & vbCrLf & "Impossível Excluir." & vbCrLf & "Cotação Vinculada: " & Cd_Cotacao, vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' The items are removed before the header row they belong to.
                Deleta_RegTabela("DBO.TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO", lbl_Cod.Text)
                Deleta_Dados("TBL_COMPRAS_SOLICITACAO", "(CD_SOLICITACAO = " + lbl_Cod.Text + ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both the delete path and the unsaved-cancel path end here, with Novo(2) and focus on
            ' the destination branch.
            Call Novo(2)

            If txt_Filial_Destino.Enabled = True Then
                txt_Filial_Destino.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Moves focus off the field being typed in before the checks below. The DoEvents that
            ' follows lets pending messages run.
            SendKeys.Send("{TAB}") 'Joga Foco no Próximo Botão
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed rule attaches a message to its control. Nothing stops at this point;
            ' Verifica_ErrorProvider below decides whether saving goes on.
            If Not (IsNumeric(txt_Filial_Destino.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Destino, "Código da Filial Destino é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsNumeric(txt_Filial.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsNumeric(ed_Status.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(Me.txt_Requisitante.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Requisitante, "Nome do Requisitante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Origin and destination are compared only once an origin is filled in, and the error
            ' is placed on the destination field.
            If (Not txt_Filial.Text.Equals("")) Then
                If (Not ValidarFilialOrigemDestinoDiferentes(txt_Filial)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Destino, MENSAGEM_ERRO_CODIGO_FILIAIS_IGUAIS, ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Empty messages are set on the item entry fields, so only the header rules above
            ' count when the error check runs.
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Ds_Script As String = ""
            ' The recordset is reopened on every save. The CD_SOLICITACAO = 0 query gives an empty
            ' set to append to for a new request, and the code query gives the stored row to edit.
            ' Pessimistic locking holds that row until Update.
            With TbSolicitacao
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Ds_Script = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = 0)" 'Busca o Registro Vazio para Adicionar Novo Registro.
                    .Open(Ds_Script, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Ds_Script = String.Empty
                Else
                    .Close()
                    If Not (IsNumeric(lbl_Cod.Text)) Then
                        Ds_Script = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = 0)" 'Busca o Registro Vazio para Adicionar Novo Registro.
                        .Open(Ds_Script, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Ds_Script = String.Empty
                    Else
                        Ds_Script = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ")" 'Busca o Registro Atual, para Poder Editar
                        .Open(Ds_Script, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Ds_Script = String.Empty
                    End If
                End If

                ' Creator and origin are written only on insert. The fields below are rewritten on
                ' both insert and update, with empresa and filial taken from the session, not the
                ' form.
                If Not (IsNumeric(lbl_Cod.Text)) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial

                .Fields("CD_FILIAL_ORIGEM").Value = txt_Filial.Text
                .Fields("CD_FILIAL_DESTINO").Value = txt_Filial_Destino.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("DS_SOLICITANTE").Value = txt_Requisitante.Text

                .Fields("DS_OBS").Value = txt_OBS.Text

                ' The timestamp comes from the server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new request takes its code from the row just updated, for example 57. The code is
            ' copied to lbl_Cod, Codigo_Pesquisado and txt_Codigo before Localizar reloads the
            ' record.
            If Not (IsNumeric(lbl_Cod.Text)) Then
                lbl_Cod.Text = TbSolicitacao.Fields("CD_SOLICITACAO").Value
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                txt_Codigo.Text = lbl_Cod.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            End If

            ' With no items yet, the form goes straight to edit mode with focus on the product, so
            ' items can be entered.
            If dgv_Detalhamento.RowCount <= 0 Then
                Call Controla_Botoes(3)
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. Pending changes are cancelled only when the cursor sits on a
            ' row.
            If TbSolicitacao.State = 1 AndAlso Not TbSolicitacao.BOF AndAlso Not TbSolicitacao.EOF Then TbSolicitacao.CancelUpdate()
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
