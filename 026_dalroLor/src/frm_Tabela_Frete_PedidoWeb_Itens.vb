' Edits the freight-rate items (state code, value, quantity) that belong to the freight table
' currently open on frm_Tabela_Frete_PedidoWeb, and lists all of that table's items in a grid.
' Toolbar buttons send the configured shortcut keys, and the form's KeyDown handler turns those
' keys into calls to Novo, Gravar, Alterar, Excluir and Cancelar. Localizar loads one item by
' CD_ID into TbEntidades_Dependentes and leaves that recordset open, so that Gravar can update the
' same row in place or add a new one. Every load or save reloads the grid and resets the buttons
' through Controla_Botoes, using the permissions that Load reads into TbPermissoes. Shared globals
' (Codigo_Pesquisado, frm_Nome, txt_DescCampo) carry the record to search for, the calling form
' and the text a field had on focus.
Imports ADODB    'Biblioteca de Dados
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial
''' <summary>
''' The parent form frm_Tabela_Frete_PedidoWeb must be open with lbl_Cod filled, because the grid,
''' delete and renumbering queries read its code directly.
''' </summary>
Public Class frm_Tabela_Frete_PedidoWeb_Itens
#Region "Declarações"
    ''' <summary>
    ''' Holds the item currently on screen. Localizar opens it with a dynamic, pessimistic cursor
    ''' and keeps it open, Gravar writes through it, and Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    ''' <summary>
    ''' Gets its connection and client cursor in Load and is closed in FormClosed. Atualiza_Item
    ''' declares its own local recordset of the same name, so it does not touch this field.
    ''' </summary>
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. Controla_Botoes, FormClosing and txt_Valor_KeyDown
    ''' read X_INCLUIR, X_ALTERAR and X_EXCLUIR from it, so it must be open before any of them run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item, decreased by one after a single-item delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Set by Carrega_Configuracoes_Filial from the branch settings, falling back to 2 when the
    ''' stored value is not numeric.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Copy of the global frm_Nome taken at Load, before other searches started from this form
    ''' overwrite the global.
    ''' </summary>
    Private frm_Detalhamento As String = ""

    ''' <summary>
    ''' Screen snapshots for the change log. ReDim to (0) leaves one element, which Controla_Botoes
    ''' treats as "no previous snapshot yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
