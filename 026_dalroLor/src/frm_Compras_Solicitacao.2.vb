' Drives the purchase request form through its create, edit, save, print, cancel and delete flow,
' gating each step on the logged-in user's permission row. The permission row lives in the
' TbPermissoes recordset and must be loaded before Controla_Botoes, Relatorio or Excluir run,
' because they read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields directly. A numeric lbl_Cod.Text
' marks a record that is already stored, and each routine branches on it. Controla_Botoes is the
' common step: Alterar, Cancelar and the save path call it to set fields, buttons, record locks
' and the change-history vectors for the current mode.
#Region "IMPORTAÇÕES"

Imports System.ComponentModel
Imports ADODB
Imports Microsoft.VisualBasic.ApplicationServices
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Servico

#End Region

Partial Public Class frm_Compras_Solicitacao
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÕES"

#End Region

#Region "ROTINAS"

    ''' <summary>
    ''' Opens the permission row for this form and the logged-in user, and appends " - SOMENTE
    ''' LEITURA" to the caption when none of the three rights is granted. No return value is
    ''' assigned, so the Byte result is always 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' *** Verifica Permissões do Usuário ***
            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The filter pairs the form's Name with Codigo_Usuario. Codigo_Usuario is
                ' concatenated without quotes, so it must be numeric.
                Dim SQL As String = "SELECT * " &
                                    "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                    "WHERE (DS_NOMEFORM = '" & Name & "') AND " &
                                    "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, SQL)
                SQL = ""

                ' The three fields are read from the current row. Plain And evaluates all of them,
                ' so a missing row raises and the call goes to Trata_Erros.
                If TbPermissoes!X_INCLUIR.Value = False And _
                        TbPermissoes!X_EXCLUIR.Value = False And _
                        TbPermissoes!X_ALTERAR.Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Takes each toolbar image by fixed position from frm_Principal.img_Menus. If an index is past
    ''' the list's count, the error aborts the rest of the assignments.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            ' *** Carrega Imagens do Menu ***
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            ' These indices jump out of sequence, so this button depends on the image list keeping
            ' that exact ordering.
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_CancelaOP.Image = frm_Principal.img_Menus.Images(22)
            btn_Gerar_Cotacao.Image = frm_Principal.img_Menus.Images(21)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 enters edit mode and 4 finishes a save. Any other value
    ''' runs only the closing step at ChecaPermissao.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes!X_INCLUIR.Value = False And _
                   TbPermissoes!X_EXCLUIR.Value = False And _
                   TbPermissoes!X_ALTERAR.Value = False Then

                ' Users with no include, delete or alter right get disabled fields and buttons
                ' whatever Comando is.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                ' Skips the Select entirely but still reaches the Filial lock and the "Pronto."
                ' status.
                GoTo ChecaPermissao

            End If

            Select Case Comando

                ' The Excluir button is enabled together with Salvar, which lets Excluir offer to
                ' cancel an unsaved entry.
                Case 1          ' >>>>> Novo Registro

                    If TbPermissoes!X_INCLUIR.Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    Call Configura_Campos(Me)

                    ' >>> Bloqueia Todos os Registros 
                    Call Set_Registro_Bloqueado(True, 0, TbSolicitacao, Me)

                    ' *** Dados Anteriores ***
                    ReDim Vetor_Dados_Atual(0)
                    ' Both vectors drop to one element. The save branch tests Length > 1 to tell
                    ' an insert from an edit, so the first save of a new record writes no history.
                    ReDim Vetor_Dados_Anterior(0)


                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ed_DtFinalizacao.Text = ""

                    ' *** Preenche código da Filial, Departamento e Status
                    '     com os valores das variáveis respectivos ao usuário logado

                    ' *** Dados da Filial
                    frm_Principal.st_Status.Text = "Buscando dados da Filial."

                    ' Fills the user's branch, then calls the Validating handler directly with a
                    ' fresh CancelEventArgs so the dependent fields load as if the user had left
                    ' the box. The Cancel flag it returns is ignored.
                    txt_Filial.Text = Codigo_Filial
                    Dim ee As New System.ComponentModel.CancelEventArgs
                    Call txt_Filial_Validating(Me, ee)
                    ' Cleared after each direct validation call so the next handler starts without
                    ' a leftover description.
                    txt_DescCampo = ""

                    ' *** Dados do Departamento
                    frm_Principal.st_Status.Text = "Buscando dados do Departamento."

                    ' If the user has no department on record, txt_Departamento keeps its previous
                    ' text, and that text is validated below.
                    Dim servicoUsuario = New Mivorio.Empresarial.Servico.Usuario(GetConnectionString())
                    Dim departamentoId = servicoUsuario.BuscarDepartamentoCadastroUsuario(Codigo_Usuario)
                    If Not IsNothing(departamentoId) Then
                        txt_Departamento.Text = departamentoId.Value
                    End If
                    Dim e3 As New CancelEventArgs
                    Call txt_Departamento_Validating(Me, e3)
                    txt_DescCampo = ""

                    ' *** Status
                    frm_Principal.st_Status.Text = "Validando Status."

                    ' Status "1" is the starting value for a new request. The same ee object from
                    ' the branch validation is reused here.
                    ed_Status.Text = "1"
                    Call ed_Status_Validating(Me, ee)

                    Call Formata_Campos()

                    ' *** Limpa Mensagens de Erro
                    frm_Principal.ErrorProvider.Clear()

                ' Without alter permission the Select exits quietly and only the closing step
                ' runs.
                Case 3          ' >>>>> Editar <<<<<

                    If TbPermissoes!X_ALTERAR.Value <> True Then Exit Select

                    ' *** Bloqueia Todos os Registros 
                    If Set_Registro_Bloqueado(True, 1, TbSolicitacao, Me) = True Then Exit Sub

                    ' Execution reaches here only when the lock call with mode 1 did not return
                    ' True. A True result leaves the Sub at once, skipping ChecaPermissao, so the
                    ' Filial lock and the "Pronto." status are not applied.
                    Call Habilita_Campo(1, Me)

                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False

                    Call Configura_Campos(Me)

                    If TbPermissoes!X_EXCLUIR.Value = True Then
                        btn_Excluir.Enabled = True
                    Else
                        btn_Excluir.Enabled = False
                    End If
                    btn_Cancelar.Enabled = True

                ' Locks the fields again and re-enables Novo and Editar only when the user has
                ' those rights. Salvar, Excluir and Cancelar stay off until the next mode change.
                Case 4          ' >>>>> Salvar Registro

                    Call Habilita_Campo(2, Me)

                    ' >>> Bloqueia Todos os Registros 
                    Call Set_Registro_Bloqueado(True, 2, TbSolicitacao, Me)

                    If TbPermissoes!X_INCLUIR.Value = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If
                    btn_Salvar.Enabled = False

                    If TbPermissoes!X_ALTERAR.Value = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                    btn_Excluir.Enabled = False

                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    Call Formata_Campos()

                    ' *** Grava Histórico ***
                    ' *** Carrega Vetor de Dados Atual ***
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' History is written only when the previous vector came from a loaded record.
                    ' Right after Novo its Length is 1, so nothing is written.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_SOLICITACAO", lbl_Cod.Text, _
                                                    Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    Else
                        ' *** Inclusão **
                        ' *** O VETOR DE CAMPOS ESTÁ VAZIO ***

                    End If

                    ' The saved screen becomes the baseline, so the next save compares against it
                    ' instead of the originally loaded data.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

