' Drives the toolbar workflow of a material's additional-data form: new, edit, cancel, delete and
' report. Novo, Alterar and Excluir each return early when their own toolbar button is disabled,
' so the button states set by Controla_Botoes act as the form's mode. Permissions come from the
' X_INCLUIR, X_ALTERAR and X_EXCLUIR fields of TbPermissoes. Excluir finishes through Novo(2),
' which closes Tb_DadosAdicionais when it is open and then resets the screen through command 1.
' Each action reports failures to Trata_Erros, adding the failing method's name, which it gets by
' reflection.
Imports ADODB
Imports System.Data.SqlClient
Imports Engine
Imports System.Drawing.Printing
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports dalroLor.MessageFormater

Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

#Region "Variaveis"


#End Region

#Region "Controles"
#End Region

#Region "Botões da ToolBar e Menu"
#Region "Botões"
    ''' <summary>
    ''' Takes toolbar images by fixed index from the main form's shared image list, so the order of
    ''' that list must match these positions; an index the list lacks raises and is reported through
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 sets up a new record, 3 sets up editing and 4 returns to view mode. Any other
    ''' value only updates the status text. When the user lacks all three permissions, the fields
    ''' and the edit buttons are locked whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the permission checks and field updates run.
            Application.DoEvents()

            'Não Tem Permissão de Incluir/Alterar/Excluir
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                'Bloqueia os Controles
                Call Habilita_Campo(2, Me)

                'Menu
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'Novo

                        'Menu
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Shrinks both snapshots to one element, so the next command 4 sees a
                        ' length of 1 and writes no change history for the new record.
                        ReDim Vetor_Dados_Atual(0 To 0)
                        ReDim Vetor_Dados_Anterior(0 To 0)

                        cmb_IndicadorImportacao.SelectedIndex = 0

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'Carrega Dados Pré-Cadastrados
                        If Cod_Material > 0 Then
                            ' Fills the labels only when Cod_Material is above zero; otherwise
                            ' they keep what Type_Cast or earlier code left in them.
                            lbl_Cod.Text = Cod_Material
                            lbl_Material.Text = Desc_Entidade
                        End If

                        ' This method never re-enables the textile group, so once it is disabled
                        ' it stays disabled.
                        If RamoAtividadeEmpresa <> RamoAtividade.IndustriaTextil Then gb_Indutria_Textil.Enabled = False

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                        ControlarCamposDesabilitadosPorRamoAtividade()

                    ' Without X_ALTERAR this branch changes nothing, and the form keeps its
                    ' previous button and field state.
                    Case 3 'Alterar

                        'Menu
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            ' Editing does not imply deleting; the delete button follows X_EXCLUIR
                            ' on its own.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True

                            If RamoAtividadeEmpresa <> RamoAtividade.IndustriaTextil Then gb_Indutria_Textil.Enabled = False

                            ControlarCamposDesabilitadosPorRamoAtividade()

                        End If

                    ' Locks the fields and leaves only Novo and Editar available, each according
                    ' to its own permission.
                    Case 4 'Cancelar

                        Call Habilita_Campo(2, Me)


                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        Call Formata_Campos()

                        ' The screen is snapshotted, then compared against the previous snapshot
                        ' only when that snapshot has more than one element. For example, right
                        ' after Novo the previous snapshot has length 1, so the first cancel only
                        ' stores the new snapshot, and later cancels write the differences for
                        ' lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_DADOS_ADICIONAIS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Disables the TRR group unless the company's branch is Comercio, Trr or TrrImportacao; it
    ''' never re-enables the group.
    ''' </summary>
    Private Sub ControlarCamposDesabilitadosPorRamoAtividade()
        If Funcoes.Contains(RamoAtividadeEmpresa.ToString, {RamoAtividade.Comercio.ToString, RamoAtividade.Trr.ToString, RamoAtividade.TrrImportacao.ToString}) = False Then
            gb_TRR.Enabled = False
        End If
    End Sub
    Private Sub Relatorio()
        Try

            With Me
                ' Editar is disabled while a record is being entered or edited, so in that state a
                ' user who may alter records is offered a save before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If

                    End If

                End If

            End With

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Clears the shared report formula so that Centra_Relatorio receives an empty value
            ' here.
            Variaveis.Ds_Formula_Relatorio = ""
            Call Centra_Relatorio("rel_Materiais_Dados_Adicionais.lay", "RELATÓRIO DADOS ADICIONAIS.", "Relatório de Dados Adicionais - Produtos", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is the user's own request: it honours the Novo button and offers to save pending
    ''' edits. Comando 2 comes from Excluir and closes the recordset. Any other value skips both
    ''' steps and goes straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                ' State 1 is the ADODB open state, so the recordset is closed only when it is
                ' actually open.
                If Tb_DadosAdicionais.State = 1 Then Tb_DadosAdicionais.Close()
            End If

            Call Type_Cast(Me)

            ' Every path ends in command 1, which also clears the change-history snapshots.
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try

            ' The button state stands for both the permission and the mode, so a disabled Editar
            ' means an edit is already in progress or is not permitted.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            ' Focus is moved only when command 3 actually enabled the field, which it does only
            ' for users with X_ALTERAR.
            If txt_LimitePJ.Enabled Then txt_LimitePJ.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try

            ' A numeric code means a saved record: "15" sets Codigo_Pesquisado to 15 and reloads
            ' it through Localizar. A blank code means an unsaved entry, so the form is reset as a
            ' new record.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try

            ' Disabled whenever the user lacks X_EXCLUIR or the form is in view mode.
            If btn_Excluir.Enabled = False Then Exit Sub


            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Material.Text & "?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)
                ' The code is concatenated into the filter, so "15" gives (CD_MATERIAL = 15). This
                ' branch runs only when IsNumeric accepted lbl_Cod.
                Call Deleta_Dados("TBL_MATERIAIS_DADOS_ADICIONAIS", "(CD_MATERIAL = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Both a delete and a cancelled new entry end here, leaving the form ready for a new
            ' record.
            Call Novo(2)

            If txt_LimitePJ.Enabled Then txt_LimitePJ.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Menus"

#End Region
#End Region

End Class
