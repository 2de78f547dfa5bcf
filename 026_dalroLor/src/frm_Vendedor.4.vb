' Manages the edit state of the vendor register form and the actions that change it.
' Controla_Botoes moves fields and toolbar buttons between new-entry (1), edit (3) and
' saved/cancelled (4) states, limited by the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags in
' TbPermissoes. Alterar and Cancelar reach it directly or through Localizar. Excluir ends by
' calling Novo, and Relatorio saves with Gravar before printing. State 4 keeps Vetor_Dados_Atual
' and Vetor_Dados_Anterior between calls, so each save sees the previous screen snapshot. Every
' routine reports failures through Procedures.Trata_Erros, tagged with its own method name.
Imports ADODB

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

#Region "Variaveis do Cadastro"


#End Region

#Region "Procedimentos do Cadastro"

    ''' <summary>
    ''' Comando picks the target state. Values other than 1, 3 and 4 change nothing except the
    ''' status text. Habilita_Campo mode 1 goes with enabling Save, and mode 2 with the read-only
    ''' state.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            ' DoEvents lets the status bar repaint before the controls are reconfigured.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu." : Application.DoEvents()

            ' A user with none of the three permissions always gets a read-only form, whatever
            ' Comando asks for.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) _
            And (TbPermissoes.Fields("X_EXCLUIR").Value = False) _
            And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 'Habilita o form para manuseio dos dados.

                        ' In new-entry mode both Save and Delete depend only on X_INCLUIR. On an
                        ' unsaved record, Delete acts as "cancel entry", as Excluir shows.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        Procedures.Configura_Campos(Me)

                        ' Each array is resized to one element, so its Length is 1. The next
                        ' state-4 pass then skips Grava_Vetor_Dados_Tela, because there is no
                        ' earlier snapshot for a new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        cmb_Ativo.SelectedIndex = 1

                        ' The warehouse controls are enabled only when the setting is exactly 1.
                        ' Any other value disables them.
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            txt_Almoxarifado.Enabled = True
                            lbl_Almoxarifado.Enabled = True
                            btn_Almoxarifado.Enabled = True
                            lab_Almoxarifado.Enabled = True
                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lab_Almoxarifado.Enabled = False
                        End If

                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()
                        FormatarCampoFilial(False)

                    Case 3 'Alterar

                        ' Without X_ALTERAR this branch does nothing, so the form stays as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Procedures.Configura_Campos(Me)
                            Call FormatarCampoFilial(True)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True


                            ' Dots, slash and hyphen are stripped before counting.
                            ' "123.456.789-01" leaves 11 digits and enables the individual-person
                            ' group. "12.345.678/0001-90" leaves 14 digits and disables it.
                            If Len(Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")) = 11 Then
                                gb_PessoaFisica.Enabled = True
                            Else
                                gb_PessoaFisica.Enabled = False
                            End If

                            If Usa_Controle_por_Almoxarifado = 1 Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lab_Almoxarifado.Enabled = True
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                            End If

                            ValidarBotaoBuscarCep()

                        End If

                    ' Locks the fields again and restores Novo/Editar according to permissions.
                    ' Save, Delete and Cancel are always off here.
                    Case 4 'Salvar e Cancelar
                        Procedures.Habilita_Campo(2, Me)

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
                        Formata_Campos()
                        Call FormatarCampoFilial(True)

                        ' Captures the current screen values after saving or cancelling.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        ' Length above 1 means an earlier snapshot came from a loaded record. Only
                        ' then are both arrays passed on for recording against TBL_ENTIDADES.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' A record without a numeric code is saved first. If that still yields no code, the report is
    ''' abandoned.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else

                ' A disabled Editar button means the form is already in edit mode. MsgBox style 36
                ' is Yes/No with a question icon, and 6 is Yes.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                            Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the vendor whose code is on screen.
            Ds_Formula_Relatorio = "{SEL_VENDEDORES.CD_ENTIDADE} = " & lbl_Cod.Text

            Call Procedures.Centra_Relatorio("rel_Vendedor.lay", "RELAÇÃO DE VENDEDORES CADASTRADOS.", "Relatório de Vendedores Cadastrados", Nothing, "", 0)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try

            ' Leaves at once when Editar is disabled, so a call without edit permission or outside
            ' the view state has no effect.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record (numeric code) is reloaded from the database through Localizar. An unsaved
    ''' one is cleared by Type_Cast and returned to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' Guarded by the button, so Delete permission rules set in Controla_Botoes also apply
            ' to direct calls.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados." : Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                ' Style 292 is Yes/No with a question icon and No as the default button. A No
                ' answer (7) aborts.
                If MsgBox("Confirma Exclusão do Vendedor : " & txt_Entidade.Text & "?", 292, My.Application.Info.Title) = 7 Then Exit Sub

                Procedures.Loading_Inicia(False)

                ' Documents linked to this form and code are removed before the entity row itself.
                ' The IsNumeric check above keeps the code numeric in both filters.
                Procedures.Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & lbl_Cod.Text & ")")
                Procedures.Deleta_Dados("TBL_ENTIDADES", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")

            Else
                ' For an unsaved record nothing is deleted. Confirming only discards the entry.
                If MsgBox("Cancelar Cadastro?", 292, My.Application.Info.Title) = 7 Then Exit Sub

            End If

            ' Both paths end by resetting the form through Novo(2).
            Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto." : frm_Principal.ErrorProvider.Clear()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


End Class