' Every path except the early exit in edit mode ends here.
ChecaPermissao:

            ' *** Desabilita campo Filial, o qual somente pode ser editado
            '     quando a opção "Gerar Cotação..." for utilizada
            txt_Filial.Enabled = False
            ' The branch stays read-only in every mode.
            btn_Filial.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' An unsaved record is saved first, and printing stops if no numeric code results. A stored
    ''' record in edit mode (alter right and Editar disabled) gets an optional save prompt.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)      ' *** Tenta Salvar

                ' *** Caso o Registro não tenha sido gravado, Sai.
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                ' *** Caso tenha sido efetuada alguma alteração,
                '     Salva registro antes de Imprimir
                If TbPermissoes!X_ALTERAR.Value = True AndAlso btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If

                End If


            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' *** Configura Relatório
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report selection formula filters on the request code. For example, lbl_Cod "125"
            ' gives "{SEL_COMPRAS_SOLICITACAO.CD_SOLICITACAO} = 125".
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_SOLICITACAO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Compras_Solicitacao.lay", _
                        "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Status 2 means finalized, and a finalized request cannot be edited. CDbl raises on empty or
    ''' non-numeric status text, and Trata_Erros handles that error.
    ''' </summary>
    Private Sub Alterar()

        Try

            If CDbl(ed_Status.Text) = 2 Then
                ' *** Status Finalizado ***

                MsgBox("Atenção... Solicitação de Compra Nr. " & lbl_Cod.Text & " FINALIZADA." & Chr(13) & _
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub

            End If

            ' Editar is enabled only by a prior save or load while the user holds the alter right.
            ' This stops re-entry while already editing.
            If btn_Editar.Enabled = False Then Exit Sub

            ' Editing is refused when Verifica_Dias_Alterar_Dados rejects the registration date.
            If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A stored record is discarded by reloading it through Localizar with Codigo_Pesquisado. An
    ''' unsaved one is reset to nulls and reopened as a fresh new record.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) = True Then

                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

            Else

                ' *** Converte campos para Valor Nulo ***
                Call Type_Cast(Me)

                Call Controla_Botoes(1)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A stored request is deleted only after confirmation and only when no quotation references
    ''' it. For an unsaved one, the user just confirms abandoning the entry.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' *** Exclui se o registro está "Gravado".
            If IsNumeric(lbl_Cod.Text) = True Then

                ' *** Exclui Itens e Parcelas da solicitação
                If MsgBox("Confirma Exclusão da Solicitação : " & lbl_Cod.Text & "?", vbQuestion + _
                      vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                ' A numeric result means some TBL_COMPRAS_COTACAO row points to this request, and
                ' that blocks the deletion.
                Dim NumeroCotacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_COTACAO",
                                           "TBL_COMPRAS_COTACAO", "CD_SOLICITACAO = " & lbl_Cod.Text, "", "")

                If IsNumeric(NumeroCotacao) = True Then
                    MsgBox("Existe Cotação Vinculada à Solicitação Atual!" & vbNewLine &
                           "Impossível Excluir." & vbNewLine &
                           "Cotação Vinculada: " & NumeroCotacao,
                           vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If


                Call Loading_Inicia(False)

                ' Item rows are removed before the header row that they reference by
                ' CD_SOLICITACAO.
                Call Deleta_RegTabela("TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO", lbl_Cod.Text)
                Call Deleta_Dados("TBL_COMPRAS_SOLICITACAO", "(CD_SOLICITACAO = " &
                                  lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Both branches end by resetting the form through Novo(2).
            Call Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub


#End Region


End Class
