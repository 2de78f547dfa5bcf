' These members run a receivables-title form's menu by the rights stored in TbPermissoes: they
' load the toolbar images, switch fields and buttons between new, edit and view modes, print the
' current title, start an edit after period and age checks, and cancel by reloading or resetting.
' TbPermissoes is shared state that Controla_Botoes, Relatorio and others read field by field, so
' it must hold the user's row first. Vetor_Dados_Anterior and Vetor_Dados_Atual carry screen
' snapshots between calls, and Controla_Botoes(4) compares them to write change history.
Imports ADODB

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    '..: variaveis locais

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                ' A client-side cursor on the shared connection CnBanco keeps the recordset
                ' readable after the fetch.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With 'With TbPermissoes

            Dim Mensagem As String

            ' The row is chosen by this form's name plus the logged-in user code, so each form and
            ' user pair has its own flags.
            Mensagem = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                        "WHERE (DS_NOMEFORM = " & "'" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Mensagem)

            Mensagem = ""

            '...: somente leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The suffix is added on every call, so calling this twice would show it twice in
                ' the title.
                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)


        End Try


    End Function 'Private Function Get_Permissao_User_OLD() As Byte

    Private Sub Carrega_Imagens()

        Try

            '...: carrega imagens da barra de menu
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Each index selects a position in the main form's shared image list. An index past
            ' the list's end throws, and Trata_Erros then handles it, so the buttons after that
            ' one keep no image.
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images.Item(60)
            btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)
            btn_Duplicata.Image = frm_Principal.img_Menus.Images.Item(28)
            btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
            btn_Boleto.Image = frm_Principal.img_Menus.Images.Item(40)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)


        End Try


    End Sub 'Private Sub Carrega_Imagens()

    ''' <summary>
    ''' Comando picks the mode: 1 prepares a new title, 3 starts editing and 4 returns to view after
    ''' cancel or save. Any other value only updates the status text. A user with no include, delete
    ''' or change right is locked read-only whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            System.Windows.Forms.Application.DoEvents()

            '...: universal
            '...: nao tem permissao de nada
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo(2) locks the fields and (1) unlocks them, going by how both
                ' branches use them.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 '...: habilita gravacao

                        ' In new mode the delete button follows the include right, not X_EXCLUIR.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Excluir.Enabled = True

                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If 'If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                        Procedures.Configura_Campos(Me)
                        Get_Nota_Faturamento()
                        ' Arrays of length 1 mean no previous snapshot. Case 4 tests Length > 1
                        ' before writing history, so a fresh record writes none until it has been
                        ' viewed once.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        pnl_Comprador.Visible = False
                        pnl_Funcionario.Visible = False

                        ' The foreign-currency value field opens only when txt_Moeda holds a
                        ' number, that is, when a currency is chosen.
                        If IsNumeric(txt_Moeda.Text) = True Then
                            txt_VlTitulo_Moeda.Enabled = True
                            lab_VlTitulo_Moeda.Enabled = True
                        Else
                            txt_VlTitulo_Moeda.Enabled = False
                            lab_VlTitulo_Moeda.Enabled = False
                        End If

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Me.txt_Filial.Text = CStr(Codigo_Filial)
                        ' The Validating handler is called directly with a new CancelEventArgs, so
                        ' branch data loads as if the user had typed the branch code and left the
                        ' field.
                        txt_Filial_Validating(Me, New System.ComponentModel.CancelEventArgs)

                        ' Dates come from the database server, not the local clock. The competence
                        ' field keeps only month and four-digit year.
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)

                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        txt_DtCompetencia.Text = Format(Busca_DataHora_Servidor(1), "MM/yyyy")
                        _habilitaCompetencia = True
                        habilitaCompetencia()

                        Get_Cotacao_Moeda()

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                        ' This suggests the next document number: a last number of "41" gives
                        ' "42". A value that is not numeric makes CInt throw, and the Catch below
                        ' handles it.
                        If String.IsNullOrEmpty(Me.numeroUltimoDocumento) = False Then
                            Me.txt_Documento.Text = CInt(Me.numeroUltimoDocumento) + 1
                        End If

                    Case 3 '...: habilita edicao

                        ' Without the change right, case 3 leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Procedures.Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If 'If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Cancelar.Enabled = True


                            ' The changed-values flag is cleared so only edits made from here on
                            ' count.
                            X_Alterou_Valores = False

                            If IsNumeric(txt_Moeda.Text) = True Then
                                txt_VlTitulo_Moeda.Enabled = True
                                lab_VlTitulo_Moeda.Enabled = True
                            Else
                                txt_VlTitulo_Moeda.Enabled = False
                                lab_VlTitulo_Moeda.Enabled = False
                            End If
                            ' Titles made by the multiple-title generator keep Panel16 locked
                            ' while being edited.
                            If Trim(txt_Referente.Text) = "Gerado Múltiplos Títulos" Then
                                Panel16.Enabled = False
                            End If

                            If lbl_Fatura_Agrupada.Visible = True Then
                                ' This only warns; the edit goes on after OK.
                                MsgBox("O TÍTULO POSSUI LANÇAMENTO GERADO POR FATURAS AGRUPADAS!" & vbNewLine &
                                       "A ALTERAÇÃO DO TÍTULO PODE CAUSAR DIVERGÊNCIAS FINANCEIRAS.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                            End If

                            Get_Nota_Faturamento()
                            habilitaCompetencia()
                        End If

                    Case 4 '...: cancelamento

                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If 'If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If 'If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()
                        ' A DBNull or text CD_PDV fails IsNumeric, so the buyer panel stays hidden
                        ' for titles with no point-of-sale code.
                        If IsNumeric(TbTitulos_AReceber.Fields("CD_PDV").Value) = True Then
                            Get_Comprador(CStr(TbTitulos_AReceber.Fields("CD_PDV").Value))
                        Else
                            pnl_Comprador.Visible = False
                        End If
                        ' The screen is captured and, if an earlier snapshot exists, both are
                        ' passed to Grava_Vetor_Dados_Tela for this title's code. The new snapshot
                        ' then becomes the previous one, so the next cancel compares against it.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_TITULOS_ARECEBER", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)


        End Try


    End Sub 'Private Sub Controla_Botoes(ByVal Comando As Byte)

    ''' <summary>
    ''' Printing needs a stored title. An unsaved one is saved first, and an open edit offers a
    ''' save, before the report is filtered to this title's code.
    ''' </summary>
    Private Sub Relatorio()

        Try

            '...: verifica se o titulo esta gravado
            If IsNumeric(lbl_Cod.Text) = False Then

                ' If the code is still not numeric after Gravar, the save did not finish and no
                ' report is opened.
                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else

                '...: verifica se existe alguma alteracao para ser gravada...
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled edit button means the form is already in edit or new mode, so
                    ' there may be unsaved changes.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            '...: conigura relatorio
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula limits the report to the one launch code shown in lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Financeiro_TitulosReceber.lay", "DADOS DO TITULO A RECEBER.", "Relatório de Titulos a Receber", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)


        End Try


    End Sub 'Private Sub Relatorio()

    Private Sub Alterar()

        Try
            ' Each guard returns without changing the mode. The checks run in order: the edit
            ' button, the registration-date rule, the closed accounting period, then the allowed
            ' days since registration.
            If btn_Editar.Enabled = False Then Exit Sub
            If Verificar_Alterar(lbl_DtCadastro.Text) = False Then Exit Sub
            ' Nr_Metodo_Periodo_Contabil chooses the date checked against the period: 0 uses the
            ' emission date and any other value uses the launch date. A True result stops the
            ' edit.
            If Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) = True Then
                    Exit Sub
                End If
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) = True Then
                    Exit Sub
                End If
            End If
            ' This check reads ed_DtCadastro, while Verificar_Alterar above reads lbl_DtCadastro.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            ' After the form is already in edit mode, this looks for manually posted accounting
            ' entries with origin 7 for this code. The default 0 means none, and a match only
            ' brings a warning.
            If retornarValorConsulta(Of Long)($"SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {lbl_Cod.Text} AND X_CONTABILIZACAO_MANUAL = 1 AND CD_ORIGEM = 7", 0L, False) > 0 Then
                MsgBox("Existem lançamentos contábeis para o registro atual, atentar as alterações realizadas.", vbOKOnly + vbExclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)


        End Try


    End Sub 'Private Sub Alterar()

    Private Sub Cancelar()

        Try

            ' A stored title is reloaded from the database through Localizar with its code,
            ' dropping unsaved edits. An unsaved one runs Type_Cast on the form and goes back to
            ' new mode.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)


        End Try


    End Sub 'Private Sub Cancelar()

End Class
