' Handles the customer financial-configuration form's permissions, toolbar state, company settings
' and reports. The permission row for this form and user is loaded into TbPermissoes, and the
' button-state and report methods read its include, delete and alter flags from there, so it must
' be open before they run. Controla_Botoes switches fields and buttons by a command code and keeps
' two screen snapshots, Vetor_Dados_Anterior and Vetor_Dados_Atual, to record changes between
' searches. The report methods save the record when needed, then filter the report by the code in
' lbl_Cod.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports dalroLor.TalsaRoProcedures
Imports Mivorio.FormBase.Bibliotecas.MivorioMsg

Partial Public Class frm_Clientes_Configuracao_Financeira
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the permission row matching this form's name and the current user code into
    ''' TbPermissoes, which later methods keep reading. When the row grants none of include, delete
    ''' or alter, the window title gets a read-only suffix. Errors are passed to Trata_Erros instead
    ''' of propagating.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        'Esta função Carrega os Privilégios do Usuário x Form.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query runs.
            Application.DoEvents()

            Dim Sql As String = ""

            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            ' ADO requires the cursor location to be set before the recordset is opened, so it
            ' comes before Abrir_RecordSet.
            TbPermissoes.CursorLocation = CursorLocationEnum.adUseClient 'Para Recordset.

            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                                                                        " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            ' The current method and form names are passed so Abrir_RecordSet can identify the
            ' caller. The flag reads below use the recordset's current row, so they depend on the
            ' query returning one.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' Read-only applies only when all three flags are False. Any single True flag leaves
            ' the title unchanged.
            If TbPermissoes!x_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Images are taken by fixed position from the main form's shared list. The history button uses
    ''' position 96, so the list needs at least 97 images; otherwise Item raises and Trata_Erros
    ''' reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            'Imagens proprias Menu
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0) '16x16
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1) '16x16
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2) '16x16
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3) '16x16
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4) '16x16
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5) '16x16
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6) '16x16
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7) '16x16
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8) '16x16
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9) '16x16
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10) '16x16
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a blank record, 3 opens the current record for editing, and 4 locks
    ''' fields after a search or save and logs changes. Any other value only resets the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' This check runs before the Select for every Comando. A user with no rights jumps to
            ' Termina, so none of the cases run for them.
            If TbPermissoes!x_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then 'Se o usuário não tem direitos de alteração.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo Termina
            End If
            Select Case Comando
                'Estado Inicial.
                Case 1
                    If TbPermissoes!x_INCLUIR = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    Call Configura_Campos(Me)
                    ' Both vectors are reset to one-element arrays, so their Length is 1. The next
                    ' Comando 4 therefore finds Vetor_Dados_Anterior.Length not greater than 1 and
                    ' skips logging, since a new record has no earlier snapshot to compare
                    ' against.
                    Vetor_Dados_Atual = New String(0) {}
                    Vetor_Dados_Anterior = New String(0) {}
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    cmb_Exibir_Historico_Movimentacao.SelectedIndex = 1
                    cmb_Enviar_Danfe_PDF.SelectedIndex = 1
                    cmb_Enviar_Boleto_PDF.SelectedIndex = 1
                    X_Localizou = False
                    Ds_UF = ""
                    txt_NrMelhor_Dia.Text = 0
                    X_ESTRANGEIRA = False
                    frm_Principal.ErrorProvider.Clear()
                    txt_DescCampo = ""
                    Call Formata_Campos()

                ' Without alter permission, case 3 changes nothing and every button keeps its
                ' previous state.
                Case 3 'Rotina de Alteração
                    If TbPermissoes!x_ALTERAR = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        Call Configura_Campos(Me)
                        If TbPermissoes!X_EXCLUIR = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True

                        Replace(Replace(Replace(ed_NrCNPJ.Text, ".", ""), "/", ""), "-", "")
                    End If

                    'Rotina de Pesquisa.
                Case 4
                    Call Habilita_Campo(2, Me)
                    Call Formata_Campos()
                    X_Localizou = False

                    If TbPermissoes!x_INCLUIR = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If

                    btn_Salvar.Enabled = False
                    If TbPermissoes!x_ALTERAR = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()
                    ' The screen is snapshotted and compared with the previous snapshot only when
                    ' that one holds more than one element. For example, Comando 1 then 4 writes
                    ' nothing because Anterior still has length 1. A later 3 then 4 passes the
                    ' earlier snapshot, so Grava_Vetor_Dados_Tela receives both for TBL_ENTIDADES
                    ' and the record code.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next Comando 4.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

' The read-only shortcut and the normal path both reach this label, so the status returns to
' "Pronto." either way. After an exception the status text is left as it was.
Termina:
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When lbl_Cod holds no numeric code, Gravar(0) runs first, and the report is abandoned if
    ''' there is still no code. Otherwise, a user with alter rights whose record is in edit mode
    ''' (Editar disabled) is asked whether to save.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes!x_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula ties the report to the current entity. For example, code 57
            ' gives "{SEL_CLIENTES.CD_ENTIDADE} = 57".
            Ds_Formula_Relatorio = "{SEL_CLIENTES.CD_ENTIDADE} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Clientes.lay", "RELAÇÃO DE CLIENTES CADASTRADOS.", "Relatório de Clientes Cadastrados", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current company's automatic customer-advance settings into X_Gera_Conta_Adto and
    ''' Cod_Conta_CTB_Adto.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        'Esta função Carrega as Configurações da Empresa.
        Dim TbTemp As Recordset = New RecordsetClass
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Sql As String

            TbTemp.ActiveConnection = ConexaoBd.CnBanco
            TbTemp.CursorLocation = CursorLocationEnum.adUseClient 'Para Recordset.

            Sql = "SELECT X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO, CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO" &
               " FROM DBO.TBL_EMPRESAS" &
               " WHERE CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Sql)
            Sql = String.Empty

            ' CBool raises on a Null field, which sends control to the Catch.
            X_Gera_Conta_Adto = CBool(TbTemp.Fields("X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value)

            ' A Null or non-numeric account code is stored as an empty string.
            If IsNumeric(TbTemp.Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value) Then
                Cod_Conta_CTB_Adto = TbTemp.Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value
            Else
                Cod_Conta_CTB_Adto = ""
            End If

            TbTemp.Close()
            TbTemp = Nothing


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' On failure the recordset is released through Fechar_Recordset; on success it is
            ' closed directly above.
            Fechar_Recordset(TbTemp)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same save-then-print flow as Relatorio, but filters on SEL_ENTIDADES and opens
    ''' the individual registration sheet layout.
    ''' </summary>
    Private Sub Relatorio_PF()
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes!x_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' For example, code 57 yields "{SEL_ENTIDADES.CD_ENTIDADE} = 57".
            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Ficha_Cadastral_PF.lay", "FICHA CADASTRAL.", "Ficha Cadastral", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
