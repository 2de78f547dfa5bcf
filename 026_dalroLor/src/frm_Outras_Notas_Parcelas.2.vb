' Manages the installments of a note on this form, driving the screen from the user's permission
' flags. Get_Permissao_User_OLD loads the user's INCLUIR/ALTERAR/EXCLUIR row for this form into
' TbPermissoes. Controla_Botoes and Relatorio then read that recordset, so it must already be open
' and positioned. Controla_Botoes switches the buttons and fields for a new record (1), editing
' (3) or browsing (4). Browsing also compares the Vetor_Dados_Atual/Vetor_Dados_Anterior screen
' snapshots to record change history. Alterar and Relatorio check the note's state before calling
' Controla_Botoes or printing, and every routine routes exceptions to Procedures.Trata_Erros.
Partial Public Class frm_Outras_Notas_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes for the current user and this form, and appends a warning to the window
    ''' title when no row exists or all three rights are false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Dim Sql As String

        Try

            st_Status.Text = " Verificando nível de permissão ..."
            ' DoEvents lets the status label repaint before the blocking query runs.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The row is matched on Me.Name, so rights are per form. LIBERA_ACESSO = 1 keeps
                ' only rows where access is granted; otherwise the recordset comes back empty.
                Sql = "SELECT INCLUIR, ALTERAR, EXCLUIR" & _
                      " FROM SIS_SISTEMA_PERMISSAO" & _
                      " WHERE NM_FORMULARIO = '" & Me.Name & "'" & _
                      " AND CD_USUARIO = " & Variaveis.Codigo_Usuario & _
                      " AND LIBERA_ACESSO = 1"
                ' The recordset stays open on the form after this call, because Controla_Botoes
                ' and Relatorio read its fields later.
                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

                Sql = String.Empty
                '-----------------------------------------------------
                'Seta Permissões
                '-----------------------------------------------------
                If .EOF OrElse (TbPermissoes.Fields("INCLUIR").Value = False And _
                   TbPermissoes.Fields("EXCLUIR").Value = False And _
                   TbPermissoes.Fields("ALTERAR").Value = False) Then

                    Me.Text = Me.Text & " (Você não tem permissão de inclusão, alteração e exclusão neste módulo)"
                End If
            End With

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & " - Rotina: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            '------------------------------------------------------------
            'Carrega imagens dos menus
            '------------------------------------------------------------
            Nav_Bar.ImageList = frm_Principal.img_Menus
            ' The button images come by position from the main form's shared list, which must hold
            ' at least 136 images. A missing index throws, and the remaining buttons keep their
            ' old images.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & " - Rotina: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Only Comando values 1, 3 and 4 change anything; any other value just sets and clears the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Ajustando tela ..."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.EOF OrElse (TbPermissoes.Fields("INCLUIR").Value = False And _
               TbPermissoes.Fields("EXCLUIR").Value = False And _
               TbPermissoes.Fields("ALTERAR").Value = False) Then

                ' A user with no rights gets locked fields and disabled New, Save, Edit and
                ' Delete, whatever Comando is passed.
                Habilita_Campo(2, Me)

                '----------------------------------------------------------------------------
                'Desabilita Botões
                '----------------------------------------------------------------------------
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    ' Prepares a blank record; fields are unlocked only when INCLUIR allows
                    ' inserting.
                    Case Is = 1

                        'Controla permissões de acesso
                        If TbPermissoes.Fields("INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Delete is enabled together with Save here only when EXCLUIR
                            ' also allows it.
                            btn_Excluir.Enabled = (TbPermissoes.Fields("EXCLUIR").Value = True)
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        '------------------------------------------------------------
                        'Redimenciona o vetor de dados conforme o numero de campos
                        '------------------------------------------------------------
                        ReDim Vetor_Dados_Atual(0)
                        ' Resetting both snapshots to one element makes Length equal 1. The next
                        ' Comando 4 then skips Grava_Vetor_Dados_Tela, so the save of a new record
                        ' writes no history entry.
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        '------------------------------------------------------------
                        'Limpa campos da tela
                        '------------------------------------------------------------
                        ed_NrParcela.Text = ""
                        ' The parcel number is cleared before Formata_Campos and
                        ' Carrega_Dados_Cabecalho reload the header.
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        '------------------------------------------------------------

                        frm_Principal.ErrorProvider.Clear()

                    ' When ALTERAR is false, nothing is changed and the buttons keep their
                    ' previous state.
                    Case Is = 3

                        'Controla permissões de acesso
                        If TbPermissoes.Fields("ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            'Controla permissões de acesso
                            If TbPermissoes.Fields("EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    ' Returns to browsing, with fields locked and New/Edit enabled from INCLUIR
                    ' and ALTERAR.
                    Case Is = 4

                        Habilita_Campo(2, Me)

                        'Controla permissões de acesso
                        If TbPermissoes.Fields("INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        'Controla permissões de acesso
                        If TbPermissoes.Fields("ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        '-----------------------------------------------
                        'Grava array na memória para desfazer alterações
                        '-----------------------------------------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Grava Vetor na memória para desfazer alterações
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' A change is recorded only once a previous snapshot with more than
                            ' one element exists. The comparison is between what was shown before
                            ' and what is shown now, keyed by lbl_ID.
                            Grava_Vetor_Dados_Tela(Me, "", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Reached only when no exception was raised, so a failure leaves the status text as it
            ' was.
            st_Status.Text = ""

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & " - Rotina: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the installments of the note in ed_Nota. When the note number is not numeric yet,
    ''' Gravar(0) runs first, and the report is skipped if the number is still not numeric
    ''' afterwards. The filter is built from the raw text; note 123 gives
    ''' {R_NOTAS_PAGAR_PARCELAS.Ds_Titulo} = 'NOTA:' + ' ' + 123.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(ed_Nota.Text) Then

                Gravar(0)

                If Not IsNumeric(ed_Nota.Text) Then
                    Exit Try
                End If

            Else
                ' Save is offered only to users with ALTERAR and only while Edit is disabled,
                ' which happens in the new and edit modes set by Controla_Botoes.
                If Not TbPermissoes.EOF AndAlso TbPermissoes.Fields("ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled AndAlso _
                       MsgBox(" Gravar todas as parcelas antes de emitir o relatório ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Gerando relatório de parcelas a pagar..."
            System.Windows.Forms.Application.DoEvents()

            '------------------------------------------------------------
            'Re-Centraliza tela de pesquisa
            '------------------------------------------------------------
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '------------------------------------------------------------

            Ds_Formula_Relatorio = "{R_NOTAS_PAGAR_PARCELAS.Ds_Titulo} = 'NOTA:' + ' ' + " & ed_Nota.Text

            '-------------------------------------------------------------------------------
            'Carrego o relatório escolhido para visualização
            '-------------------------------------------------------------------------------
            Call Centra_Relatorio("rpt_Notas_Pagar_Recibo_Filtros.rpt", "{R_NOTAS_PAGAR_PARCELAS.ID} = ", "", Nothing)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & " - Rotina: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Enters edit mode only when the note is not status 2 or 99, Edit is enabled, and
    ''' Verifica_Dias_Alterar_Dados accepts the registration date.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' Or evaluates both conversions, so a non-numeric status on frm_Outras_Notas throws
            ' and goes to the error handler.
            If CDbl(frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(frm_Outras_Notas.ed_Status.Text) = 99 Then

                '---------------------------------------------
                'Nota já fechada ou cancelada
                '---------------------------------------------
                MsgBox("Não será possível alterar parcelas para a nota '" & ed_Documento.Text & "', pois a mesma está FECHADA ou CANCELADA !", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
                '---------------------------------------------

            ElseIf Not btn_Editar.Enabled Then

                ' Returns without a message when Edit is disabled, for example while already
                ' editing or without ALTERAR.
                Exit Sub

            End If

            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then
                Exit Sub
            End If

            ' Comando 3 unlocks the fields only when ALTERAR is true.
            Call Controla_Botoes(3)

            ' The value field may still be disabled after Controla_Botoes(3), and Focus is
            ' attempted only when it is enabled.
            If txt_VlParcela.Enabled Then
                txt_VlParcela.Focus()
            End If

            st_Status.Text = ""

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & " - Rotina: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub
End Class
