' Supports the installment screen for payable titles. It opens the user's permission row for this
' form into TbPermissoes, gives the buttons icons from the main form's image list, and enables or
' disables buttons and fields for the new, edit and cancel commands according to those rights. It
' also prints the title's installment report, saving the record first when needed. TbPermissoes
' must be open before Controla_Botoes or Relatorio read its fields. Vetor_Dados_Anterior and
' Vetor_Dados_Atual hold screen values between commands so that a change history can be written on
' cancel.
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the permission row for this form name and the logged-in user code into TbPermissoes,
    ''' and marks the window title when the user has none of the three write rights. Errors go to
    ''' Trata_Erros instead of propagating.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' *************************** Determina Permissões do Usuário para esta TELA ***************************
            With TbPermissoes
                ' Reuses the shared connection with a client-side cursor for the permission
                ' lookup.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Filters by the form's Name and Codigo_Usuario, so the first row read below belongs
            ' to this screen and user.
            Dim Filtro As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Filtro)
            Filtro = String.Empty
            ' *************************** Determina Permissões do Usuário para esta TELA ***************************

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The suffix is appended on every call, so calling this twice on the same form
                ' shows it twice.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Assigns fixed icons so the buttons look the same as in the rest of the application.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            ' *********************************************************************************************************************
            ' Método Utilizado para associar as imagens que estão no componente "img_Menus", do formulário principal com os 
            ' botões deste formulário, de forma a manter um padrão visual estabelecido.
            ' *********************************************************************************************************************
            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' The positions refer to the main form's img_Menus list, so reordering that list
            ' changes these icons.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_GerarParcelas.Image = frm_Principal.img_Menus.Images(11)
            ' Positions 69, 96 and 135 require the image list to hold at least 136 images.
            ' Otherwise the lookup throws, and Trata_Erros handles it.
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 is Novo, 3 is Editar and 4 is Cancelar. Any other value skips the Select but still
    ''' runs the INSS/entity step and resets the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' *************************** Faz o controle dos botões ********************************************************
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' No rights at all: the fields are locked the same way as when Cancelar runs,
                ' and every button that writes data is turned off.
                DesabilitarControles(grb_Lancamento.Controls, False)
                ' Without any write right, Comando is ignored and the screen stays locked. Only
                ' Novo, Salvar, Editar and Excluir are switched off.
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 ' BOTAO NOVO

                        ' Insert rights alone open the fields and enable both Salvar and Excluir
                        ' for a new record.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            DesabilitarControles(grb_Lancamento.Controls, True)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            DesabilitarControles(grb_Lancamento.Controls, False)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both vectors become one-element arrays. Cancel writes history only when
                        ' Vetor_Dados_Anterior has more than one element, so cancelling a new
                        ' record (Length = 1) writes none.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The foreign-currency installment value is editable only when the parent
                        ' title form's txt_Moeda holds a number.
                        If IsNumeric(frm_Financeiro_Titulos_APagar.txt_Moeda.Text) Then
                            txt_VlParcela_Moeda.Enabled = True
                            lab_VlParcela_Moeda.Enabled = True
                        Else
                            txt_VlParcela_Moeda.Enabled = False
                            txt_VlParcela_Moeda.BackColor = System.Drawing.SystemColors.ButtonFace
                        End If

                        ' Clears the installment number so the new record starts without one
                        ' before the fields are formatted.
                        ed_NrParcela.Text = ""

                        ' *************************** Formata os campos da tela e os prepara para receber os dados *********************
                        Formata_Campos()
                        ' Header data is loaded before the wallet default, which is filled only
                        ' when codigoCarteira is numeric.
                        Carrega_Dados_Cabecalho()
                        If IsNumeric(codigoCarteira) Then
                            txtCarteira.Text = codigoCarteira
                            lblCarteira.Text = descricaoCarteira
                        End If
                        ' ***********************************************************************************************************

                        Configura_Campos(Me)

                        ' Removes validation markers left over from an earlier record.
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' BOTAO EDITAR

                        ' Without alter rights, Editar changes nothing and the screen keeps its
                        ' current state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            DesabilitarControles(grb_Lancamento.Controls, True)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                            If IsNumeric(frm_Financeiro_Titulos_APagar.txt_Moeda.Text) Then
                                txt_VlParcela_Moeda.Enabled = True
                                lab_VlParcela_Moeda.Enabled = True
                            Else
                                txt_VlParcela_Moeda.Enabled = False
                                lab_VlParcela_Moeda.Enabled = False
                                txt_VlParcela_Moeda.BackColor = System.Drawing.SystemColors.ButtonFace
                            End If

                            Configura_Campos(Me)

                        End If

                    ' Locks the fields again and restores Novo and Editar according to the user's
                    ' rights. Salvar, Excluir and Cancelar are always turned off.
                    Case 4 ' BOTAO CANCELAR

                        DesabilitarControles(grb_Lancamento.Controls, False)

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

                        ' Captures the values now on screen so they can be compared with the
                        ' values saved as the previous baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when a full previous snapshot exists, not the
                        ' one-element placeholder left by Novo.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next cancel, so later
                        ' history is compared against what is on screen now.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
                ' *********************************************************************************************************************
            End If

            ' Runs for Novo, Editar, other values, and the no-rights branch too, but never for
            ' Cancelar.
            If Comando <> 4 Then
                HabilitarInssEntidades(geraDdaCarteira)
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the installments of the current title. The record must have a numeric launch code, so
    ''' an unsaved record is saved first.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' A non-numeric ed_Lancamento means the record has not been stored yet.
            If Not IsNumeric(ed_Lancamento.Text) Then

                ' Grava as informações antes de imprimir
                Gravar(0)

                ' If saving did not produce a launch code, the report is abandoned instead of
                ' running with an empty filter.
                If Not IsNumeric(ed_Lancamento.Text) Then
                    Exit Sub
                End If

            Else

                ' A saved record with alter rights and Editar disabled is being edited, so the
                ' user is asked whether to save the changes before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If

                End If

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' *************************************************** ABRE A TELA PARA SELEÇÃO DA IMPRESSORA ***************************
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' *************************************************** ABRE A TELA PARA SELEÇÃO DA IMPRESSORA ***************************

            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO} = " & ed_Lancamento.Text

            ' Opens the layout using the selection formula set above, which limits the report to
            ' the launch code in ed_Lancamento.
            Centra_Relatorio("rel_Financeiro_TitulosPagar_Parcelas.lay", "DADOS DAS PARCELAS DO TITULO A PAGAR.", "Relatório Financeiro de Titulos a Pagar", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
