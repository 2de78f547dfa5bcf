' Manages permissions, toolbar state and printing for the service-order form.
' Get_Permissao_User_OLD loads the current user's permission row for this form into TbPermissoes.
' Controla_Botoes and Relatorio then read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields, so the
' recordset must already hold a row before either runs. Controla_Botoes switches the screen
' between new, edit and view modes, and keeps a before/after pair of field snapshots so each view
' after an edit can log what changed. BuscaConfiguracaoPorSituacao loads per-situation flags, and
' Relatorio makes sure the order is saved before it sets the report filter and opens a layout.
Imports ADODB
Imports dalroLor.Global_Module
Imports System.Windows.Forms
Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads this user's permission flags for the form. If all three are False, the caption is
    ''' marked read-only. Any failure is passed to Trata_Erros with the method name.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                ' The connection and a client-side cursor are set before Abrir_RecordSet opens the
                ' recordset below.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Comando As String

            ' Rows are matched on the form's Name, so the permissions depend on this form's
            ' design-time name and the logged-in user code.
            Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                      "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Comando)
            Comando = String.Empty

            ' The flags come from the row Abrir_RecordSet left current. "And" evaluates all three,
            ' and the suffix is added only when none of them is True.
            If TbPermissoes("X_INCLUIR").Value = False And
               TbPermissoes("X_EXCLUIR").Value = False And
               TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Assigns toolbar icons from the main form's image list by fixed index. If an index is
    ''' missing, the exception goes to Trata_Erros and the buttons after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' The toolbar shares the main form's ImageList, so both forms read the same icon set.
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
            btnAtualizaStatus.Image = frm_Principal.img_Menus.Images(25)
            btnVoltaStatus.Image = frm_Principal.img_Menus.Images(101)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the mode: 1 for a new record, 3 for editing, 4 for viewing after a load or
    ''' save. Any other value only updates the status text. A user with none of the three
    ''' permissions always gets a read-only screen, whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 'NOVO/NEW

                        ' Field editability and the Save button follow X_INCLUIR. The defaults
                        ' below are filled in either way.
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)
                        ' Set_Registro_Bloqueado is called with 0 here, 1 when editing and 2 when
                        ' viewing. Only the edit call's return value is checked.
                        Call Set_Registro_Bloqueado(True, 0, TbOrdem_Servico, Me)

                        ' Both snapshots shrink to one element. Case 4 logs changes only when the
                        ' previous snapshot has more than one element, so the first view after a
                        ' new record records nothing.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar_OS.Enabled = True
                        btn_Finalizar.Enabled = True

                        Vl_Desconto_Itens = ""

                        ' Discount, total and item-count fields start at zero for a new order.
                        Me.ed_VlDesconto_Itens.Text = 0
                        Me.ed_VlDesconto_Servicos.Text = 0
                        Me.ed_VlTotalNF.Text = 0
                        Me.ed_NrItens.Text = 0

                        ' All three dates default to the server date, not the workstation clock.
                        Me.txt_DtEmissao.Text = Dt_Servidor
                        Me.txt_DtEntrega.Text = Dt_Servidor
                        Me.txt_DtLancamento.Text = Dt_Servidor

                        Me.txt_HrEntrega.Text = Funcoes.Busca_DataHora_Servidor(3)
                        Me.txt_HrChegada.Text = txt_HrEntrega.Text 'Versao 17.1.1.6

                        Me.txt_Status_Situacao.Text = Cd_Situacao
                        Me.lbl_Status_Situacao.Text = Ds_Situacao

                        Dim Cancela As New System.ComponentModel.CancelEventArgs

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()

                        ' If the configured default status is numeric, its code and description
                        ' are used directly. Otherwise status 1 is set and the Validating handler
                        ' is called by hand, with a fresh CancelEventArgs, to fill in the
                        ' description.
                        If IsNumeric(Cod_Status_Padrao) = True Then
                            Me.ed_Status.Text = Cod_Status_Padrao
                            Me.lbl_Status.Text = Ds_Status_Padrao
                        Else
                            Me.ed_Status.Text = 1
                            Call ed_Status_Validating(Me, Cancela)
                        End If

                        ' The currency quote is loaded before Formata_Campos runs.
                        Call Get_Cotacao_Moeda()
                        Call Formata_Campos()

                        Me.txt_Tipo_Atendimento.Text = Cod_Tipo_Atendimento

                        Dim Cancela2 As New System.ComponentModel.CancelEventArgs
                        ' The Validating handler is run directly, so the service type is processed
                        ' as if the user had typed it.
                        Call txt_Tipo_Atendimento_Validating(Me, Cancela2)

                        ' Clears any error marks left by the handlers called by hand above.
                        frm_Principal.ErrorProvider.Clear()

                        Call Carrega_Configuracoes_Tipo_Atendimento(0)

                        Call ObterPrazoEntrega()
                        Call Procedures.ConfigurarLabelToolTipSaldoFlex(Me.txt_Vendedor.Text, Me.lbkSaldoVendedor, toolTipParaLabel)


                    Case 3 'alterar
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            ' A True return leaves the sub at once. Fields stay locked and
                            ' ObterPrazoEntrega is skipped.
                            If Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) = True Then
                                Exit Sub
                            End If

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            ' The change flag is reset so that only edits made from this point on
                            ' count.
                            X_Alterou_Valores = False

                        End If

                        ' This runs even when the user lacks X_ALTERAR, as long as the sub did not
                        ' exit above.
                        Call ObterPrazoEntrega()

                    Case 4

                        Call Habilita_Campo(2, Me)
                        Call Set_Registro_Bloqueado(True, 2, TbOrdem_Servico, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False

                        ' ed_Status.Text is converted for the numeric comparison. Status 2 enables
                        ' Cancel OS and disables Finalize, and every other status does the
                        ' reverse. Status 7 also blocks editing.
                        If Me.ed_Status.Text = 2 Then
                            btn_Cancelar_OS.Enabled = True
                        Else
                            btn_Cancelar_OS.Enabled = False
                        End If

                        If Me.ed_Status.Text <> 2 Then
                            btn_Finalizar.Enabled = True
                        Else
                            btn_Finalizar.Enabled = False
                        End If


                        If Me.ed_Status.Text = 7 Then
                            btn_Editar.Enabled = False
                        End If

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the screen. After an edit, Anterior holds the
                        ' snapshot from the previous view, and both are logged against the order
                        ' code. The current snapshot then becomes the baseline for the next
                        ' comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Loads five permission flags for the current situation code, one query each. If the situation
    ''' box is empty, the flags keep their previous values. Val turns non-numeric text into 0.
    ''' </summary>
    Private Sub BuscaConfiguracaoPorSituacao()
        If txt_Status_Situacao.Text <> "" Then
            sitPermiteAlterar = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_PERMITE_ALTERAR_DADOS FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0}", Val(Me.txt_Status_Situacao.Text)))
            sitPermiteCopiar = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_PERMITIR_COPIA FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0}", Val(Me.txt_Status_Situacao.Text)))
            sitPermiteGerarNF = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_PERMITIR_GERAR_NF FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0}", Val(Me.txt_Status_Situacao.Text)))
            sitPermiteGerarPedido = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_PERMITIR_GERAR_PEDIDO FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0}", Val(Me.txt_Status_Situacao.Text)))
            sitPermiteGerarOrcamento = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_PERMITIR_GERAR_ORCAMENTO FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0}", Val(Me.txt_Status_Situacao.Text)))
        End If
    End Sub
    ''' <summary>
    ''' Comando selects the layout: 0 for the standard report, 1 for labels, 2 and 3 for the
    ''' alternate models, 4 for the packing list. Any other value only sets the filter.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)
        Try


            ' A record without a numeric code is saved first. If there is still no code after
            ' Gravar, nothing is printed.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                ' An existing record that is not in status 7 is offered a save only when the user
                ' can edit and the Edit button is disabled. In Controla_Botoes, that is the state
                ' while editing.
                If ed_Status.Text <> "7" Then
                    If TbPermissoes("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The record-selection formula limits the report to the current order code.
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO.CD_ORDEM} = " & lbl_Cod.Text

            Select Case Comando
                Case 0

                    frm_Chamou = Me.Name
                    Call Centra_Relatorio("rel_Ordem_Servico.lay", "DADOS DA ORDEM DE SERVIÇO.", "Relatório da Ordem de Serviço")

                Case 1 'etiquetas
                    frm_Chamou = Me.Name & "_Etiquetas"

                    Dim Valor_String As String
                    Valor_String = ""

                    ' Builds a 13-digit barcode: "789", the code padded to nine digits, then a
                    ' check digit. For example, code 1234 gives "789000001234" plus the digit from
                    ' EAN13_DV. Codes above 999999999 leave the string empty.
                    If lbl_Cod.Text <= 999999999 Then

                        Valor_String = "789" & Format(CDbl(lbl_Cod.Text), "000000000")
                        Valor_String += EAN13_DV(Valor_String)

                    End If

                    ' The encoded barcode is written to the order before the label layout is
                    ' opened, so the labels can read it from the table.
                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO " & "SET CD_ORDEM_CODBARRA = '" & EAN13(Valor_String) & "' WHERE CD_ORDEM = " & lbl_Cod.Text)

                    ' GravarMD5 runs right after the direct UPDATE, on the same row filter.
                    GravarMD5($"CD_ORDEM = {lbl_Cod.Text}", "TBL_ORDEM_SERVICO")

                    Call Centra_Relatorio("rel_Ordem_Servico_Etiquetas.lay", "ETIQUETAS ORDEM DE SERVIÇO.", "Etiquetas Ordem de Serviço")


                Case 2 'modelo 2

                    frm_Chamou = Me.Name
                    Call Centra_Relatorio("rel_Ordem_Servico_Mod2.lay", "DADOS DA ORDEM DE SERVIÇO - MODELO 2.", "Relatório da Ordem de Serviço - Modelo 2")


                Case 3 'modelo 3

                    frm_Chamou = Me.Name
                    Call Centra_Relatorio("rel_Ordem_Servico_Mod3.lay", "DADOS DA ORDEM DE SERVIÇO - MODELO 3.", "Relatório da Ordem de Serviço - Modelo 3")


                Case 4 'ROMANEIO

                    frm_Chamou = Me.Name
                    Call Centra_Relatorio("rel_Ordem_Servico_Romaneio.lay", "ROMANEIO - ORDEM DE SERVIÇO.", "Relatório Romaneio - Ordem de Serviço")

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub
End Class
