' Runs the buttons and record actions of a third-party production order screen.
' Get_Permissao_User_OLD loads the user's flags for this form into TbPermissoes, and
' Controla_Botoes reads them to set fields and buttons for new (1), edit (3) or browse (4) mode.
' Alterar, Cancelar, Excluir and Relatorio move the screen between these modes. Mode 4 takes a
' snapshot of the screen into Vetor_Dados_Atual and passes it to Grava_Vetor_Dados_Tela together
' with the previous snapshot, then keeps it as the next previous one.
Imports ADODB
Imports dalroLor.ConexaoBd

Partial Public Class frm_Ordem_Producao_Terceiros
    Inherits System.Windows.Forms.Form

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum Tipo_Busca_Data As Byte
        ''' <summary>
        ''' Controla_Botoes mode 1 passes this value to fill the entry date of a new order.
        ''' </summary>
        Somente_Data = 1
    End Enum


    ''' <summary>
    ''' The return value is only ever set to 0; the useful result is the opened TbPermissoes
    ''' recordset, which Controla_Botoes and Relatorio read afterwards.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            Get_Permissao_User_OLD = 0

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' The connection and client-side cursor are set before Abrir_RecordSet opens the
                ' recordset, since ADO needs CursorLocation set before Open.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter uses the form's Name and the current user's code, so each screen gets its
            ' own permission row per user.
            Dim X_Comando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                      "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, X_Comando)
            X_Comando = String.Empty

            ' The first row's flags are read; only when all three are False does the caption get
            ' the read-only suffix, so X_ALTERAR alone being True leaves the caption unchanged.
            If (TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            ' On any error the function still returns the 0 set above.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Images are taken from frm_Principal's shared list by position, so reordering that
            ' list changes these icons.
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
            btn_CancelaOP.Image = frm_Principal.img_Menus.Images(22)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 edits and 4 browses; any other value only resets the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no include, delete or alter right gets Habilita_Campo(2) and no editing
            ' buttons, whatever Comando asks for.
            If (TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False) Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots shrink to one element, so Length is 1 and the next mode-4
                        ' pass skips Grava_Vetor_Dados_Tela, because there is no earlier state of
                        ' a new record to compare.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The next code, item count 0 and today's server date are filled before
                        ' the filial and status validators run.
                        txt_Codigo.Text = Busca_MaxItem("CD_ENTRADA", "TBL_ORDEM_PRODUCAO_TERCEIROS", "")
                        ed_NrItens.Text = 0
                        txt_DtEntrada.Text = Busca_DataHora_Servidor(Tipo_Busca_Data.Somente_Data)

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        ed_Filial.Text = Codigo_Filial
                        ' The same event args object goes to both validators, so any Cancel set
                        ' during the filial check is still set when ed_Status_Validating runs.
                        Dim Evento As New System.ComponentModel.CancelEventArgs
                        ed_Filial_Validating(Me, Evento)

                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()

                        ' New orders start at status 1; Alterar refuses to edit status 2.
                        ed_Status.Text = "1"
                        ed_Status_Validating(Me, Evento)

                        txt_DescCampo = ""

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing changes here. Resetting X_Alterou_Valores means
                    ' only changes made after entering edit mode are counted.
                    Case 3 ' Editar
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                            X_Alterou_Valores = False
                        End If

                    ' Browse mode turns off Salvar, Excluir and Cancelar, and offers Novo and
                    ' Editar only where the user has the matching right.
                    Case 4
                        Habilita_Campo(2, Me)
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

                        ' The current screen is compared with the previous snapshot, then becomes
                        ' the previous one, so each later browse pass compares against this state.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO_TERCEIROS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Cod_Relatorio 1 or 2 picks the layout; any other value still runs the save and setup but
    ''' opens no report.
    ''' </summary>
    Private Sub Relatorio(ByVal Cod_Relatorio As Long)
        Try
            ' An unsaved record is saved first, and the report is dropped if that save still
            ' leaves no numeric code. A saved record with Editar disabled is in edit mode, so the
            ' user is asked whether to save.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is limited to the current order; for example, a code of 125 gives
            ' "{SEL_ORDEM_PRODUCAO_TERCEIROS.CD_ENTRADA} = 125".
            Ds_Formula_Relatorio = "{SEL_ORDEM_PRODUCAO_TERCEIROS.CD_ENTRADA} = " & lbl_Cod.Text

            Select Case Cod_Relatorio
                Case 1
                    Centra_Relatorio("rel_Ordem_Producao_Terceiros.lay", "DADOS DA ORDEM DE PRODUÇÃO.", "Relatório de Ordem de Produção", Nothing, "", 0)
                Case 2
                    Centra_Relatorio("rel_Ordem_Producao_Terceiros_Mod2.lay", "DADOS DA ORDEM DE PRODUÇÃO.", "Relatório de Ordem de Produção", Nothing, "", 0)
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The text is converted for the comparison with 2, so an order whose status is "2"
            ' cannot be edited.
            If ed_Status.Text = 2 Then
                MsgBox("Atenção... Ordem de Produção Nr. " & lbl_Cod.Text & " FINALIZADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)

            ElseIf btn_Editar.Enabled = True Then
                ' The registration date decides whether editing is still allowed; a False result
                ' leaves the buttons unchanged.
                If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then
                    Exit Sub
                End If

                Controla_Botoes(3)

                If txt_Cliente.Enabled = True Then
                    txt_Cliente.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is reloaded through Localizar using Codigo_Pesquisado. An unsaved one
            ' goes back to new mode with a fresh code and date.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text

                Localizar()
            Else
                Call Type_Cast(Me)

                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = True Then
                FRM_PRINCIPAL.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_Cod.Text) = True Then
                    If MsgBox("Confirma Exclusão da Ordem de Produção : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If

                    Loading_Inicia(False)

                    ' Consumption and produced-product rows keyed by CD_ENTRADA are removed before
                    ' the order header row.
                    Deleta_RegTabela("DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "CD_ENTRADA", lbl_Cod.Text)
                    Deleta_RegTabela("DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", "CD_ENTRADA", lbl_Cod.Text)
                    Deleta_Dados("TBL_ORDEM_PRODUCAO_TERCEIROS", "(CD_ENTRADA = " & lbl_Cod.Text & ")")

                ElseIf MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                ' Both paths end by resetting the screen with Novo(2).
                Novo(2)

                If txt_Cliente.Enabled = True Then
                    txt_Cliente.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
