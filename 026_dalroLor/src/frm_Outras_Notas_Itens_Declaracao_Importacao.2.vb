' Drives the toolbar and field state of the import-declaration item form, prints its report and
' enters edit mode for an item. Controla_Botoes acts as a state switch: 1 prepares a new item, 3
' opens the current one for editing and 4 returns to browsing, each gated by the permission flags
' in TbPermissoes. Alterar reaches edit mode through Controla_Botoes(3), and Relatorio may call
' Gravar(0) before printing. Vetor_Dados_Anterior and Vetor_Dados_Atual carry snapshots of the
' form between calls so that state 4 can log what changed.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports CrystalDecisions.Shared

Partial Public Class frm_Outras_Notas_Itens_Declaracao_Importacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Images are taken by fixed position from the main form's shared ImageList, so these indexes
    ''' must follow that list's order; an index out of range raises, is reported through
    ''' Trata_Erros, and leaves the later buttons without images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '
            ' Carrega_Imagens: Carregando Imagems dos Botões
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            Me.btn_Dados_Importacao.Image = frm_Principal.img_Menus.Images(10)

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Chr(13) + Chr(10) +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            '
            ' Controla_Botoes: Controle de Acesso aos Botões
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the permission checks run.
            Application.DoEvents()

            ' A user with none of the include, delete or alter rights gets locked fields and
            ' disabled edit buttons whatever Comando asks; Cancelar is left as it was.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' For a new item, CD_ITEM is fetched by Busca_MaxItem scoped to the parent
                    ' note and ed_Item_NF; Val turns non-numeric text into 0, so lbl_Cod "15" and
                    ' ed_Item_NF "2" give the filter "CD_NOTA = 15 AND CD_ITEM_NF = 2".
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Single-element arrays reset the snapshots; since state 4 logs only when
                        ' the previous snapshot has more than one element, the first save of a new
                        ' item writes no change log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        '
                        ' Incrementa Código do Item
                        Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO", "CD_NOTA = " + CStr(Val(frm_Outras_Notas.lbl_Cod.Text)) + " AND CD_ITEM_NF = " + CStr(Val(Me.ed_Item_NF.Text)))

                        Call frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR nothing changes here and the form stays in its browse
                    ' state; Excluir is enabled only when X_EXCLUIR is also granted.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True

                        End If
                    ' The browse state locks the fields again and offers Novo and Editar only
                    ' where the matching right is granted.
                    Case 4
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        Call frm_Principal.ErrorProvider.Clear()

                        ' The snapshot taken now is compared with the one kept from the previous
                        ' browse state, and the differences are logged under the record id in
                        ' lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        '
                        ' Grava_Vetor_Dados_Tela: Grava Log de Alterações na Tabela
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Chr(13) + Chr(10) +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            '
            ' Relatorio: Imprimindo o Relatorio.
            If Not IsNumeric(Me.ed_Nota.Text) Then
                Call Gravar(0)

                If Not IsNumeric(Me.ed_Nota.Text) Then
                    Exit Sub
                End If
            Else
                ' A disabled Editar button with alter rights means the form is in new or edit
                ' state, so the user is asked to save before printing; AndAlso skips the button
                ' check when the right is missing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not Me.btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula filters on the note code, which at this point has passed
            ' IsNumeric.
            Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO.CD_NOTA} = " + Me.ed_Nota.Text
            Call Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Chr(13) + Chr(10) +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            '
            ' Alterar: Controla Botão de Alterar
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " + ed_Documento.Text + " FINALIZADA OU FATURADA." + Chr(13) +
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbOKOnly + vbExclamation, My.Application.Info.Title)

                Exit Sub
            Else
                ' A disabled Editar button means the form is already editing or the user lacks the
                ' right, so nothing happens.
                If Not Me.btn_Editar.Enabled Then
                    Exit Sub
                End If
            End If

            Call Controla_Botoes(3)

            ' Focus is moved only when Habilita_Campo left the field enabled.
            If Me.txt_NrDocumentoDI.Enabled = True Then
                Me.txt_NrDocumentoDI.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Chr(13) + Chr(10) +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
