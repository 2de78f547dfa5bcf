' Runs the service-order form's permission check, toolbar icon setup, mode switching (new, alter,
' consult) and report printing for the current order. The permission row loaded into TbPermissoes
' by Get_Permissao_User_OLD is read again by Controla_Botoes and Relatorio, so it must be opened
' before either of them runs. Controla_Botoes prepares the screen for a mode and, in consult mode,
' compares a snapshot of the screen with the previous one to record what changed. Relatorio makes
' sure the order has a code, saving first if needed, then filters the chosen report to that order.
' Each step writes progress to the main window's status bar and calls DoEvents so the text
' repaints before slow work.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection

Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÕES"
#End Region
#Region "FUNÇÕES E PROCEDIMENTOS"
    ''' <summary>
    ''' Loads the permission row for this form's Name and the current user into TbPermissoes, then
    ''' marks the caption read-only when the user can neither insert, delete nor alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            ' The cursor location is set before Abrir_RecordSet opens the recordset, because ADO
            ' only accepts that setting on a closed recordset.
            TbPermissoes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim strSql As String

            strSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                     "WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, strSql)

            strSql = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' The suffix is appended rather than assigned, so each call adds it to the caption
                ' again.
                Text = Text & " - SOMENTE LEITURA"

            End If
        Catch ex As Exception
            ' Errors go to Trata_Erros with the message plus the current method name and this
            ' form's name, the same pattern used by every method below.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are picked by fixed positions in frm_Principal.img_Menus, so these indexes must follow
    ''' that list's order; an index past its end throws, and the Catch then leaves the remaining
    ''' buttons without images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

#Region "MENU"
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
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_Cancelar_OS.Image = frm_Principal.img_Menus.Images(22)
            btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Orcamento.Image = frm_Principal.img_Menus.Images(114)
            btn_Gerar_Pedido.Image = frm_Principal.img_Menus.Images(116)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
#End Region
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 starts editing and 4 shows the record read-only; any
    ''' other value only updates the status text. When the user has no insert, delete or alter
    ''' right, Comando is ignored and the form is locked.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo(2) is used on every read-only path here and Habilita_Campo(1) on
                ' every editable one.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1  'NOVO REGISTRO

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Configura_Campos(Me)

                        ' The second argument of Set_Registro_Bloqueado follows the mode: 0 for
                        ' new, 1 for alter, 2 for consult.
                        Set_Registro_Bloqueado(True, 0, TbOrdem_Servico, Me)

                        ' Both snapshots shrink to one element, so the next consult (mode 4) sees
                        ' a length of 1, writes no history and only stores its first real
                        ' snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar_OS.Enabled = True
                        btn_Finalizar.Enabled = True
                        Vl_Desconto_Itens = ""
                        ed_VlDesconto_Itens.Text = 0
                        ed_VlDesconto_Servicos.Text = 0
                        ed_VlTotalNF.Text = 0
                        ed_NrItens.Text = 0
                        ' All four dates start at the server date, and the arrival time copies the
                        ' delivery time so both begin equal.
                        txt_DtEmissao.Text = Dt_Servidor
                        txt_DtEntrega.Text = Dt_Servidor
                        txt_DtLancamento.Text = Dt_Servidor
                        txt_DtChegada.Text = Dt_Servidor

                        txt_HrEntrega.Text = Busca_DataHora_Servidor(3)
                        txt_HrChegada.Text = txt_HrEntrega.Text

                        txt_Status_Situacao.Text = Cd_Situacao
                        lbl_Status_Situacao.Text = Ds_Situacao

                        Dim CancelEventArgs As CancelEventArgs = New CancelEventArgs
                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()
                        ' A numeric default status is copied with its description and is not
                        ' validated; otherwise status 1 is set and the Validating handler is
                        ' called directly so it can fill the label, and its Cancel result is not
                        ' checked.
                        If IsNumeric(Cod_Status_Padrao) Then
                            ed_Status.Text = Cod_Status_Padrao
                            lbl_Status.Text = Ds_Status_Padrao
                        Else
                            ed_Status.Text = 1
                            ed_Status_Validating(Me, CancelEventArgs)
                        End If

                        If IsNumeric(Cd_Carteira_Padrao) Then
                            txt_Carteira.Text = Cd_Carteira_Padrao
                            lbl_Carteira.Text = Ds_Carteira_Padrao
                        End If

                        If IsNumeric(Cd_FrPagto_Padrao) Then
                            txt_FrPagto.Text = Cd_FrPagto_Padrao
                            lbl_FrPagto.Text = Ds_FrPagto_Padrao
                        End If

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                        ' The attendance type is always run through its Validating handler,
                        ' whether or not the default code is numeric.
                        txt_Tipo_Atendimento.Text = Cod_Tipo_Atendimento
                        Dim CancelEventArgs1 As CancelEventArgs = New CancelEventArgs
                        txt_Tipo_Atendimento_Validating(Me, CancelEventArgs1)

                        If X_Desativar_Situacao = True Then
                            txt_Status_Situacao.Enabled = False
                            lbl_Status_Situacao.Enabled = False
                            btn_Status_Situacao.Enabled = False
                        Else
                            txt_Status_Situacao.Enabled = True
                            lbl_Status_Situacao.Enabled = True
                            btn_Status_Situacao.Enabled = True
                        End If

                        ObterPrazoEntrega()

                        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

                        bar_Menu.Focus()

                    Case 3  'ALTERAR

                        ' Without the alter right, nothing is unlocked and only the delivery
                        ' deadline is recalculated.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            If Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) = True Then

                                ' When Set_Registro_Bloqueado returns True, the method returns at
                                ' once, leaving the buttons unchanged and the status bar without
                                ' "Pronto.".
                                Exit Sub

                            Else

                                Habilita_Campo(1, Me)
                                btn_Salvar.Enabled = True
                                btn_Editar.Enabled = False

                                Configura_Campos(Me)

                                If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                    btn_Excluir.Enabled = True
                                Else
                                    btn_Excluir.Enabled = False
                                End If

                                ' Cleared when editing starts, so later changes to values can be
                                ' detected from this point on.
                                X_Alterou_Valores = False

                            End If

                        End If

                        ObterPrazoEntrega()

                    Case 4  'CONSULTAR

                        Habilita_Campo(2, Me)
                        Set_Registro_Bloqueado(True, 2, TbOrdem_Servico, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        ' ed_Status.Text is compared with a number, so Visual Basic converts the
                        ' text first, and non-numeric text throws into the Catch. With status 2,
                        ' only cancelling is offered; with any other status, finalising is
                        ' offered. For example, status 7 gives Cancelar_OS off, Finalizar on and
                        ' Editar off.
                        If ed_Status.Text = 2 Then
                            btn_Cancelar_OS.Enabled = True
                        Else
                            btn_Cancelar_OS.Enabled = False
                        End If

                        If ed_Status.Text <> 2 Then
                            btn_Finalizar.Enabled = True
                        Else
                            btn_Finalizar.Enabled = False
                        End If

                        If ed_Status.Text = 7 Then
                            btn_Editar.Enabled = False
                        End If
                        frm_Principal.ErrorProvider.Clear()

                        'Compara Se Realmente Houve Alterações Nos Dados
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when the previous snapshot has more than one
                        ' element, meaning a real capture exists and not the one-element reset
                        ' from mode 1.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next consult, so each
                        ' call compares against the last time the record was shown.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Reached only when no earlier Exit Sub or exception happened.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 prints the order, 1 the labels and 2 the romaneio. An order without a numeric code
    ''' is saved first, and printing stops if saving still gives no code.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If ed_Status.Text <> "7" Then
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        ' Controla_Botoes disables Editar in new and alter modes, so this asks to
                        ' save only while an existing, non-status-7 record is open for editing.
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula limits every report below to the order shown in lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO.CD_ORDEM} = " & lbl_Cod.Text

            Select Case Comando

                Case 0   'Relatório de Pedido de Serviço

                    frm_Chamou = Me.Name

                    Centra_Relatorio("rel_Ordem_Servico.lay", "DADOS DA ORDEM DE SERVIÇO.", "Relatório da Ordem de Serviço", Nothing, "", 0)

                Case 1  'Etiquetas do Endereço

                    ' The label report is registered under the form name plus "_Etiquetas", unlike
                    ' the other two reports.
                    frm_Chamou = Me.Name & "_Etiquetas"

                    Dim Cod_Barra As String = ""
                    ' The barcode is "789" followed by the code padded to nine digits plus a check
                    ' digit from EAN13_DV, giving 13 digits; code 42 gives "789000000042" plus its
                    ' check digit. Only codes up to 999999999 fit the nine positions.
                    If CDbl((lbl_Cod.Text)) <= 999999999 Then
                        Cod_Barra = "789" & Format(CDbl((lbl_Cod.Text)), "000000000")
                        Cod_Barra = Cod_Barra & EAN13_DV(Cod_Barra)
                    End If

                    ' The encoded barcode is stored on the order row before the label report
                    ' opens, so the report can read it from the table.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_ORDEM_CODBARRA = '" & EAN13(Cod_Barra) & "' WHERE CD_ORDEM = " & lbl_Cod.Text)

                    ' GravarMD5 is called with the same CD_ORDEM filter and table right after that
                    ' UPDATE.
                    GravarMD5($"CD_ORDEM =  {lbl_Cod.Text}", "TBL_ORDEM_SERVICO", "")

                    Centra_Relatorio("rel_Ordem_Servico_Etiquetas.lay", "ETIQUETAS ORDEM DE SERVIÇO.", "Etiquetas Ordem de Serviço", Nothing, "", 0)

                Case 2 'Romaneio

                    frm_Chamou = Me.Name

                    Centra_Relatorio("rel_Ordem_Servico_Romaneio.lay", "DADOS DA ORDEM DE SERVIÇO - ROMANEIO.", "Relatório da Ordem de Serviço - Romaneio", Nothing, "", 0)

            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
