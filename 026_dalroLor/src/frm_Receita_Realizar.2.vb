' This partial form class drives a record-entry screen over TBL_RECEITA_REALIZAR using ADODB. The
' user's permission row for this form is kept in TbPermissoes, and its include, delete and alter
' flags decide which toolbar buttons and fields are enabled. Controla_Botoes switches the screen
' between a new-record state (1), an edit state (3) and an idle state (4). The idle state takes a
' snapshot of the screen data and passes it, with the previous snapshot, to
' Grava_Vetor_Dados_Tela. TbPermissoes must be open before Controla_Botoes, Relatorio or any other
' reader of its fields runs, and every method sends exceptions to Trata_Erros tagged with its own
' name.
Imports ADODB

Partial Public Class frm_Receita_Realizar
    Inherits System.Windows.Forms.Form

    ' Habilita_Campo modes: 1 edit, 2 read-only.
    Private Class Free
        ''' <summary>
        ''' Nested inside a private class, so only this form can use these modes when calling
        ''' Habilita_Campo.
        ''' </summary>
        Public Class Enums
            Public Enum ModoHabilitacao As Byte
                Habilita_Todos = 1
                Desabilita_Todos = 2
            End Enum
        End Class
    End Class

    ''' <summary>
    ''' Binds TbPermissoes to the shared connection and opens it filtered by this form and user. It
    ''' never assigns its Byte return value, so callers always receive 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With Me.TbPermissoes

                ' ADO requires the cursor location to be set before the recordset is opened, so
                ' these settings must stay ahead of Abrir_RecordSet.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' Permission rows are matched on Me.Name, so renaming the form changes which row, if
            ' any, is found.
            Dim SQL As String = "SELECT * " & _
                               "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                               "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Me.TbPermissoes, SQL)

            SQL = String.Empty

            ' The title is marked read-only only when all three flags are False; any single
            ' granted right leaves it unchanged.
            If Me.TbPermissoes.Fields("X_INCLUIR").Value = False And Me.TbPermissoes.Fields("X_EXCLUIR").Value = False And Me.TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' The indices are positions in the shared frm_Principal.img_Menus list and must follow
            ' its order, so reordering that list changes every icon here.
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
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 enters edit mode and 4 returns to the idle state after a
    ''' load or save. Any other value only updates the status bar.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            With Me.TbPermissoes

                ' A user with no include, delete or alter right gets a fully locked form, whatever
                ' Comando asks for.
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then

                    Habilita_Campo(Free.Enums.ModoHabilitacao.Desabilita_Todos, Me)
                    Me.btn_Novo.Enabled = False
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Excluir.Enabled = False

                Else

                    Select Case Comando
                        Case 1

                            If .Fields("X_INCLUIR").Value = True Then
                                Habilita_Campo(Free.Enums.ModoHabilitacao.Habilita_Todos, Me)
                                Me.btn_Salvar.Enabled = True
                                Me.btn_Excluir.Enabled = True
                            Else
                                Habilita_Campo(Free.Enums.ModoHabilitacao.Desabilita_Todos, Me)
                                Me.btn_Salvar.Enabled = False
                                Me.btn_Excluir.Enabled = False
                            End If

                            ' Shrinking both snapshots to one element makes
                            ' Vetor_Dados_Anterior.Length equal 1. The next Case 4 then skips
                            ' Grava_Vetor_Dados_Tela, because there is no earlier saved state to
                            ' compare against.
                            ReDim Me.Vetor_Dados_Atual(0)
                            ReDim Me.Vetor_Dados_Anterior(0)

                            Me.btn_Novo.Enabled = False
                            Me.btn_Editar.Enabled = False
                            Me.btn_Cancelar.Enabled = True
                            ' New records default to the session's company and branch. The labels
                            ' show their descriptions, looked up by code.
                            Me.txt_Empresa.Text = Variaveis.Codigo_Empresa
                            Me.txt_Filial.Text = Variaveis.Codigo_Filial
                            Me.lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
                            Me.lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

                            ' Normalizes the three money boxes, so a new record starts at 0,00
                            ' instead of blank.
                            Call Formata_Campos()

                            frm_Principal.ErrorProvider.Clear()

                        Case 3

                            ' Without alter permission, Case 3 leaves every control as it was.
                            If .Fields("X_ALTERAR").Value = True Then
                                Habilita_Campo(Free.Enums.ModoHabilitacao.Habilita_Todos, Me)
                                Me.btn_Salvar.Enabled = True
                                Me.btn_Editar.Enabled = False
                                If .Fields("X_EXCLUIR").Value = True Then
                                    Me.btn_Excluir.Enabled = True
                                Else
                                    Me.btn_Excluir.Enabled = False
                                End If
                                Me.btn_Cancelar.Enabled = True
                            End If

                        Case 4

                            Habilita_Campo(Free.Enums.ModoHabilitacao.Desabilita_Todos, Me)
                            ' In the idle state, only Novo and Editar follow the permission flags.
                            ' Salvar, Excluir and Cancelar are always off.
                            If .Fields("X_INCLUIR").Value = True Then
                                Me.btn_Novo.Enabled = True
                            Else
                                Me.btn_Novo.Enabled = False
                            End If
                            Me.btn_Salvar.Enabled = False
                            If .Fields("X_ALTERAR").Value = True Then
                                Me.btn_Editar.Enabled = True
                            Else
                                Me.btn_Editar.Enabled = False
                            End If
                            Me.btn_Excluir.Enabled = False
                            Me.btn_Cancelar.Enabled = False

                            frm_Principal.ErrorProvider.Clear()

                            ' The snapshot is taken after the fields are disabled, so it reflects
                            ' the values as loaded or saved.
                            Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                            ' A length above 1 means an earlier snapshot exists from a loaded
                            ' record. For example, after a new record Anterior has length 1, so
                            ' the first idle transition only stores a baseline.
                            If Me.Vetor_Dados_Anterior.Length > 1 Then
                                Call Grava_Vetor_Dados_Tela(Me, "TBL_RECEITA_REALIZAR", Me.txt_Codigo.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                            End If

                            ' The current snapshot becomes the baseline that the next idle
                            ' transition compares against.
                            Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual
                    End Select

                End If

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text, such as an empty box, is replaced by 0 so that CDbl below cannot
            ' throw.
            If Not IsNumeric(Me.txt_VlReceitaRealizar.Text) Then Me.txt_VlReceitaRealizar.Text = 0
            If Not IsNumeric(Me.txt_VlUsado.Text) Then Me.txt_VlUsado.Text = 0
            If Not IsNumeric(Me.txt_VlSaldo.Text) Then Me.txt_VlSaldo.Text = 0

            ' For example, 1234.5 is shown as 1,234.50 under the current culture's separators,
            ' always with two decimals.
            Me.txt_VlReceitaRealizar.Text = Format(CDbl(Me.txt_VlReceitaRealizar.Text), "#,##0.00")
            Me.txt_VlUsado.Text = Format(CDbl(Me.txt_VlUsado.Text), "#,##0.00")
            Me.txt_VlSaldo.Text = Format(CDbl(Me.txt_VlSaldo.Text), "#,##0.00")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' An unsaved record is saved first. If it still has no numeric code after that, the report is
    ''' abandoned.
    ''' </summary>
    Private Sub Relatorio()

        Try

            'Valida Gravação dos Dados
            If Not IsNumeric(txt_Codigo.Text) Then
                Call Gravar(0)
                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            Else
                ' Editar is disabled while the form is in edit mode, so the save prompt appears
                ' only for a user with alter rights who is mid-edit. Style 36 is Yes/No with a
                ' question icon.
                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Receitas()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Records this form as the caller in frm_Chamou before the report is opened.
            frm_Chamou = Me.Name

            Call Centra_Relatorio("rel_Receita_Realizar_Custos_Realizado.lay", "RELAÇÃO DE RECEITA REALIZAR CADASTRADA.", "Relatório de Receita Realizar Cadastrada", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Relies on Controla_Botoes having set Editar, so the permission check lives in a single
    ''' place.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A record with a numeric code is reloaded from the database through Localizar. An unsaved one
    ''' is reset and returned to the new-record state.
    ''' </summary>
    Private Sub Cancelar()

        Try
            'Verifica se Existe Registro
            If IsNumeric(txt_Codigo.Text) Then
                Variaveis.Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The guard on Excluir's enabled state keeps deletion subject to the permission flags applied
    ''' in Controla_Botoes.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Style 292 asks Yes/No with No as the default button, so pressing Enter does not
            ' delete. CLng throws for codes outside the Long range, and that error is reported by
            ' the Catch.
            If IsNumeric(txt_Codigo.Text) Then
                If MsgBox("Confirma Exclusão da Receita a Realizar : " & txt_Codigo.Text & "?", 292, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_RECEITA_REALIZAR", "(CD_ID = " & CLng(txt_Codigo.Text) & ")")

            Else
                If MsgBox("Cancelar Cadastro?", 292, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both deletion and discarding an unsaved record end by resetting the form through
            ' Novo(2).
            Call Novo(2)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
