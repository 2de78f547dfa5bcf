' Runs the employee registration form's record lifecycle: new, edit, view, cancel, delete and
' print. Controla_Botoes is the hub the other routines return to; it switches field editability
' and the toolbar buttons according to the mode code and the X_INCLUIR, X_ALTERAR and X_EXCLUIR
' permissions. The form keeps two screen-data arrays, Vetor_Dados_Atual and Vetor_Dados_Anterior,
' which are reset when a new record starts and compared when the form returns to view mode. Each
' routine reports failures through Trata_Erros with the exception message and its own method name.
Imports nMivorio.Feed
Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

#Region "Declaracoes de vetores"
#End Region

#Region "Tratamento dos Botões do Menu"

    ''' <summary>
    ''' Comando selects the mode: 1 starts a blank record, 3 opens the loaded record for editing and
    ''' 4 returns to read-only viewing. Any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the slower configuration below runs.
            Application.DoEvents()

            ' Caso não tenha permissão de Acesso a este Formulário
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

            Select Case Comando

                Case 1

                    ' The department lookup control keeps its own state, so it is cleared
                    ' separately from the form's fields.
                    DirectCast(ehtDepartamento.Child, ucPesquisaDepartamento).limpar()
                    If TbPermissoes("X_INCLUIR").Value = True Then

                        Procedures.Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True

                    Else

                        Procedures.Habilita_Campo(2, Me)

                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False

                    End If

                    Procedures.Configura_Campos(Me)

                    FormatarCampoFilial(False)

                    ' Shrinking both arrays to a single element makes the next mode 4 skip the
                    ' Grava_Vetor_Dados_Tela call, because Length will be 1.
                    ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ' A new record starts with index 1 of the active combo selected.
                    cmb_Ativo.SelectedIndex = 1

                    frm_Principal.ErrorProvider.Clear()

                Case 3

                    If TbPermissoes("X_ALTERAR").Value = True Then

                        Procedures.Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        Procedures.Configura_Campos(Me)

                        FormatarCampoFilial(True)

                        If TbPermissoes("X_EXCLUIR").Value = True Then

                            btn_Excluir.Enabled = True

                        Else

                            btn_Excluir.Enabled = False

                        End If

                        btn_Cancelar.Enabled = True

                        ' Masking characters are stripped before counting. For example,
                        ' "123.456.789-01" leaves 11 digits and enables the individual-person
                        ' group, while "12.345.678/0001-90" leaves 14 and disables it.
                        If Len(Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")) = 11 Then

                            gb_PessoaFisica.Enabled = True

                        Else

                            gb_PessoaFisica.Enabled = False

                        End If

                        ' The postal-code search button is re-evaluated here because the address
                        ' fields have just become editable.
                        ValidarBotaoBuscarCep()

                    End If

                Case 4

                    Procedures.Habilita_Campo(2, Me)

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
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    Formata_Campos()

                    FormatarCampoFilial(True)

                    ' The current screen values are captured after formatting so that both
                    ' snapshots hold the same formatting.
                    Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                    ' Only when an earlier snapshot holds more than one element are both snapshots
                    ' passed with the record code for TBL_ENTIDADES. On the first view after a new
                    ' record, nothing is passed.
                    If Vetor_Dados_Anterior.Length > 1 Then

                        Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                    End If

                    ' This assigns the same array object rather than a copy; the next call to
                    ' Carrega_Vetor_Dados_Tela replaces Vetor_Dados_Atual, not this one.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

#End Region

#Region "Relatórios"

    Private Sub Relatorio()

        Try

            ' A record without a numeric code has never been saved, so it is saved first. If the
            ' code is still not numeric afterward, the save did not complete and no report is
            ' produced.
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ElseIf TbPermissoes("X_ALTERAR").Value = True Then

                ' A disabled edit button means the record is currently being edited, so the user
                ' is asked whether to save before printing.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        Gravar(0)

                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula filters the employee view by the displayed code, so it must be
            ' numeric by this point.
            Ds_Formula_Relatorio = "{SEL_FUNCIONARIOS.CD_ENTIDADE} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Funcionario.lay", "FICHA DO  FUNCIONÁRIOS.", "Relatório de Ficha do Funcionário", Nothing, "", 0)

        Catch Excecao As Exception

            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

#End Region

#Region "Rotinas do Cadastro"

    Private Sub Alterar()
        Try

            ' The guard makes the routine follow the edit button's state, so it does nothing when
            ' editing isn't allowed.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Excecao As Exception

            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Cancelar()
        Try

            ' A saved record is reloaded from the database to drop unsaved changes. An unsaved one
            ' is cleared and returned to blank-record mode.
            If IsNumeric(lbl_Cod.Text) Then

                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

            Else

                Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch Excecao As Exception

            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' The default answer is No, and the status text is reset before leaving so that
                ' the "Aguarde" message is not left showing.
                If MsgBox("Confirma Exclusão do Vendedor : " & txt_Entidade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                Loading_Inicia(False)

                ' The record is deleted by its CD_ENTIDADE key in TBL_ENTIDADES.
                Deleta_Dados("TBL_ENTIDADES", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

            End If

            ' After a delete, or a cancelled new record, the form moves on through Novo(2), then
            ' clears the department lookup and any validation marks.
            Call Novo(2)

            If txt_Codigo.Enabled = True Then

                txt_Codigo.Focus()

            End If

            DirectCast(ehtDepartamento.Child, ucPesquisaDepartamento).limpar()

            frm_Principal.st_Status.Text = "Pronto."
            frm_Principal.ErrorProvider.Clear()

        Catch Excecao As Exception

            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

#End Region

End Class