#End Region
#Region "Funções Diversas"
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Button icons come from the main form's shared ImageList by fixed position, so reordering
    ''' that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button state for a mode: 1 for a new record, 3 for editing, 4 after save,
    ''' search, cancel or delete. When the user has none of the include, delete or alter rights,
    ''' every mode ends in the same read-only state.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Comando 2 is not handled here, so any value other than 1, 3 or 4 changes nothing
                ' beyond the status text.
                Select Case Comando
                    Case 1 'NOVO REGISTRO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the next mode-4 pass only
                        ' stores a baseline and writes no change log for a record that has not
                        ' been saved yet.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_UF.Enabled = True Then
                            txt_UF.Focus()
                        End If
                        ' Formata_Campos turns the cleared value and quantity boxes back into
                        ' formatted zeros.
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 ' EDITAR REGISTRO
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Reached after every Localizar, including the reload that Gravar triggers, so
                    ' the change log is written right after a save.
                    Case 4 ' SALVAR, LOCALIZAR, CANCELAR E EXCLUIR REGISTRO
                        Call Habilita_Campo(2, Me)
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

                        'INÍCIO - SALVA O VETOR DE DADOS - CADASTROS COMPLEXOS
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Example: after Novo, Anterior has Length 1, so the first load only takes
                        ' a baseline. After an edit and save, Localizar runs this again; Anterior
                        ' now holds the earlier screen data, and Grava_Vetor_Dados_Tela compares
                        ' it with the new data for the row in lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_TABELA_FRETE_ITENS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save of the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        'FIM - SALVA O VETOR DE DADOS - CADASTROS COMPLEXOS
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The guard on btn_Editar makes the edit shortcut obey both the permissions and the current
    ''' mode, because Controla_Botoes is what enables that button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_UF.Enabled = True Then
                txt_UF.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record (numeric lbl_ID) is reloaded from the database, which throws away unsaved
    ''' edits. An unsaved entry is wiped and restarted in new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Localizar reads the ID from the global Codigo_Pesquisado and then resets it to
                ' 0.
                Codigo_Pesquisado = lbl_ID.Text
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
    ''' Deletes the loaded item after confirmation. For an entry that was never saved, it only asks
    ''' whether to abandon it. Either way the grid is reloaded and the form returns to new-record
    ''' mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' The row is located by freight table and item number rather than by CD_ID.
                ' ed_Item must be numeric here, or CLng throws and the catch reports the error.
                Call Deleta_Dados("TBL_TABELA_FRETE_ITENS", "(CD_FRETE = " & frm_Tabela_Frete_PedidoWeb.lbl_Cod.Text & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                Linha_Atual -= 1
                ' Renumbers the remaining items so they stay consecutive from 1, which the grid
                ' selection in Carrega_Grid_Itens depends on.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            Call Carrega_Totais_Itens()
            ' Comando 2 closes the item recordset so that Gravar reopens an empty one for the next
            ' new entry.
            Call Novo(2)
            If txt_UF.Enabled = True Then
                txt_UF.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates, then inserts or updates the item through TbEntidades_Dependentes. Afterwards it
    ''' reloads the saved row with Localizar, which also refreshes the grid, resets the buttons and
    ''' writes the change log.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Sending TAB moves focus off the current field so that its Validating handler runs
            ' and raises any ErrorProvider message before the check below.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_UF.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código da UF é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            'Verifica Erros do Form
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL As String
            With TbEntidades_Dependentes
                ' State 0 is a closed recordset. Querying CD_ID = 0 returns no rows but gives an
                ' updatable recordset with the table's columns, ready for AddNew.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_TABELA_FRETE_ITENS WHERE (CD_ID = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    SQL = "SELECT * FROM DBO.TBL_TABELA_FRETE_ITENS WHERE (CD_ID = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' For an existing record no AddNew is done, so the assignments below update the
                ' row that Localizar left open.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    ' The item number comes from Busca_MaxItem for CD_ITEM, limited to the parent
                    ' freight table's code, and is shown in ed_Item before it is written below.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_TABELA_FRETE_ITENS", "CD_FRETE = " & frm_Tabela_Frete_PedidoWeb.lbl_Cod.Text)
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("CD_ITEM").Value = ed_Item.Text
                ' CD_FRETE comes from ed_Codigo_TabelaFrete, which Carrega_Dados_Cabecalho copies
                ' from the parent form.
                .Fields("CD_FRETE").Value = ed_Codigo_TabelaFrete.Text
                .Fields("CD_ESTADO").Value = txt_UF.Text
                ' CDbl parses the display text in the current culture, and the resulting Double is
                ' turned back into text with any comma swapped for a period. Example: with a
                ' comma-decimal culture, "1.234,50" becomes 1234.5, then "1234,5", then "1234.5".
                .Fields("VL_FRETE").Value = Replace(CDbl(txt_Valor.Text), ",", ".")
                .Fields("NR_QUANTIDADE").Value = Replace(CDbl(txt_Quantidade.Text), ",", ".")

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                ' After Update, the new row's CD_ID is read from the same recordset and becomes
                ' the record ID on screen.
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When the global X_Novo_Registro_Item flag is set, the New shortcut is sent so the
            ' user goes straight on to another item.
            If X_Novo_Registro_Item = True Then
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Only an open recordset with a current row is rolled back, because CancelUpdate needs
            ' a current record.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item whose CD_ID is in the global Codigo_Pesquisado (0 means nothing to load). It
    ''' fills the fields from the SEL_TABELA_FRETE_ITENS view, refreshes the header and grid, and
    ''' leaves the form in mode 4.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Fields are reset first, so any column the checks below skip keeps its reset value
            ' instead of data from the previous record.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL As String
            With TbEntidades_Dependentes
                If .State = 1 Then
                    .Close()
                End If

                SQL = "SELECT * FROM DBO.SEL_TABELA_FRETE_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Cleared right away so that later Shown or Cancelar calls do not load the same ID
                ' again by accident.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                If IsNumeric(TbEntidades_Dependentes.Fields("CD_ID").Value) = True Then
                    lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                End If
                If IsNumeric(TbEntidades_Dependentes.Fields("CD_ITEM").Value) = True Then
                    ed_Item.Text = TbEntidades_Dependentes.Fields("CD_ITEM").Value
                End If
                If IsDate(TbEntidades_Dependentes.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = TbEntidades_Dependentes.Fields("DT_CADASTRO").Value
                End If
                If IsDate(TbEntidades_Dependentes.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = TbEntidades_Dependentes.Fields("DT_ATUALIZACAO").Value
                End If
                If IsNumeric(TbEntidades_Dependentes.Fields("CD_ESTADO").Value) = True Then
                    txt_UF.Text = TbEntidades_Dependentes.Fields("CD_ESTADO").Value
                End If
                ' Value and quantity are assigned without a type check; Formata_Campos later turns
                ' a non-numeric value into 0.
                txt_Valor.Text = TbEntidades_Dependentes.Fields("VL_FRETE").Value
                txt_Quantidade.Text = TbEntidades_Dependentes.Fields("NR_QUANTIDADE").Value

                'Atualiza Relacionamentos
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                'Instancia Primeiro Relacionamento da Consulta = Usuários
                If IsDBNull(TbEntidades_Dependentes.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = TbEntidades_Dependentes.Fields("DS_LOGIN").Value
                End If

                'Instancia Primeiro Relacionamento da Consulta = Usuários
                If IsDBNull(TbEntidades_Dependentes.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = TbEntidades_Dependentes.Fields("DS_LOGINAT").Value
                End If

            End With

            If Not (Me.ActiveControl Is Nothing) Then
                ' The Validating handlers compare a field's text with txt_DescCampo to skip work
                ' when nothing changed, so this records the focused field's freshly loaded text.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it obeys btn_Novo and, while a record is being edited or
    ''' entered (btn_Editar disabled), offers to save it first. Comando 2 is used after deletes and
    ''' also closes the item recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then
                    TbEntidades_Dependentes.Close()
                End If
            End If
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the freight table's code and name from the parent form. The code ends up in CD_FRETE
    ''' when an item is saved.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ed_Codigo_TabelaFrete.Text = frm_Tabela_Frete_PedidoWeb.lbl_Cod.Text
            lbl_TabelaFrete.Text = frm_Tabela_Frete_PedidoWeb.txt_TabelaFrete.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid and then reformats the value and quantity boxes.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Any non-numeric value or quantity becomes 0. Format with "Standard" then applies thousands
    ''' separators and two decimals in the current culture; for example, 1234.5 is shown as 1,234.50
    ''' under a period-decimal culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_Valor.Text) Then
                txt_Valor.Text = 0
            End If

            If Not IsNumeric(txt_Quantidade.Text) Then
                txt_Quantidade.Text = 0
            End If

            txt_Valor.Text = Format(txt_Valor.Text, "Standard")
            txt_Quantidade.Text = Format(txt_Quantidade.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to every item of the parent freight table, ordered by CD_ITEM, and
    ''' highlights the row matching ed_Item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim _DataSet As New DataSet
            Dim _BindingSource As New BindingSource

            Dim SQL As String = "SELECT * FROM DBO.SEL_TABELA_FRETE_ITENS WHERE (CD_FRETE = " & frm_Tabela_Frete_PedidoWeb.lbl_Cod.Text & ")" & " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(SQL, _DataSet, "SEL_TABELA_FRETE_ITENS", 0)

            _BindingSource.DataSource = _DataSet
            _BindingSource.DataMember = _DataSet.Tables("SEL_TABELA_FRETE_ITENS").TableName
            ' AutoGenerateColumns was turned off in Alinha_Header, so only the grid's predefined
            ' columns show the bound data.
            dgv_Detalhamento.DataSource = _BindingSource

            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) = True Then
                    ' Row positions match item numbers only while items run 1..n. Example: item 3
                    ' of 5 selects Rows(2); item 7 with 5 rows selects the last row, Rows(4).
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If

            Call Loading_Fim(False)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the parent table's items to 1, 2, 3, … in their current order. Example: after item
    ''' 3 of 1,2,3,4,5 is deleted, 4 becomes 3 and 5 becomes 4.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbEntidades As New ADODB.Recordset
            Dim SQL As String
            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                ' Cursor location 3 is ADO's client-side cursor, so the loop reads a local
                ' snapshot and each row keeps its old CD_ITEM while the UPDATEs run on the server.
                .CursorLocation = 3

                SQL = "SELECT * FROM DBO.TBL_TABELA_FRETE_ITENS WHERE (CD_FRETE = " & frm_Tabela_Frete_PedidoWeb.lbl_Cod.Text & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidades, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim i As Integer = 1
                    .MoveFirst()
                    Do Until .EOF = True
                        ' Each UPDATE finds its row by the old number. In ascending order the new
                        ' number is never larger than the old one, and lower numbers have already
                        ' been handled.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_TABELA_FRETE_ITENS SET CD_ITEM = " & i & " WHERE (CD_FRETE = " & frm_Tabela_Frete_PedidoWeb.lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        i += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbEntidades = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turning off AutoGenerateColumns before the first bind in Load keeps the grid to its designed
    ''' columns rather than one per view column.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the branch's decimal-place setting for unit values. When no row matches, the field
    ''' keeps its previous value.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()

            Dim TbFiliais As New ADODB.Recordset
            With TbFiliais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                Dim SQL As String = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFiliais, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then
                    ' NÚMERO DE CASAS DECIMAIS
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
            End With
            TbFiliais = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Form"
    ''' <summary>
    ''' Closes and releases every recordset the form holds, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = 1 Then
                TbEntidades_Dependentes.Close()
            End If
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = 1 Then
                TbEntidades.Close()
            End If
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the shortcut keys. Toolbar buttons send the same keys, so both paths
    ''' run the same code, and each branch acts only when Shift is not pressed.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Novo
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_UF.Enabled = True Then
                    txt_UF.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Gravar
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Imprimir
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Alterar
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then 'Excluir
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'Cancelar
                e.Handled = False
                ' Focus is moved before Cancelar so that reloading or clearing the fields happens
                ' with the cursor already on the first field.
                If txt_UF.Enabled = True Then
                    txt_UF.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'InfoTab - Informações das Tabelas e Storeds
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TABELA_FRETE_ITENS", "SEL_TABELA_FRETE_ITENS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then 'Sair
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another form opened this one and set frm_Nome to "CHAMOU_CADASTRO" with a record ID in
    ''' Codigo_Pesquisado, that item is loaded; otherwise the form opens maximized.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_Itens_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            'Nome do Formulário que Chamou o Cadastro, Programado no Form que Chamou
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
            Else
                Me.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Tabela_Frete_PedidoWeb_Itens_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Permissões de Acesso do Usuario
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            ' Carrega Dicas no Menu
            Call Dicas_BarraMenu(Me, bar_Menu)

            frm_Detalhamento = Variaveis.frm_Nome

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            ' Both form-level recordsets share the application connection and use client-side
            ' cursors (3).
            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            ' The grid and header load before Novo(0), so the list is visible while the form
            ' starts in new-record mode.
            Call Carrega_Totais_Itens()
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The unsaved-record prompt only appears for users with alter rights, and only while a record
    ''' is being edited or entered (btn_Editar disabled).
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbOKCancel plus vbAbortRetryIgnore adds up to the value of vbYesNoCancel, so
                    ' the box offers Yes, No and Cancel, which the Case branches test.
                    ' vbDefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text + " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbOKCancel + vbAbortRetryIgnore + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel 'Não fecha tela
                            e.Cancel = True
                            Exit Sub
                        Case vbYes 'Grava o Registro em aberto
                            Call Gravar(0)
                        Case vbNo 'Fecha a tela e Descarta as Alterações
                            'Tratamento deste Tratamento Abaixo
                            ' Para Solucionar a Duplicidade de Aviso ao Fechar Forms, passando por aqui Com Ctrl+Alt+Del 
                            'O vbMsgBox Lá de Cima Identifica e Emite o Aviso de Fechamento,
                            'Então no Fechamento do Formulário Caindo Aqui, vai Descartar esta Mensagem,
                            'pois já Emitiu e o Usuário respondeu a Mesma
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Runs after every choice except Cancel: the form stays open while any field still
                ' shows an ErrorProvider message, including after a save that failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Botões"
    ''' <summary>
    ''' Each toolbar button sends its configured shortcut key instead of calling the action, so that
    ''' enabled-state checks and focus handling happen once in KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Grid"
    ''' <summary>
    ''' Loads the double-clicked item by the CD_ID column of the current row and remembers that
    ''' row's index.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Histórico de Alterações"
    ''' <summary>
    ''' Available only for a saved record. frm_Nome tells the change-log search form which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, String.Empty, False, False)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Deletes every item shown in the grid (all items of the current freight table) one row at a
    ''' time by CD_ID. No renumbering is needed because none are left.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                If MsgBox("Confirma Exclusão de Todas as Tabelas de Frete Vinculadas?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Dim i As Integer = 0
                For i = 0 To dgv_Detalhamento.RowCount - 1
                    st_Status.Text = "Aguarde... Excluíndo Dados."
                    System.Windows.Forms.Application.DoEvents()
                    Call Deleta_Dados("TBL_TABELA_FRETE_ITENS", "(CD_ID = " & dgv_Detalhamento.Rows(i).Cells("CD_ID").Value & ")")
                Next

                MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
                Call Carrega_Totais_Itens()
                ' Novo(2) closes the item recordset, which may still point at a row that has just
                ' been deleted.
                Call Novo(2)
                If txt_UF.Enabled = True Then
                    txt_UF.Focus()
                End If
                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "UF"
    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus
        Call ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub
    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub
    Private Sub txt_UF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The search key on the state field opens the same lookup as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_UF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Numeros filters each typed character, and the character it returns replaces the one
        ' typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty code is flagged but does not block leaving the field. A numeric code that is not
    ''' found in TBL_ENDERECO_ESTADOS sets e.Cancel, which keeps focus here. A found code shows
    ''' "name / abbreviation" in lbl_UF.
    ''' </summary>
    Private Sub txt_UF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try
            If Trim(txt_UF.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código da UF/Estado é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_UF.Text = ""
                Exit Sub
            Else
                ' Text equal to txt_DescCampo was already validated when it was loaded or focused,
                ' so the database lookup is skipped.
                If txt_UF.Text = txt_DescCampo Then
                    Exit Sub
                End If
                If IsNumeric(txt_UF.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbUF As New ADODB.Recordset
                    With TbUF
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3

                        Dim SQL As String = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & CLng(txt_UF.Text)
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbUF, SQL)
                        SQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_UF.Text = .Fields("DS_ESTADO").Value & " / " & .Fields("DS_UF").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                    End With
                    TbUF = Nothing

                Else
                    ' A non-numeric code clears the label and the error here; Gravar flags it
                    ' later through its own IsNumeric check.
                    lbl_UF.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_UF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UF.Click
        Try
            ' The suffix tells the shared three-column search form which caller and field should
            ' receive the chosen state.
            frm_Nome = Me.Name & "_Estados"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Quantidade"
    Private Sub txt_Quantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Quantidade.GotFocus
        Call ComFocus(Me, txt_Quantidade, "Quantidade.", 0)
    End Sub
    Private Sub txt_Quantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Quantidade.KeyPress
        ' NumerosD receives the field's current text with each key, so it can judge the character
        ' in context (for example, a second decimal separator).
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Quantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Quantidade.LostFocus
        Call SemFocus(Me, txt_Quantidade, 1)
    End Sub
    Private Sub txt_Quantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quantidade.Validating
        Try
            ' Formatting runs only when the text differs from what it was on focus, so tabbing
            ' through leaves the text as it is.
            If txt_Quantidade.Text = txt_DescCampo Then
                Exit Sub
            Else
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Valor"
    Private Sub txt_Valor_GotFocus(sender As Object, e As EventArgs) Handles txt_Valor.GotFocus
        Call ComFocus(Me, txt_Valor, "Valor.", 0)
    End Sub
    Private Sub txt_Valor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Valor.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Valor_LostFocus(sender As Object, e As EventArgs) Handles txt_Valor.LostFocus
        Call SemFocus(Me, txt_Valor, 1)
    End Sub
    Private Sub txt_Valor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Valor.Validating
        Try
            If txt_Valor.Text = txt_DescCampo Then
                Exit Sub
            Else
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter on the last field saves: a new entry is saved directly, while an existing record is
    ''' saved only for users with alter rights, only in edit mode and only after confirmation. The
    ''' key press is suppressed so Enter_Tab does not also move focus.
    ''' </summary>
    Private Sub txt_Valor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Valor.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True

            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region
End Class
