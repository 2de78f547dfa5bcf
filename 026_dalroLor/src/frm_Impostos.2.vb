' Manages the toolbar, field states and record actions of the tax form over TBL_IMPOSTOS. The
' permission flags X_INCLUIR, X_EXCLUIR and X_ALTERAR in the TbPermissoes recordset decide,
' through Controla_Botoes, which buttons and fields are enabled. Alterar and Cancelar lead into
' Controla_Botoes, Cancelar may also call Localizar, and Excluir ends in Novo. Controla_Botoes
' keeps Vetor_Dados_Anterior and Vetor_Dados_Atual between calls so that a save can record what
' changed on screen. TbPermissoes must already hold the current user's row before these methods
' run, and each method passes any exception to Procedures.Trata_Erros together with its own name.
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios.Extencoes
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Impostos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads into TbPermissoes the permission row for this form's Name and the logged-in user, then
    ''' marks the caption as read-only when none of the three flags is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        'DEPRECIED
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                ' ADO reads the connection and cursor location when the recordset is opened, so
                ' both are set here before Abrir_RecordSet runs.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The values are concatenated into the SQL text; for a user code of 7 the filter ends
            ' in "AND (CD_CODUSUARIO = 7)".
            Dim SQL_AUX As String = "SELECT *" & _
                                    " FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" & _
                                    " WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                                    " AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_AUX)
            SQL_AUX = ""
            'VERIFICA PERMISSÕES DO USUÁRIO.
            If TbPermissoes("X_INCLUIR").Value = False And _
               TbPermissoes("X_EXCLUIR").Value = False And _
               TbPermissoes("X_ALTERAR").Value = False Then
                ' The caption gains a suffix, so with the form titled "Impostos" it becomes
                ' "Impostos - SOMENTE LEITURA".
                Text = Text & " - " & "SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Images are taken by fixed position in frm_Principal.img_Menus: 0 to 9 for the
            ' standard buttons in toolbar order and 96 for the change history button.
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
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets buttons and fields for a screen mode by reading the TbPermissoes flags directly.
    ''' Comando 1 prepares a new record, 3 opens the current record for editing and 4 returns to
    ''' view mode after a save. With all three flags false the form is forced read-only whatever
    ''' Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            'VERIFICA PERMISSÕES DO USUÁRIO.
            If TbPermissoes("X_INCLUIR").Value = False And _
               TbPermissoes("X_EXCLUIR").Value = False And _
               TbPermissoes("X_ALTERAR").Value = False Then
                'SOMENTE LEITURA.
                Procedures.Habilita_Campo(2, Me)
                ' The 0 and 1 values are converted implicitly to False and True.
                btn_Novo.Enabled = 0
                btn_Salvar.Enabled = 0
                btn_Editar.Enabled = 0
                btn_Excluir.Enabled = 0
            Else
                ' Only 1, 3 and 4 are handled, so any other value leaves the buttons unchanged and
                ' only the status text is reset.
                Select Case Comando
                    Case 1 'INCLUIR.
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = 1
                            btn_Excluir.Enabled = 1
                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = 0
                            btn_Excluir.Enabled = 0
                        End If

                        Procedures.Configura_Campos(Me)
                        ' ReDim (0) leaves both arrays with Length 1, so the first save after a
                        ' new record fails the Length > 1 test in case 4 and writes no history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = 0
                        btn_Editar.Enabled = 0
                        btn_Cancelar.Enabled = 1
                        ' The next code is taken from the CD_ID column of TBL_IMPOSTOS and shown
                        ' in txt_Codigo.
                        txt_Codigo.Text = Funcoes.Busca_MaxItem("CD_ID", "TBL_IMPOSTOS", "")

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'ALTERAR.
                        ' Without X_ALTERAR this whole branch is skipped, so buttons and fields
                        ' keep their previous state.
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)

                            ' Only index 2 of cmb_Tributacao enables the three Simples Nacional
                            ' credit fields and their labels. Any other index disables them, so
                            ' they stay locked while other fields are editable.
                            Select Case cmb_Tributacao.SelectedIndex
                                Case 2
                                    txt_PrCredito_Simples_Nacional.Enabled = True
                                    lab_PrCredito_Simples_Nacional.Enabled = True
                                    txt_PrCredito_Simples_Nacional_Industria.Enabled = True
                                    lab_PrCredito_Simples_Nacional_Industria.Enabled = True
                                    txt_PrCredito_Simples_Nacional_Transporte.Enabled = True
                                    lab_PrCredito_Simples_Nacional_Transporte.Enabled = True
                                Case Else
                                    txt_PrCredito_Simples_Nacional.Enabled = False
                                    lab_PrCredito_Simples_Nacional.Enabled = False
                                    txt_PrCredito_Simples_Nacional_Industria.Enabled = False
                                    lab_PrCredito_Simples_Nacional_Industria.Enabled = False
                                    txt_PrCredito_Simples_Nacional_Transporte.Enabled = False
                                    lab_PrCredito_Simples_Nacional_Transporte.Enabled = False
                            End Select


                            btn_Salvar.Enabled = 1
                            btn_Editar.Enabled = 0

                            Procedures.Configura_Campos(Me)
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = 1
                            Else
                                btn_Excluir.Enabled = 0
                            End If
                            btn_Cancelar.Enabled = 1
                        End If
                    Case 4 'SALVAR
                        ' The fields are locked again. New and Edit come back only if the user
                        ' holds the matching flag.
                        Procedures.Habilita_Campo(2, Me)
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = 1
                        Else
                            btn_Novo.Enabled = 0
                        End If

                        btn_Salvar.Enabled = 0
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = 1
                        Else
                            btn_Editar.Enabled = 0
                        End If
                        btn_Excluir.Enabled = 0
                        btn_Cancelar.Enabled = 0

                        ' btn_Salvar was set to 0 a few lines above, so this check reaches Case
                        ' Else and leaves the three credit fields and their labels disabled in
                        ' view mode.
                        Select Case True
                            Case cmb_Tributacao.SelectedIndex = 2 AndAlso btn_Salvar.Enabled
                                txt_PrCredito_Simples_Nacional.Enabled = True
                                lab_PrCredito_Simples_Nacional.Enabled = True
                                txt_PrCredito_Simples_Nacional_Industria.Enabled = True
                                lab_PrCredito_Simples_Nacional_Industria.Enabled = True
                                txt_PrCredito_Simples_Nacional_Transporte.Enabled = True
                                lab_PrCredito_Simples_Nacional_Transporte.Enabled = True
                            Case Else
                                txt_PrCredito_Simples_Nacional.Enabled = False
                                lab_PrCredito_Simples_Nacional.Enabled = False
                                txt_PrCredito_Simples_Nacional_Industria.Enabled = False
                                lab_PrCredito_Simples_Nacional_Industria.Enabled = False
                                txt_PrCredito_Simples_Nacional_Transporte.Enabled = False
                                lab_PrCredito_Simples_Nacional_Transporte.Enabled = False
                        End Select

                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()

                        ' The saved screen values are captured, then compared with the previous
                        ' capture. History is written only when the previous array holds more than
                        ' its single ReDim element, as it does once an earlier save or load has
                        ' filled it.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, _
                                                                   "TBL_IMPOSTOS", _
                                                                   lbl_Cod.Text, _
                                                                   Vetor_Dados_Atual, _
                                                                   Vetor_Dados_Anterior)
                        End If
                        ' Arrays are reference types, so both names now point to the same array.
                        ' The next save compares against this capture.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            ' Reached on every path that does not throw, including commands that change nothing.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A non-numeric lbl_Cod means the record has no code yet, so it is saved first. If a
            ' code still does not appear, for example because the save failed, no report is
            ' produced.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report is filtered to the current record; for code 15 the formula is
            ' "{SEL_IMPOSTOS.CD_ID} = 15".
            Variaveis.Ds_Formula_Relatorio = "{SEL_IMPOSTOS.CD_ID} = " & lbl_Cod.Text
            'Execução da impressão.
            Procedures.Centra_Relatorio("rel_Impostos.lay", "RELAÇÃO DE IMPOSTOS CADASTRADOS.", "Relatório de Impostos Cadastrados", Nothing, "", 0)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The Edit button state is the guard, so a call while it is disabled, such as during
            ' editing or without permission, does nothing.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            ' Focus moves only when Controla_Botoes left the first field enabled.
            If txt_Funrural.Enabled = True Then txt_Funrural.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric code means a saved record exists, so its code is handed to Localizar
            ' through Variaveis.Codigo_Pesquisado. An unsaved record goes back to new-record mode,
            ' which also fetches a fresh code.
            If IsNumeric(lbl_Cod.Text) Then
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub Excluir()
        Try
            ' The Delete button state is the guard, so the delete follows the permission and mode
            ' logic of Controla_Botoes.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A saved record is deleted by its code; for code 15 the condition passed is "(CD_ID =
            ' 15)". vbDefaultButton2 makes No the default answer.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Excluir o Imposto : " & txt_Funrural.Text & "?", _
                          vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                Procedures.Loading_Inicia(False)
                'Excluíndo Dados.
                Call Procedures.Deleta_Dados("TBL_IMPOSTOS", "(CD_ID = " & lbl_Cod.Text & ")")
            Else
                ' An unsaved record has nothing to delete, so the user only confirms dropping the
                ' entry before the form is reset.
                If MsgBox("Cancelar Cadastro?", _
                          vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            'Inicializando Variáveis.
            Call Novo(2)
            ' Novo(2) has just reset the form, and focus goes back to the first field only when it
            ' is enabled.
            If txt_Funrural.Enabled = True Then txt_Funrural.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & _
                                   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
