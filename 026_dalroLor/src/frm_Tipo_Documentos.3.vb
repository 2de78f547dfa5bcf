' Drives the toolbar and editing state of the document-type registration form. It puts icons on
' the menu buttons and reads the current user's permission flags for this form into TbPermissoes.
' Controla_Botoes then switches fields and buttons between the new, edit and saved states.
' Alterar, Cancelar, Excluir and Relatorio are the button actions: each checks a button's Enabled
' state or whether lbl_Cod holds a numeric code, then hands control to Controla_Botoes, Novo,
' Localizar or the report routines. TbPermissoes has to hold an open row before Controla_Botoes
' runs, because every branch reads its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields. Every method
' sends its exceptions to Trata_Erros with the method name instead of letting them propagate.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42016 ' Conversão de 'Long' para 'Date'.
Imports System.IO.Directory
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports dalroLor.Procedures
#Enable Warning BC42016 ' Conversão de 'Long' para 'Date'.

Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the permission row for this form's Name and the logged user's code into TbPermissoes,
    ''' then flags the window title as read-only when the user has none of the include, delete or
    ''' alter rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint its waiting message before the query blocks the
            ' UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = cnBanco
                ' The cursor location is set before Abrir_RecordSet opens the recordset, because
                ' ADO only accepts a new CursorLocation while the recordset is closed.
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim sSQL As String
                sSQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                       "WHERE (DS_NOMEFORM = '" & Name & "') AND " &
                       "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0L, TbPermissoes, sSQL)
                sSQL = vbNullString

                ' The read-only suffix is added only when all three flags are False; a single
                ' granted right leaves the title unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            'Definindo as Imagens para ser usadas nos botões
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons are taken by position from the shared img_Menus list: 0 to 10 for the standard
            ' buttons and 96 for the change history. An index outside that list throws, and the
            ' buttons after it are left without an image.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the state: 1 for a new record, 3 for editing, 4 after save or delete. Any
    ''' other value only updates the status text. When the user lacks every right, Comando is
    ''' ignored, fields are locked and New, Save, Edit and Delete stay disabled.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' COMANDOS
                ' 1 = Command=New
                ' 3 = Command=Edit
                ' 4 = Command=Salvar/Excluir

                Select Case Comando
                    Case 1  ' Command = New
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' Habilita campos para digitação
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            ' Desabilita campos para digitação
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both audit snapshots to one element makes the Length > 1 test
                        ' in Case 4 fail, so the first save of a new record writes no change
                        ' history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        cmb_Bloquear_Edicao_Dados.Enabled = False
                        cmb_Bloquear_Edicao_Dados.Enabled = False
                        cmb_Bloquear_Edicao_Dados.Enabled = False
                        ' A fresh CancelEventArgs lets the company validation handler run as if
                        ' the field had lost focus; its Cancel flag is not read afterwards.
                        Dim e As New System.ComponentModel.CancelEventArgs
                        frm_Principal.st_Status.Text = "Buscando dados da Empresa."
                        Application.DoEvents()
                        ' A new record starts with the logged company code, and the validation
                        ' call that follows fills in the company details.
                        txt_Empresa.Text = Codigo_Empresa
                        Call txt_Empresa_Validating(Me, e)
                        txt_DescCampo = ""
                        txt_CME_Transferencia.Enabled = False
                        btn_CME_Transferencia.Enabled = False
                        lab_CME_Transferencia.Enabled = False
                        txt_CME_Transferencia.BackColor = SystemColors.ButtonFace
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        txt_CME_Cupom_Referenciado.Enabled = False
                        btn_CME_Cupom_Referenciado.Enabled = False
                        lab_CME_Cupom_Referenciado.Enabled = False
                        txt_CME_Cupom_Referenciado.BackColor = SystemColors.ButtonFace
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Cupom_Referenciado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' New records start with item 1 selected in cmb_Ativo.
                        cmb_Ativo.SelectedIndex = 1

                        cmbTipoNotaFinalidade.Enabled = False

                        ' Called in both the new and the edit state, so the consumption-note field
                        ' always follows the current selections.
                        VisibilidadeCampoNotaUsoConsumo()

                        frm_Principal.ErrorProvider.Clear()
                    Case 3  ' Btn_Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            ' Habilita campos para digitação
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            ' The block-edit combo is only enabled when a return type other than
                            ' the first list entry is chosen.
                            If cmb_Tipo_Devolucao.SelectedIndex > 0 Then
                                cmb_Bloquear_Edicao_Dados.Enabled = True
                                cmb_Bloquear_Edicao_Dados.Enabled = True
                                cmb_Bloquear_Edicao_Dados.Enabled = True
                            Else
                                cmb_Bloquear_Edicao_Dados.Enabled = False
                                cmb_Bloquear_Edicao_Dados.Enabled = False
                                cmb_Bloquear_Edicao_Dados.Enabled = False
                            End If
                            ' Index 0 in the transfer combo means the transfer CME is unused: the
                            ' field is cleared, disabled and greyed, and its error icon is
                            ' removed. Any other index opens the field and its lookup button for
                            ' entry.
                            If cmb_Transferencia.SelectedIndex = 0 Then
                                txt_CME_Transferencia.Enabled = False
                                btn_CME_Transferencia.Enabled = False
                                lbl_CME_Transferencia.Enabled = False
                                lab_CME_Transferencia.Enabled = False
                                txt_CME_Transferencia.Text = ""
                                lbl_CME_Transferencia.Text = ""
                                txt_CME_Transferencia.BackColor = SystemColors.ButtonFace
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Else
                                txt_CME_Transferencia.Enabled = True
                                btn_CME_Transferencia.Enabled = True
                                lbl_CME_Transferencia.Enabled = True
                                lab_CME_Transferencia.Enabled = True
                            End If
                            ' Same rule for the referenced fiscal coupon: index 0 clears and locks
                            ' the CME field, any other index enables it.
                            If cmb_CupomFiscal_Referenciado.SelectedIndex = 0 Then
                                txt_CME_Cupom_Referenciado.Enabled = False
                                btn_CME_Cupom_Referenciado.Enabled = False
                                lbl_CME_Cupom_Referenciado.Enabled = False
                                lab_CME_Cupom_Referenciado.Enabled = False
                                txt_CME_Cupom_Referenciado.Text = ""
                                lbl_CME_Cupom_Referenciado.Text = ""
                                txt_CME_Cupom_Referenciado.BackColor = SystemColors.ButtonFace
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Cupom_Referenciado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Else
                                txt_CME_Cupom_Referenciado.Enabled = True
                                btn_CME_Cupom_Referenciado.Enabled = True
                                lbl_CME_Cupom_Referenciado.Enabled = True
                                lab_CME_Cupom_Referenciado.Enabled = True
                            End If

                            ' Only purpose items 5 and 6 allow a note-purpose type. For example,
                            ' SelectedIndex 5 enables cmbTipoNotaFinalidade and SelectedIndex 4
                            ' disables it.
                            cmbTipoNotaFinalidade.Enabled = (cmb_Finalidade_NFE.SelectedIndex = 5 OrElse cmb_Finalidade_NFE.SelectedIndex = 6)

                        End If

                        ' Runs even when the alter right is missing, so visibility is refreshed in
                        ' either case.
                        VisibilidadeCampoNotaUsoConsumo()

                    Case 4   'Command = Salvar/Excluir
                        ' Desabilita campos para digitação
                        Call Habilita_Campo(2, Me)
                        ' After a save or delete, New and Edit are re-enabled only according to
                        ' the include and alter rights, while Save, Delete and Cancel are always
                        ' switched off.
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

                        ' Takes a snapshot of the screen values after saving. When a baseline with
                        ' more than one element exists, both snapshots go to
                        ' Grava_Vetor_Dados_Tela for TBL_TIPO_DOCUMENTOS under the code in
                        ' lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_DOCUMENTOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The snapshot just taken becomes the baseline for comparison at the next
                        ' save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A record without a numeric code is saved first, and the report is abandoned if it still has
    ''' no code afterwards. A loaded record is offered a save only when the user may alter it and
    ''' edit mode is active, which is when Edit is disabled.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' Ativa tela de Configuração de Impressão
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The formula restricts the report to the current record. For example, lbl_Cod "12"
            ' gives {SEL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO} = 12.
            Ds_Formula_Relatorio = "{SEL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Tipo_Documentos.lay", "RELAÇÃO DE TIPO DE DOCUMENTOS CADASTRADOS.", "Relatório de Tipo de Documentos Cadastrados", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while Edit is enabled, which Controla_Botoes allows only for users with the alter
    ''' right once a record has been saved.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            ' *** Altera informações no cadastro
            Controla_Botoes(3)
            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            ' The IPI seal combo is unlocked only for operation item 1; otherwise it keeps the
            ' state Habilita_Campo gave it.
            If cmb_Operacao.SelectedIndex = 1 Then
                cmbControlaSeloIPIRole.Enabled = True
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database through Codigo_Pesquisado and Localizar,
    ''' discarding the edits. An unsaved one is reset by Type_Cast and returned to the new-record
    ''' state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            ' *** Volta as ultimas informações gravada, se existir, senão pega da tela
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion needs Delete to be enabled. The CFOP rows of the type are removed before the type
    ''' row itself, so no CFOP rows remain for a removed code.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Tipo de Documento : " & txt_TipoDoc.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Loading_Inicia(False)
                    Deleta_Dados("TBL_TIPO_DOCUMENTOS_CFOP", "(CD_TIPODOCUMENTO = " & lbl_Cod.Text & ")")
                    Deleta_Dados("TBL_TIPO_DOCUMENTOS", "(CD_TIPODOCUMENTO = " & lbl_Cod.Text & ")")
                End If
            Else
                ' With no numeric code there is nothing stored, so the user only confirms that the
                ' unsaved entry will be discarded.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Both confirmed paths end by clearing the form through Novo(2) and moving focus to
            ' the code field when it is enabled.
            Call Novo(2)
            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
End Class
