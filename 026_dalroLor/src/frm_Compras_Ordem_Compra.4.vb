' Sets the purchase-order form's field and button state and runs its two print paths.
' Controla_Botoes takes a command code: 1 fills a blank order with defaults, 3 opens the loaded
' record for changes, and 4 returns to read mode and passes screen data to Grava_Vetor_Dados_Tela.
' Every call that doesn't exit early then sets three integration panels from the branch data.
' Relatorio and Relatorio_Layout2 run the same sequence: refuse rejected orders, save if needed,
' check authorization and the user's value limit, optionally set the stored status, then open
' print settings and the report. They coordinate through shared globals such as TbPermissoes,
' frm_Chamou, X_Autorizou_Credito and the two data vectors.
#Region "Imports"

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
Imports Mivorio.Empresarial.Negocios.Faturamento.Cadastros
Imports Mivorio.Empresarial.Utilitarios

#End Region

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Comando values other than 1, 3 and 4 match no Case, so they skip the Select and only update
    ''' the integration panels and the status bar. All errors go to Trata_Erros instead of
    ''' propagating to the caller.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the slower work below.
            Application.DoEvents()

            ' VB's And doesn't short-circuit, so all three permission fields are always read. The
            ' form is locked, with every edit button off, only when the user lacks all three
            ' rights; any single right goes to the Select.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Mode 2 is the one used whenever the user may not change fields; mode 1 appears
                ' only where inclusion or alteration is allowed.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False


                        End If

                        Call Configura_Campos(Me)

                        Call Set_Registro_Bloqueado(True, 0, TbOrdemCompra, Me)

                        ' Shrinking both vectors to length 1 makes the next Case 4 skip
                        ' Grava_Vetor_Dados_Tela, because that call needs
                        ' Vetor_Dados_Anterior.Length > 1. A new record therefore gets no change
                        ' comparison until a later Case 4 has saved a full snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ed_Usuario_Reprovacao.Visible = False
                        lbl_Usuario_Reprovacao.Visible = False

                        ed_DtReprovacao.Visible = False
                        lbl_DtReprovacao.Visible = False

                        X_Obriga_OT = False
                        X_Obriga_AFI = False

                        ' Totals restart at zero, so nothing from a previously viewed order
                        ' survives into the new one.
                        ed_VlBase_ICMS.Text = 0
                        ed_VlICMS.Text = 0
                        ed_VlBase_ICMS_Subst.Text = 0
                        ed_VlICMS_Subst.Text = 0
                        ed_VlIPI.Text = 0
                        ed_VlFunrural.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlTotal.Text = 0
                        ed_NrItens.Text = 0

                        Call Get_Cotacao_Moeda()

                        ' The emission date comes from the server clock, not the workstation's.
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."

                        txt_Filial.Text = Codigo_Filial

                        ' The validating handlers are called directly, each with a fresh
                        ' CancelEventArgs, so the filial and status lookups run as if the user had
                        ' typed the values and left the field. The same e is reused for the status
                        ' call, so a Cancel set by the filial handler is still set there.
                        Dim e As New System.ComponentModel.CancelEventArgs

                        Call txt_Filial_Validating(Me, e)

                        frm_Principal.st_Status.Text = "Validando Status."

                        ed_Status.Text = "1"

                        Call ed_Status_Validating(Me, e)

                        txt_Impostos.Text = "A COMBINAR"
                        txt_Atencao.Text = "Sr."
                        txt_Comprador.Text = frm_Principal.st_Usuario.Text

                        lbl_Motivo_Reprovado.Visible = False

                        Call Formata_Campos()

                        txt_Solicitante.Text = frm_Principal.st_Usuario.Text

                        ' Department defaults apply only when the user has a non-blank department
                        ' code. Convert.ToInt32 throws on non-numeric text, which lands in the
                        ' Catch below.
                        If Not String.IsNullOrEmpty(Trim(codigoDepartamentoUsuario)) Then
                            Dim dadosDepartamentoSaldo As DadosDepartamentoSaldo = _departamentoServico.BuscarDepartamentoSaldoDisponivelPorId(Convert.ToInt32(codigoDepartamentoUsuario))

                            txt_Departamento.Text = codigoDepartamentoUsuario
                            lbl_Departamento.Text = $"{dadosDepartamentoSaldo.DescricaoDepartamento}"

                            ' The balance suffix is gated on ValorSaldoDepartamento but shows
                            ' ValorDisponivel. For example, with 2 decimal places an available
                            ' 1234.5 is shown as 1234.50, using the current culture's separators.
                            If dadosDepartamentoSaldo.ValorSaldoDepartamento > 0 Then
                                lbl_Departamento.Text += $" - Saldo Disponível ({FormatNumber(dadosDepartamentoSaldo.ValorDisponivel, ObterNumeroCasasDecimaisValorUnitario())})"
                            End If

                            ValidarBotaoPermissoesDepartamento(True)
                        End If

                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            ' A True result ends the method at once, so edit mode is not entered.
                            ' The panel update and the final "Pronto." status are skipped too,
                            ' leaving the waiting message on the status bar.
                            If Set_Registro_Bloqueado(True, 1, TbOrdemCompra, Me) Then
                                Exit Sub

                            End If

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Dim e As New System.ComponentModel.CancelEventArgs

                            ' The account validation runs before Configura_Campos, so the field
                            ' setup sees whatever that handler loaded.
                            Call txt_Conta_Contabil_Validating(Me, e)

                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    ' Case 4 needs no permission check to run. It only decides which buttons come
                    ' back on, based on the inclusion and alteration rights.
                    Case 4

                        Call Habilita_Campo(2, Me)

                        Call Set_Registro_Bloqueado(True, 2, TbOrdemCompra, Me)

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

                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Vetor_Dados_Anterior is filled only by the assignment at the end of this
                        ' Case, so the comparison needs a prior Case 4. After the assignment both
                        ' variables refer to the same array object until Carrega_Vetor_Dados_Tela
                        ' assigns a new one.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_ORDEM_COMPRA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Runs after every Comando path that doesn't exit early, including the read-only
            ' branch. The three panels are always shown or hidden together.
            If Verifica_Dados_Adicionais_Filial() = False Then

                pnlIntegracaoSKC_OrdemdeTrabalho.Visible = False
                pnlIntegracaoSKC_NumerodoControle.Visible = False
                pnlIntegracaoSKC_ContaContabil.Visible = False
            Else
                pnlIntegracaoSKC_OrdemdeTrabalho.Visible = True
                pnlIntegracaoSKC_NumerodoControle.Visible = True
                pnlIntegracaoSKC_ContaContabil.Visible = True
            End If


            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the order with the rel_Ordem_Compra.lay layout. Every gate that fails ends with Exit
    ''' Sub and no report.
    ''' </summary>
    Private Sub Relatorio()

        Try
            Dim X_Solicita_Autorizacao_OC As String
            Dim Vl_Valor_Ordem_Compra As String
            Dim X_Status_Autorizado As String

            ' With Option Strict off, the status text is converted to a number for this
            ' comparison. Non-numeric text throws and ends up in Trata_Erros.
            If ed_Status.Text = 5 Then
                MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra Reprovada. Impossível Imprimir!"), vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            ' An order with no numeric code has never been saved, so Gravar(0) runs first. If the
            ' code is still not numeric afterwards, printing stops silently.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then

                ' An enabled Editar button means the record is not being edited, so there is
                ' nothing to save. Otherwise a user with alteration rights is asked whether to
                ' save.
                If btn_Editar.Enabled = True Then

                ElseIf MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then

                    Call Gravar(0)
                End If

            End If

            ' Reset here so the later status update can tell whether the authorization setting was
            ' read: it stays empty when printing without authorization is allowed.
            X_Solicita_Autorizacao_OC = ""

            If X_Impressao_Sem_Autorizacao = False Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Solicita Autorização."
                Application.DoEvents()

                X_Solicita_Autorizacao_OC = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_SOLICITA_AUTORIZAR_ORDEM_COMPRA", "TBL_CONFIGURACOES_COMPRAS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Val(txt_Filial.Text), "", "")

                ' An empty result means the branch has no value for this setting, which counts as
                ' authorized. A True setting needs an authorizer name on screen, or a successful
                ' authorization through frm_Autoriza_Credito.
                If X_Solicita_Autorizacao_OC <> "" Then

                    If X_Solicita_Autorizacao_OC = True Then

                        If Trim(lbl_Usuario_Autorizou.Text) = "" Then

                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra não Autorizada?") & vbCrLf & vbCrLf & CorrigirMensagemConformeRamoAtividade("DESEJA AUTORIZAR ORDEM DE COMPRA?"), vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then

                                ' frm_Chamou tells the authorization dialog which caller opened
                                ' it. The "_Valor_Limite" suffix used further down marks the
                                ' value-limit check instead. X_Autorizou_Credito is read once the
                                ' dialog returns.
                                frm_Chamou = Me.Name

                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = True Then
                                    Codigo_Pesquisado = lbl_Cod.Text
                                    ' On success the record is reloaded by code through
                                    ' Codigo_Pesquisado and Localizar.
                                    Call Localizar()
                                End If

                            Else
                                X_Autorizou_Credito = False
                            End If

                        Else
                            X_Autorizou_Credito = True
                        End If

                    Else
                        X_Autorizou_Credito = True
                    End If

                    If X_Autorizou_Credito = False Then

                        Exit Sub

                    End If

                Else
                    X_Autorizou_Credito = True
                End If


                ' The per-user limit is read from TBL_USUARIOS, and an empty or non-numeric value
                ' becomes 0, which turns the check off. Example: with a limit of 5000 and no
                ' authorizer shown, a total of 7200 prompts for authorization, while 4800 counts
                ' as authorized.
                Vl_Valor_Ordem_Compra = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_ORDEM_COMPRA", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")

                If Not IsNumeric(Vl_Valor_Ordem_Compra) Then
                    Vl_Valor_Ordem_Compra = 0
                End If

                ' This block overwrites X_Autorizou_Credito, so the earlier check only matters
                ' through its own early exit.
                If Vl_Valor_Ordem_Compra > 0 Then

                    If Trim(lbl_Usuario_Autorizou.Text) = "" Then

                        If CDbl(ed_VlTotal.Text) > CDbl(Vl_Valor_Ordem_Compra) Then

                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Valor da Ordem de Compra Maior que o") & vbCrLf & "Limite Permitido para o Usuário Atual." & vbCrLf & vbCrLf & "DESEJA AUTORIZAR VALOR?", vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then

                                frm_Chamou = Me.Name & "_Valor_Limite"
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = True Then
                                    Codigo_Pesquisado = lbl_Cod.Text

                                    Call Localizar()
                                End If

                            Else
                                X_Autorizou_Credito = False
                            End If

                        Else
                            X_Autorizou_Credito = True
                        End If

                    Else
                        X_Autorizou_Credito = True

                    End If

                Else
                    X_Autorizou_Credito = True

                End If

            Else
                X_Autorizou_Credito = True
            End If


            If X_Autorizou_Credito = False Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Status."
            Application.DoEvents()

            X_Status_Autorizado = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA", "TBL_CONFIGURACOES_COMPRAS", "CD_FILIAL = " & Val(txt_Filial.Text) & " AND CD_EMPRESA  = " & Codigo_Empresa, "", "")

            If X_Status_Autorizado <> "" Then

                If X_Status_Autorizado = True Then

                    ' The update needs the setting to have been read (non-empty, True or False)
                    ' and a status that isn't already 2. It writes CD_STATUS = 2 straight to the
                    ' table without changing ed_Status on screen.
                    If Not ed_Status.Text = 2 And X_Solicita_Autorizacao_OC <> "" Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."

                        Application.DoEvents()

                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = 2 WHERE CD_ORDEM_COMPRA = " & lbl_Cod.Text)

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            ' The print settings dialog opens first, and frm_Chamou is set only afterwards, for
            ' the report call.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            frm_Chamou = Me.Name

            ' The selection formula limits the report to this order's CD_ORDEM_COMPRA, so lbl_Cod
            ' must hold the saved numeric code checked above.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_ORDEM_COMPRA.CD_ORDEM_COMPRA} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Ordem_Compra.lay", "DADOS DA ORDEM DE COMPRA.", "Relatório de Ordem de Compra", Nothing, "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same save, authorization, value-limit and status steps as Relatorio, differing only
    ''' in the layout file and title passed to Centra_Relatorio. A change to one flow has to be made
    ''' in both methods to keep them in step.
    ''' </summary>
    Private Sub Relatorio_Layout2()

        Try
            Dim X_Solicita_Autorizacao_OC As String
            Dim Vl_Valor_Ordem_Compra As String
            Dim X_Status_Autorizado As String

            If ed_Status.Text = 5 Then
                MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra Reprovada. Impossível Imprimir!"), vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then

                If btn_Editar.Enabled = True Then

                ElseIf MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then

                    Call Gravar(0)
                End If

            End If

            X_Solicita_Autorizacao_OC = ""

            ' When X_Impressao_Sem_Autorizacao is True, both the authorization and value-limit
            ' checks are skipped and printing is allowed.
            If X_Impressao_Sem_Autorizacao = False Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Solicita Autorização."
                Application.DoEvents()

                X_Solicita_Autorizacao_OC = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_SOLICITA_AUTORIZAR_ORDEM_COMPRA", "TBL_CONFIGURACOES_COMPRAS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Val(txt_Filial.Text), "", "")

                If X_Solicita_Autorizacao_OC <> "" Then

                    If X_Solicita_Autorizacao_OC = True Then

                        If Trim(lbl_Usuario_Autorizou.Text) = "" Then

                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra não Autorizada?") & vbCrLf & vbCrLf & CorrigirMensagemConformeRamoAtividade("DESEJA AUTORIZAR ORDEM DE COMPRA?"), vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then

                                frm_Chamou = Me.Name

                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = True Then
                                    Codigo_Pesquisado = lbl_Cod.Text
                                    Call Localizar()
                                End If

                            Else
                                X_Autorizou_Credito = False
                            End If

                        Else
                            X_Autorizou_Credito = True
                        End If

                    Else
                        X_Autorizou_Credito = True
                    End If

                    If X_Autorizou_Credito = False Then

                        Exit Sub

                    End If

                Else
                    X_Autorizou_Credito = True
                End If


                Vl_Valor_Ordem_Compra = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_ORDEM_COMPRA", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")

                If Not IsNumeric(Vl_Valor_Ordem_Compra) Then
                    Vl_Valor_Ordem_Compra = 0
                End If

                If Vl_Valor_Ordem_Compra > 0 Then

                    If Trim(lbl_Usuario_Autorizou.Text) = "" Then

                        If CDbl(ed_VlTotal.Text) > CDbl(Vl_Valor_Ordem_Compra) Then

                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Valor da Ordem de Compra Maior que o") & vbCrLf & "Limite Permitido para o Usuário Atual." & vbCrLf & vbCrLf & "DESEJA AUTORIZAR VALOR?", vbQuestion + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = vbYes Then

                                frm_Chamou = Me.Name & "_Valor_Limite"
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = True Then
                                    Codigo_Pesquisado = lbl_Cod.Text

                                    Call Localizar()
                                End If

                            Else
                                X_Autorizou_Credito = False
                            End If

                        Else
                            X_Autorizou_Credito = True
                        End If

                    Else
                        X_Autorizou_Credito = True

                    End If

                Else
                    X_Autorizou_Credito = True

                End If

            Else
                X_Autorizou_Credito = True
            End If


            If X_Autorizou_Credito = False Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Status."
            Application.DoEvents()

            X_Status_Autorizado = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA", "TBL_CONFIGURACOES_COMPRAS", "CD_FILIAL = " & Val(txt_Filial.Text) & " AND CD_EMPRESA  = " & Codigo_Empresa, "", "")

            If X_Status_Autorizado <> "" Then

                If X_Status_Autorizado = True Then

                    ' Because the setting variable was reset to empty above, skipping
                    ' authorization also skips this status update.
                    If Not ed_Status.Text = 2 And X_Solicita_Autorizacao_OC <> "" Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."

                        Application.DoEvents()

                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = 2 WHERE CD_ORDEM_COMPRA = " & lbl_Cod.Text)

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            frm_Chamou = Me.Name

            ' Same order-code selection as in Relatorio; only the layout file and title differ.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_ORDEM_COMPRA.CD_ORDEM_COMPRA} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Ordem_Compra_Layout2.lay", "DADOS DA ORDEM DE COMPRA.", "Relatório de Ordem de Compra Layout 2", Nothing, "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
