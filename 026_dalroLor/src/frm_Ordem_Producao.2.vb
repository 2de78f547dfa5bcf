' Runs the toolbar and record lifecycle of the production-order form. The permission flags in
' TbPermissoes decide which buttons and edit modes Controla_Botoes allows, and that recordset must
' be open on a row before Controla_Botoes or Relatorio reads it. A non-numeric lbl_Cod marks an
' order not yet stored, and a numeric one marks a saved order. Gravar writes the header row
' through the ADODB recordset TbOrdem_Producao and then reloads it by code through Localizar.
' Excluir deletes the detail tables before the header, and Cancelar, Excluir and Gravar all finish
' by resetting or reloading the screen.
Imports ADODB

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#Region "Recordsets"
#End Region

#Region "Permissões"
    ''' <summary>
    ''' Opens TbPermissoes with the permission rows for this form's name and the current user, then
    ''' marks the window title read-only when the first row grants no insert, delete or change
    ''' right. Its result reaches callers only through TbPermissoes and the title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                ' Connection and client-side cursor are set before opening, because ADO fixes the
                ' cursor location when the recordset opens.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter pairs this form's Name with the numeric user code, so each form and user
            ' pair selects its own permission row.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' Only the current row's flags are read. A view-only user with all three flags false
            ' sees " - SOMENTE LEITURA" appended to the title.
            If (TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False) Then
                Text = Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
#End Region

