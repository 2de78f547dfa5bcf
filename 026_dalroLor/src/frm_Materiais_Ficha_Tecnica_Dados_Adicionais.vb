' Edits the additional technical-sheet data (P, N, Q, type, position and notes) of one existing
' row of TBL_MATERIAIS_FICHA_TECNICA, whose ID comes from the parent form
' frm_Materiais_Ficha_Tecnica. Load reads the user's permissions into TbPermissoes, copies the
' header from the parent, puts that ID in the shared Codigo_Pesquisado and calls Localizar, which
' opens the SEL_ view into Tb_DadosAdicionais and fills the boxes. Toolbar clicks send keystrokes
' that the KeyDown handler routes to Gravar, Alterar, Cancelar or Close. The Enabled state of the
' buttons, set by Controla_Botoes, acts as the form's mode and is read by the other methods.
' Gravar writes through the recordset Localizar left open, reloads the row and closes the form.
Imports System.Data.SqlClient
Imports dalroLor.nMivorio_Emp_Bib
Imports dalroLor.nMivorio_EmpUI_Bibliotecas
Public Class frm_Materiais_Ficha_Tecnica_Dados_Adicionais

    ' Variáveis do processo
    Private Tb_DadosAdicionais As New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load before anything else; Controla_Botoes and FormClosing read its X_INCLUIR,
    ''' X_EXCLUIR and X_ALTERAR fields, so it must stay open for the life of the form.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    Private myDA As SqlClient.SqlDataAdapter
    Private myDataSet As DataSet

    Private Nr_Umidade As String
    ''' <summary>
    ''' Read only by Controla_Botoes(1), which copies it and Desc_Entidade into the header labels
    ''' when it is greater than zero.
    ''' </summary>
    Private Cod_Entidade As Long
    Private Desc_Entidade As String

    ''' <summary>
    ''' Loaded at the end of Load from TBL_CONFIGURACOES_PEDIDOS for the current company and branch;
    ''' when True, Gravar refuses to save with a blank txt_Q.
    ''' </summary>
    Private X_UtilizaComando As Boolean = False
    ''' <summary>
    ''' Same source as X_UtilizaComando; when True, Gravar refuses to save with a blank txt_Tipo.
    ''' </summary>
    Private X_UtilizaModelo As Boolean = False

    ' Controle Vetor Dados
    Dim Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Reads this form's permission row for the current user and marks the caption as read-only
    ''' when all three of insert, delete and alter are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"
            Abrir_RecordSet(CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty
            ' Only the case where all three flags are False changes the caption; any single True
            ' flag leaves it as it is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons from the shared image list by fixed position, so the indexes must
    ''' match the order of frm_Principal.img_Menus; a missing index raises an exception, which is
    ''' passed to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Trabalhando com Image List 
            bar_Menu.ImageList = frm_Principal.img_Menus
            'Menu
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets which fields and buttons are enabled for a mode code: 1 is a new or cleared entry, 3 is
    ''' editing and 4 is after a save. The buttons' Enabled state is what Novo, Alterar, Excluir,
    ''' Gravar and FormClosing test later.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of the three permissions, fields are locked and every write button is
            ' disabled, whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    ' Novo
                    Case 1

                        ' Habilita_Campo(1, Me) goes with enabling Salvar and Habilita_Campo(2,
                        ' Me) with disabling it, so field editability follows the insert
                        ' permission here.
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element means the next
                        ' Controla_Botoes(4) finds Vetor_Dados_Anterior.Length = 1 and writes no
                        ' change log.
                        Vetor_Dados_Atual = (New String(0) {})
                        Vetor_Dados_Anterior = (New String(0) {})

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If Cod_Entidade > 0 Then
                            lbl_Cod.Text = CStr(Cod_Entidade)
                            lbl_Produto.Text = Desc_Entidade
                        End If

                        frm_Principal.ErrorProvider.Clear()

                        ' Editar
                    Case 3
                        ' Without alter permission, no button is touched, so the form keeps the
                        ' state it had before.
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                        ' Salvar
                    Case 4
                        ' After a save the fields are locked again, and Novo and Editar follow the
                        ' insert and alter permissions.
                        Call Habilita_Campo(2, Me)

                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the current screen values. Change history is written
                        ' only when an earlier snapshot with more than one element exists. The new
                        ' snapshot then becomes the baseline for the next save. For example, right
                        ' after Novo both arrays have length 1, so the first save only stores the
                        ' baseline.
                        Vetor_Dados_Atual = (DirectCast(Carrega_Vetor_Dados_Tela(Me), String()))
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_FICHA_TECNICA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path, which respects btn_Novo and offers to save pending edits.
    ''' Comando 2 is used after Excluir and closes the recordset so the next Gravar reopens it.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Dados Digitados Gravar?
                If btn_Editar.Enabled = False Then
                    Dim ret As Integer = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                    If ret = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If Tb_DadosAdicionais.State = 1 Then
                    Tb_DadosAdicionais.Close()
                End If
            End If

            ' Type_Cast then Controla_Botoes(1) is the same reset sequence Cancelar uses when
            ' there is no ID.
            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a non-numeric N or P with 0, then shows the value with group separators and four
    ''' decimals in the current culture. For example, 1234.5 becomes "1,234.5000" under en-US and
    ''' "1.234,5000" under pt-BR.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_N.Text) Then txt_N.Text = 0
            If Not IsNumeric(txt_P.Text) Then txt_P.Text = 0
            txt_N.Text = Format(CDbl(txt_N.Text), "#,####0.0000")
            txt_P.Text = Format(CDbl(txt_P.Text), "#,####0.0000")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The guard on btn_Editar lets the keyboard shortcut act only when the toolbar would allow it;
    ''' Controla_Botoes(3) then applies the alter permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_N.Enabled Then txt_N.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a numeric ID, edits are thrown away by reloading the row from the database through the
    ''' shared Codigo_Pesquisado. Without one, the form falls back to the new-entry state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If (IsNumeric(lbl_ID.Text)) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the technical-sheet data of the entity shown, or, when there is no entity code, only
    ''' asks whether to abandon the entry; both paths finish with Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Dim ret As Integer
        Dim StCodigo As String

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes "No" the default, so pressing Enter does not delete.
                ret = MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Produto.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If ret = vbNo Then Exit Sub
                Call Loading_Inicia(False)

                ' The filter passed to Deleta_Dados matches on CD_ENTIDADE taken from lbl_Cod, not
                ' on the CD_ID in lbl_ID.
                StCodigo = "(CD_ENTIDADE = " & lbl_Cod.Text & ")"
                Call Deleta_Dados("TBL_MATERIAIS_FICHA_TECNICA", StCodigo)
            Else
                ret = MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If ret = vbNo Then Exit Sub
            End If

            Call Novo(2)

            If txt_N.Enabled Then txt_N.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen into the existing row only; without a numeric lbl_ID it stops, because
    ''' there is no insert path.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' SendKeys only queues the TAB, and the DoEvents below processes it, so the focused
            ' box's LostFocus handler runs before the values are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Validando Campos Obrigatórios 
            If Not IsNumeric(lbl_ID.Text) Then
                MsgBox("Lançamento não Localizado!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' Comando and Modelo are required only when the company/branch configuration loaded in
            ' Load says so; the error is attached to the box through the shared ErrorProvider.
            If X_UtilizaComando = True Then
                If Trim(txt_Q.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Q, "O Comando é obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If

            If X_UtilizaModelo = True Then
                If Trim(txt_Tipo.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "O Modelo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim sql As String = ""
            With Tb_DadosAdicionais
                ' Normally the recordset is still open on the SEL_ view from Localizar and is
                ' updated through it. It is closed only after Novo(2), and then it is opened on
                ' the base table by CD_ID. The two 2 arguments are the ADO constants adOpenDynamic
                ' and adLockPessimistic.
                If .State = 0 Then
                    sql = "SELECT * FROM DBO.TBL_MATERIAIS_FICHA_TECNICA WHERE (CD_ID = " & lbl_ID.Text & ")"
                    .Open(sql, , 2, 2)
                    sql = String.Empty
                End If

                ' With no row found, nothing is written, but the method still goes on to reload,
                ' and Localizar then reports that no record was found.
                If .RecordCount > 0 Then
                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario

                    ' Each optional box follows the same rule: blank or whitespace-only text is
                    ' stored as NULL, and any other text is stored as typed.
                    If Trim(txt_P.Text) <> "" Then
                        .Fields("DS_P").Value = txt_P.Text
                    Else
                        .Fields("DS_P").Value = DBNull.Value
                    End If
                    If Trim(txt_N.Text) <> "" Then
                        .Fields("DS_N").Value = txt_N.Text
                    Else
                        .Fields("DS_N").Value = DBNull.Value
                    End If
                    If Trim(txt_Q.Text) <> "" Then
                        .Fields("DS_Q").Value = txt_Q.Text
                    Else
                        .Fields("DS_Q").Value = DBNull.Value
                    End If
                    If Trim(txt_Tipo.Text) <> "" Then
                        .Fields("DS_TIPO").Value = txt_Tipo.Text
                    Else
                        .Fields("DS_TIPO").Value = DBNull.Value
                    End If
                    If Trim(txt_Posicao.Text) <> "" Then
                        .Fields("DS_POSICAO").Value = txt_Posicao.Text
                    Else
                        .Fields("DS_POSICAO").Value = DBNull.Value
                    End If
                    If Trim(txt_Obs.Text) <> "" Then
                        .Fields("DS_OBS").Value = txt_Obs.Text
                    Else
                        .Fields("DS_OBS").Value = DBNull.Value
                    End If

                    ' The update timestamp comes from the server clock through
                    ' Busca_DataHora_Servidor, not from the local machine.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)
                    .Update()
                End If
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading before Controla_Botoes(4) makes the change-log snapshot reflect what the
            ' database now holds; the form then closes.
            Codigo_Pesquisado = lbl_ID.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

            Call Controla_Botoes(4)

            Me.Close()
        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open and positioned on a row, which
            ' discards field changes that Update did not commit.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose ID is in the shared Codigo_Pesquisado from the SEL_ view, which also
    ''' supplies the creation and update logins, then puts the form in edit mode.
    ''' </summary>
    Private Sub Localizar()
        Try

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_DadosAdicionais
                If .State = 1 Then .Close()

                Dim sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(sql, , 2, 2)

                ' Resetting the shared ID right after the query keeps a later call from reusing a
                ' stale value by accident.
                Codigo_Pesquisado = 0
                sql = String.Empty

                If .RecordCount > 0 Then
                    ' Dados desta Janela
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    ' Columns that are NULL are skipped, so their boxes keep what they had after
                    ' Type_Cast(Me) at the start.
                    If Not IsDBNull(.Fields("DS_P").Value) Then txt_P.Text = .Fields("DS_P").Value
                    If Not IsDBNull(.Fields("DS_N").Value) Then txt_N.Text = .Fields("DS_N").Value

                    If Not IsDBNull(.Fields("DS_Q").Value) Then txt_Q.Text = .Fields("DS_Q").Value
                    If Not IsDBNull(.Fields("DS_TIPO").Value) Then txt_Tipo.Text = .Fields("DS_TIPO").Value

                    If Not IsDBNull(.Fields("DS_POSICAO").Value) Then txt_Posicao.Text = .Fields("DS_POSICAO").Value
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_Obs.Text = .Fields("DS_OBS").Value

                    ' Recebe dados dos Relacionamentos

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                Else
                    ' Me.Close() does not return from this method, so the header, button and cost
                    ' steps after End With still run.
                    MsgBox("Nenhum Registro Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Loading_Fim(False)
                    Me.Close()
                End If
            End With

            ' The header is copied again from the parent form on every load. Controla_Botoes(3)
            ' then leaves the form editable when the user may alter, which is why FormClosing asks
            ' about saving even when nothing was typed.
            Call Carrega_Dados_Cabecalho()
            Call Controla_Botoes(3)

            Call Calcula_Custo_Total(lbl_Cod.Text, lbl_VlCusto_Total.Text)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies ID, entity code, item and product description from the default instance of
    ''' frm_Materiais_Ficha_Tecnica; lbl_ID is what Load and Gravar use to find the row.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            lbl_ID.Text = frm_Materiais_Ficha_Tecnica.lbl_ID.Text
            lbl_Cod.Text = frm_Materiais_Ficha_Tecnica.txt_Produto.Text
            lbl_Item.Text = frm_Materiais_Ficha_Tecnica.ed_Item.Text
            lbl_Produto.Text = frm_Materiais_Ficha_Tecnica.lbl_Produto.Text
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets only if they are open (State 1), drops the references, then lets
    ''' Libera_Form release the form.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Dados_Adicionais_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Tb_DadosAdicionais.State = 1 Then
                Tb_DadosAdicionais.Close()
            End If
            Tb_DadosAdicionais = Nothing

            If (TbPermissoes.State = 1) Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This is the single entry point for the form's actions. Toolbar buttons reach it through
    ''' SendKeys, and each shortcut acts only without Shift. The action methods check button state
    ''' themselves.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Dados_Adicionais_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to txt_N before Cancelar, so the box being edited loses focus and
                ' its LostFocus handler runs before the reload.
                If txt_N.Enabled Then txt_N.Focus()
                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_FICHA_TECNICA", "SEL_MATERIAIS_FICHA_TECNICA")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab gets every key press of the form, presumably to treat Enter as moving to the next
    ''' field.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Dados_Adicionais_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key mapped to Cd_Editar, so a click and the keyboard shortcut take the same path
    ''' through KeyDown; the other toolbar handlers follow the same pattern.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions are read first, because Localizar calls Controla_Botoes,
    ''' which reads TbPermissoes. The connection and client-side cursor are set before Localizar
    ''' opens the recordset.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Dados_Adicionais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With Tb_DadosAdicionais
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Carrega_Dados_Cabecalho()

            Codigo_Pesquisado = lbl_ID.Text
            Localizar()

            ' Both flags are read after Localizar has run; only Gravar uses them, so the delay has
            ' no effect on loading.
            X_UtilizaComando = CBool(Busca_Campo_Tabela("frm_Materiais_Ficha_Tecnica_Dados_Adicionais_Load", "frm_Materiais_Ficha_Tecnica_Dados_Adicionais", "X_USA_COMANDO_PEDIDO_WEB", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA =" & CStr(Codigo_Empresa) & " AND CD_FILIAL = " & CStr(Codigo_Filial), "", ""))
            X_UtilizaModelo = CBool(Busca_Campo_Tabela("frm_Materiais_Ficha_Tecnica_Dados_Adicionais_Load", "frm_Materiais_Ficha_Tecnica_Dados_Adicionais", "X_USA_MODELO_PEDIDO_WEB", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA =" & CStr(Codigo_Empresa) & " AND CD_FILIAL = " & CStr(Codigo_Filial), "", ""))

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for users with alter permission. A disabled Editar means edit mode, so the user is
    ''' asked what to do with unsaved data. Cancel keeps the form open. Yes calls Gravar, and if
    ''' Salvar is still enabled the save did not finish, so closing is blocked. No discards the
    ''' data.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Dados_Adicionais_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' tratamento para Alterar
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Dim ret As Integer = MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    Select Case (ret)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed here as well as
                            ' closed.
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then Me.Dispose()
                    End Select
                End If

                ' Closing is also blocked while Verifica_ErrorProvider reports pending validation
                ' errors on this form; otherwise the shared ErrorProvider is cleared.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                If Not e.Cancel Then frm_Principal.ErrorProvider.Clear()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Dados_Adicionais_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' The change history opens only when there is a numeric entity code; the form name is put in
    ''' the shared frm_Nome before the log search is opened.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' ComFocus is given a caption for the box being entered and SemFocus is called when it is
    ''' left; each text box below uses the same pair.
    ''' </summary>
    Private Sub txt_N_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_N.GotFocus
        Call ComFocus(Me, txt_N, "Descrição N.", 0)
    End Sub

    Private Sub txt_N_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_N.LostFocus
        Call SemFocus(Me, txt_N, 1)
    End Sub

    Private Sub txt_P_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_P.GotFocus
        Call ComFocus(Me, txt_P, "Descrição P.", 0)
    End Sub

    Private Sub txt_P_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_P.LostFocus
        Call SemFocus(Me, txt_P, 1)
    End Sub

    Private Sub txt_Q_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Q.GotFocus
        Call ComFocus(Me, txt_Q, "Descrição Q.", 0)
    End Sub

    Private Sub txt_Q_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Q.LostFocus
        Call SemFocus(Me, txt_Q, 1)
    End Sub

    Private Sub txt_Tipo_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus
        Call ComFocus(Me, txt_Tipo, "Descrição Tipo.", 0)
    End Sub

    Private Sub txt_Tipo_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus
        Call SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Posicao_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Posicao.GotFocus
        Call ComFocus(Me, txt_Posicao, "Posição.", 0)
    End Sub

    Private Sub txt_Posicao_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Posicao.LostFocus
        Call SemFocus(Me, txt_Posicao, 1)
    End Sub

    ''' <summary>
    ''' Observações follows the same focus pattern as the other boxes, with its own caption.
    ''' </summary>
    Private Sub txt_Obs_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Obs.GotFocus
        Call ComFocus(Me, txt_Obs, "Observações.", 0)
    End Sub

    Private Sub txt_Obs_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Obs.LostFocus
        Call SemFocus(Me, txt_Obs, 1)
    End Sub
End Class