#Region "Seleciona Imagens"
    ''' <summary>
    ''' Gives each toolbar button an image by fixed index in the main form's shared list. The
    ''' indices are not contiguous (60, 69, 96, 133), so reordering that list changes the icons
    ''' here. An index past the end throws, and every later button keeps no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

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

            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_CancelaOP.Image = frm_Principal.img_Menus.Images(22)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

            btn_Consulta_Estoque_Consumidos.Image = frm_Principal.img_Menus.Images(133)
            btn_Atualizar_Produtos_Consumo.Image = frm_Principal.img_Menus.Images(114)

            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btnClassificarLotes.Image = frm_Principal.img_Menus.Images(28)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Controla Botões"
    ''' <summary>
    ''' Comando 1 prepares a new order, 3 enters edit mode and 4 returns to browse mode. Any other
    ''' value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Application.DoEvents()

            ' The read-only test comes before the command, so even Comando 1 leaves the form
            ' locked, with no new, save, edit or delete.
            If (TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False) Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'Novo

                        ' In new mode btn_Excluir is enabled too. Excluir then treats it as
                        ' discarding the unsaved record.
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots shrink to one element. The next Comando 4 pass then sees
                        ' Vetor_Dados_Anterior.Length = 1 and writes no change history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        ' Gravar never writes txt_Codigo. The stored key comes from Busca_Identity
                        ' after the insert.
                        txt_Codigo.Text = Busca_MaxItem("CD_ENTRADA", "TBL_ORDEM_PRODUCAO", "")

                        ed_NrItens.Text = 0
                        txt_DtEntrada.Text = Busca_DataHora_Servidor(1)

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        ' The session branch code is filled in and its Validating handler is
                        ' called directly, so the branch description loads as if the user had
                        ' typed it. The same Args object is reused for the status check.
                        ed_Filial.Text = Codigo_Filial

                        Dim Args As New System.ComponentModel.CancelEventArgs
                        ed_Filial_Validating(Me, Args)

                        ' Cleared after each direct validation call so the next lookup starts from
                        ' an empty value.
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()

                        ' New orders start at status 1, the same value Gravar stores on insert.
                        ed_Status.Text = "1"
                        ed_Status_Validating(Me, Args)

                        txt_DescCampo = ""

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar

                        ' Without the change right, Comando 3 leaves every button and field as it
                        ' was.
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

                    ' Browse mode. Field states and buttons follow the insert and change rights
                    ' only, and save, delete and cancel are off.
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

                        ' A snapshot of the screen is compared with the previous one only when
                        ' that previous snapshot holds more than one element. For example, the
                        ' first browse load after a new record writes nothing, and the next one
                        ' writes differences under lbl_Cod. The current snapshot then becomes the
                        ' baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Relatório"
    ''' <summary>
    ''' An unsaved record is saved first, and the report is abandoned if lbl_Cod is still not
    ''' numeric, for example when validation failed. A stored record being edited, shown by a
    ''' disabled btn_Editar, prompts before saving. Gravar itself does nothing while btn_Salvar is
    ''' disabled.
    ''' </summary>
    Private Sub Relatorio(ByVal Cod_Relatorio As Long)
        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes("X_ALTERAR").Value = True Then

                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula limits the report to the order whose code is in lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_ORDEM_PRODUCAO.CD_ENTRADA} = " & lbl_Cod.Text

            ' Values 1 and 2 choose a layout. Any other value leaves the print settings configured
            ' but opens no report.
            Select Case Cod_Relatorio
                Case 1

                    Centra_Relatorio("rel_Ordem_Producao.lay", _
                                     "DADOS DA ORDEM DE PRODUÇÃO.", _
                                     "Relatório de Ordem de Produção")

                Case 2

                    Centra_Relatorio("rel_Ordem_Producao_Mod2.lay", _
                                     "DADOS DA ORDEM DE PRODUÇÃO.", _
                                     "Relatório de Ordem de Produção")

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Alterar"
    ''' <summary>
    ''' Editing is refused for status 2 orders, when the edit button is off, or when the
    ''' registration date falls outside the window checked by Verifica_Dias_Alterar_Dados.
    ''' </summary>
    Private Sub Alterar()
        Try

            ' The status text is compared as a number with 2. Text that is not a number raises an
            ' exception, which is reported by Trata_Erros.
            If ed_Status.Text = 2 Then
                MsgBox("Atenção... Ordem de Produção Nr. " & lbl_Cod.Text & " FINALIZADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Cliente.Enabled Then
                txt_Cliente.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Cancelar"
    ''' <summary>
    ''' For a stored order, reloading it through Localizar discards the unsaved edits. For an
    ''' unsaved one, the form is reset and prepared again as a new order.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Excluir"
    ''' <summary>
    ''' The delete runs only while btn_Excluir is enabled. For a stored order it asks for
    ''' confirmation with No as the default. For an unsaved one it only asks whether to discard it.
    ''' Both paths end in Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try

            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão da Ordem de Produção : " & lbl_Cod.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                '--Inicia Loading
                Loading_Inicia(False)

                'Deleta Produto Produzido Custos Agregados
                Deleta_RegTabela("TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS", "CD_ORDEM_PRODUCAO", lbl_Cod.Text)

                ' Serial-number, consumption and produced-item rows go before the header, so no
                ' detail row is left referring to a deleted CD_ENTRADA.
                Deleta_RegTabela("DBO.TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", "CD_ENTRADA", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE", "CD_ENTRADA", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA", lbl_Cod.Text)

                Deleta_Dados("TBL_ORDEM_PRODUCAO", "(CD_ENTRADA = " & lbl_Cod.Text & ")")

                'Custos Desdobrados
                Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & lbl_Cod.Text)
            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            Novo(2)

            If txt_Cliente.Enabled Then
                txt_Cliente.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Gravar"
    ''' <summary>
    ''' Validates the fields, writes the header through TbOrdem_Producao, then reloads the order by
    ''' code. The Comando argument does not affect this path.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' The queued TAB is processed by the DoEvents below. It moves focus so the current
            ' control's Validating handler runs before the fields are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Missing values only add error icons here. They are all checked together at the
            ' Verifica_ErrorProvider call.
            If IsNumeric(txt_Cliente.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtEntrada.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "Data de Entrada é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' A valid entry date must also pass the allowed-days check, or the save stops silently
            ' at this point.
            If IsDate(txt_DtEntrada.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEntrada.Text) Then
                    Exit Sub
                End If
            End If


            ' Any error icon left on the form blocks the save, including icons from earlier field
            ' validations, and focus moves to a field with an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            '--Inicia Loading
            Loading_Inicia(False)

            With TbOrdem_Producao
                Dim Sql As String = "'"

                ' State 0 means closed. A query for CD_ENTRADA = 0 opens an empty dynamic,
                ' pessimistically locked recordset ready for AddNew. When the recordset is already
                ' open, the current row is the one updated.
                If TbOrdem_Producao.State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = 0)"
                    .Open(Sql, System.Reflection.Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' The creator and the origin value 0 are set only on insert. Later saves change
                ' only CD_USUARIOAT.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0 'Valor Sistema.
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text

                .Fields("CD_CLIENTE").Value = txt_Cliente.Text

                .Fields("DT_ENTRADA").Value = txt_DtEntrada.Text

                ' Optional dates and codes are stored as NULL when blank or invalid. For example,
                ' an empty txt_Obra stores NULL in CD_OBRA.
                If IsDate(txt_DtEntrega.Text) Then
                    .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
                Else
                    .Fields("DT_ENTREGA").Value = DBNull.Value
                End If

                If IsDate(txt_DtFinalizacao.Text) Then
                    .Fields("DT_FINALIZACAO").Value = txt_DtFinalizacao.Text
                Else
                    .Fields("DT_FINALIZACAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If

                If IsNumeric(txtTabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txtTabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If


                ' New orders are saved with status 1. An existing order keeps its stored status.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .Fields("CD_STATUS").Value = 1
                End If

                .Fields("DS_OBS").Value = txt_OBS.Text
                'Data Atualização Status.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("DS_COMENTARIOS").Value = txt_Comentarios.Text


                If IsNumeric(txt_Transportador.Text) Then
                    .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                Else
                    .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                End If

                ' The combo's position is stored, which is -1 when nothing is selected.
                .Fields("X_REPROCESSAMENTO_MATERIAL").Value = cmb_Reprocessamento_Materiais.SelectedIndex

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new order takes its generated identity as its code. Both branches reload through
            ' Localizar so the screen shows the stored values.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_ORDEM_PRODUCAO")
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Pending field changes are cancelled when the recordset is open on a row, so the next
            ' save does not start from a half-edited row.
            If TbOrdem_Producao.State = 1 AndAlso Not TbOrdem_Producao.BOF AndAlso Not TbOrdem_Producao.EOF Then TbOrdem_Producao.CancelUpdate()

            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub
#End Region

#Region "Variaveis Vetor Dados"
#End Region

#End Region

End Class
