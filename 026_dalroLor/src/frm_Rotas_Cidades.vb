' Maintains the ordered list of cities attached to one route: each row of TBL_ROTAS_CIDADES ties
' the route code taken from the open frm_Rotas form to a city code and an item number, and the
' grid lists every city of that route. Toolbar clicks are turned into shortcut keystrokes with
' SendKeys, and frm_Rotas_Cidades_KeyDown dispatches those keys to Novo, Gravar, Alterar, Excluir,
' Cancelar and Relatorio. Records are loaded by Localizar from the global Codigo_Pesquisado, which
' callers set just before the call and which Localizar clears. Controla_Botoes switches between
' new, edit and view modes from the user's permission flags and, in view mode, compares screen
' snapshots to log changes. Saving writes through the form-level TbRotas_Cidades recordset and
' then reloads the record, while deleting renumbers the remaining items.
Imports System.Data.SqlClient
Imports ADODB
Imports System
Imports System.Data
Public Class frm_Rotas_Cidades

#Region "PROCEDURES"

#Region "PERMISSÕES DE ACESSO E SEGURANCA"

    ''' <summary>
    ''' Recordset for the record on screen: Gravar opens it empty for an insert when it is closed,
    ''' Localizar reopens it on the SEL_ROTAS_CIDADES view for a found row, and Novo(2) and
    ''' FormClosed close it.
    ''' </summary>
    Private TbRotas_Cidades As New ADODB.Recordset
    ''' <summary>
    ''' Bound to the shared connection with a client cursor in Load and released in FormClosed.
    ''' </summary>
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' The current user's permission row for this form; its X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags are read by Controla_Botoes, Relatorio and FormClosing, so it must be filled in Load
    ''' before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index to reselect after the grid is reloaded; set by a double-click on a row and
    ''' lowered by one after a delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Screen-value snapshots for the change log: Controla_Botoes(4) takes the current one and
    ''' compares it with the previous; a length of 1 means there is no baseline yet, which is how
    ''' Controla_Botoes(1) resets them.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Looks up this form's permission row for Codigo_Usuario in SEL_PESQUISA_PERMISSOES_USUARIOS
    ''' and appends " - SOMENTE LEITURA" to the title when insert, delete and alter are all denied;
    ''' no return value is assigned.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            Me.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the database call blocks the UI thread;
            ' the same pattern recurs throughout the form.
            Application.DoEvents()

            Dim Sql As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Filters by the form's Name and the logged-in user code, so the permission row is
            ' specific to this screen and user.
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
#End Region

#Region "FUNCOES TELA"
    ''' <summary>
    ''' Reuses the main form's shared image list for the toolbar; each button takes a fixed position
    ''' of frm_Principal.img_Menus, so reordering that list changes these icons.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Sets field and button states for a mode: 1 is a new record, 3 is editing the loaded record,
    ''' 4 is viewing after a load. Any other value only runs the read-only check and resets the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            Me.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With all three permissions denied the form is read-only whatever Comando says, and
            ' the jump to Sair also skips the snapshot and change log of mode 4.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Procedures.Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
                GoTo Sair
            End If

            Select Case Comando

                Case 1

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Procedures.Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                        Me.btn_Excluir.Enabled = True
                    Else
                        Call Procedures.Habilita_Campo(2, Me)
                        Me.btn_Salvar.Enabled = False
                        Me.btn_Excluir.Enabled = False
                    End If

                    ' Shrinking both snapshots to one element makes the next mode-4 call treat the
                    ' loaded record as a fresh baseline instead of logging a comparison against
                    ' the previous record.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    Me.btn_Novo.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True
                    If Me.txt_Cidade.Enabled Then Me.txt_Cidade.Focus()

                    Call Formata_Campos()
                    frm_Principal.ErrorProvider.Clear()

                Case 3

                    ' Without alter permission nothing changes here, so the buttons stay as the
                    ' last mode-4 call left them.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Procedures.Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                        Me.btn_Editar.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            Me.btn_Excluir.Enabled = True
                        Else
                            Me.btn_Excluir.Enabled = False
                        End If
                        Me.btn_Cancelar.Enabled = True
                    End If

                Case 4

                    ' In view mode the fields go to state 2, Save and Delete are off, and New and
                    ' Edit follow the insert and alter flags.
                    Call Procedures.Habilita_Campo(2, Me)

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
                    frm_Principal.ErrorProvider.Clear()

                    ' Snapshot taken after Localizar has filled every field, so it reflects the
                    ' stored record.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' Logs only when a real baseline exists. Example: loading a record leaves
                    ' Anterior at length 1, so nothing is logged and the snapshot becomes the
                    ' baseline; after an edit, Gravar reloads through Localizar, this branch
                    ' compares new and old values and records them under lbl_ID in
                    ' TBL_ROTAS_CIDADES.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_ROTAS_CIDADES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The current snapshot becomes the baseline for the next save of this record.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

' Common exit: reached by the read-only GoTo and by every mode once its Case finishes.
Sair:       Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "I - FUNCOES IRMÃS"

#Region "I.1 - RELATORIO"
    ''' <summary>
    ''' Prints the route's city list. An unsaved record is saved first and printing stops if it
    ''' still has no ID (validation failed or Save is disabled); a saved record being edited (Edit
    ''' disabled) asks whether to save first, only for users allowed to alter.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(Me.lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not Me.btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Me.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Global selection formula restricting the report to this route; for example ed_Rota
            ' "0012" gives "{SEL_ROTAS_CIDADES.CD_ROTA} = 12".
            Ds_Formula_Relatorio = "{SEL_ROTAS_CIDADES.CD_ROTA} = " + Codigo_Numerico(Me.ed_Rota.Text)
            Call Procedures.Centra_Relatorio("rel_Rotas_Cidades.lay", "DADOS DE CIDADES DA ROTA.", "Relatório de Cidades da Rota", Nothing, "", 0)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "I.2 - Alterar"
    ''' <summary>
    ''' The Edit button's Enabled state is the guard, so the keyboard shortcut follows the same rule
    ''' as the toolbar button.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not Me.btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            If Me.txt_Cidade.Enabled Then Me.txt_Cidade.Focus()

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "I.3 - CANCELAR"
    ''' <summary>
    ''' Discards edits: a saved record is reloaded from the database through Localizar, an unsaved
    ''' one is cleared and the form goes back to new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = Me.lbl_ID.Text
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "I.4 - EXCLUIR"
    ''' <summary>
    ''' Deletes the loaded row after confirmation, or for an unsaved row only confirms abandoning
    ''' it; both paths reload the grid and return to new-record mode.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Not Me.btn_Excluir.Enabled Then Exit Sub

            Me.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) Then

                ' vbDefaultButton2 makes "No" the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Dependente : " + Me.txt_Cidade.Text + "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Procedures.Loading_Inicia(False)

                ' The row is removed by its route and item number, not by CD_ID, so ed_Rota and
                ' ed_Item must hold the loaded record's values.
                Call Procedures.Deleta_Dados("TBL_ROTAS_CIDADES", "(CD_ROTA = " + Codigo_Numerico(Me.ed_Rota.Text) + ") AND (CD_ITEM = " + Codigo_Numerico(Me.ed_Item.Text) + ")")
                ' Keeps the grid selection one row up after the removal; for example a row
                ' double-clicked at index 3 is deleted and index 2 is reselected. At 0 or below,
                ' Carrega_Grid_Itens skips reselection.
                Linha_Atual -= 1 ' exclusao de 1 item

                ' Closes the numbering gap left by the deleted item before the grid is reloaded,
                ' so the grid shows the new numbers.
                Call Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call Carrega_Totais_Itens()

            ' Novo(2) skips the save prompt and closes the recordset so the next save starts from
            ' an empty one.
            Call Novo(2)

            If Me.txt_Cidade.Enabled Then Me.txt_Cidade.Focus()

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "I.5 - Gravar"
    ''' <summary>
    ''' Validates, inserts or updates the row, then reloads it. A missing ID in lbl_ID means insert;
    ''' otherwise the row open in TbRotas_Cidades from the last Localizar is updated in place.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If Not Me.btn_Salvar.Enabled Then Exit Sub

            ' The TAB moves focus off the current control so its Validating handler runs and can
            ' set an error before the check below.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A non-numeric city code puts an error on the field, which the ErrorProvider check
            ' below then catches.
            If Not IsNumeric(Me.txt_Cidade.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any control still carrying an error message, including ones set earlier by
            ' txt_Cidade_Validating, aborts the save and moves focus to the first field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Dim Sql As String

            With TbRotas_Cidades

                ' State 0 means closed. Querying CD_ID = 0 opens an updatable recordset with the
                ' table's columns and no rows, ready for AddNew.
                If .State = 0 Then

                    Sql = "SELECT * FROM DBO.TBL_ROTAS_CIDADES WHERE (CD_ID = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty

                End If

                If Not IsNumeric(Me.lbl_ID.Text) Then

                    ' Only inserts set the creator (CD_USUARIO) and take a new item number from
                    ' Busca_MaxItem over CD_ITEM within this route; every save sets CD_USUARIOAT
                    ' and the update time.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ROTAS_CIDADES", "CD_ROTA = " + Codigo_Numerico(Me.ed_Rota.Text))

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_ROTA").Value = Me.ed_Rota.Text

                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_CIDADE").Value = Me.txt_Cidade.Text
                ' The timestamp comes from the database server through Busca_DataHora_Servidor,
                ' not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row first gets its ID from Busca_Identity so Localizar can load it; both
            ' branches reload so the screen, the grid and the change-log snapshot match what was
            ' stored.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Me.lbl_ID.Text = Busca_Identity("TBL_ROTAS_CIDADES")
                Codigo_Pesquisado = Me.lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = Me.lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' With the global X_Novo_Registro_Item option on, the New shortcut is sent after
            ' saving so entry continues with a blank record.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is open; pending AddNew or field changes are cancelled only when the
            ' recordset is positioned on a row, so the next save starts clean.
            If TbRotas_Cidades.State = 1 AndAlso Not TbRotas_Cidades.BOF AndAlso Not TbRotas_Cidades.EOF Then TbRotas_Cidades.CancelUpdate()
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub
#End Region

#Region "I.6 - Localizar"
    ''' <summary>
    ''' Loads the row whose CD_ID is in Codigo_Pesquisado from the SEL_ROTAS_CIDADES view into the
    ''' fields, then refreshes header, grid and buttons. Each field is written only when the value
    ''' is numeric, a date or not NULL; otherwise it keeps what Type_Cast left.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbRotas_Cidades

                ' ADO cannot open a recordset that is already open, so the previous record is
                ' closed first.
                If .State = 1 Then .Close()

                Dim Sql As String = "SELECT * FROM DBO.SEL_ROTAS_CIDADES WHERE (CD_ID = " + CStr(Codigo_Pesquisado) + ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The pending code is consumed here, so a later call without a new code returns at
                ' the guard above.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) Then Me.lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then Me.ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_CIDADE").Value) Then Me.txt_Cidade.Text = .Fields("CD_CIDADE").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                Me.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                ' Shows city and state together; for example DS_CIDADE "Campinas" and DS_UF "SP"
                ' give "Campinas/SP".
                If Not IsDBNull(.Fields("DS_CIDADE").Value) Then Me.lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

            End With

            ' txt_DescCampo holds the focused control's loaded text; txt_Cidade_Validating
            ' compares against it to skip a lookup when the value has not changed.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' Mode 4 runs last so its snapshot includes the header and every field filled above.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "I.7 - NOVO "
    ''' <summary>
    ''' Comando 0 comes from the keyboard or toolbar and respects the New button and offers to save
    ''' a record being edited; Comando 2 is used after a delete and closes the recordset. Every path
    ''' clears the fields and enters new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            Me.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then ' Botoes Principais

                If Not Me.btn_Novo.Enabled Then Exit Sub

                If Not Me.btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                If Me.TbRotas_Cidades.State = 1 Then Me.TbRotas_Cidades.Close()
            End If

            Call Procedures.Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes(1)

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#End Region

#End Region

#Region "II - FUNCOES DO FORMULARIO"

#Region "II.1 - CARREGA DADOS"
    ''' <summary>
    ''' Copies the route code and name from the frm_Rotas default instance, so that form must have a
    ''' route loaded; the grid query, insert, delete and report all use ed_Rota.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            Me.st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Rota.Text = frm_Rotas.lbl_Cod.Text
            Me.lbl_Rota.Text = frm_Rotas.txt_Rota.Text

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Normalizes numeric text through a Long; for example "007" becomes "7". Empty or non-numeric
    ''' text throws, and the caller's Catch reports it.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Texto As String) As String
        Return CStr(CLng(Texto))
    End Function

    ''' <summary>
    ''' Reloads the item grid and then runs Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only updates the status bar text; no field is changed here.
    ''' </summary>
    Private Sub Formata_Campos()

        Try


            Me.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "II.2 - PREENCHE GRID ITENS"
    ''' <summary>
    ''' Fills a new DataSet with every city of the route ordered by CD_ITEM and binds the grid
    ''' through a new BindingSource each time. When Linha_Atual is above 0 the remembered row is
    ''' reselected; it must be below the row count or the Rows indexer throws and Loading_Fim is
    ''' skipped.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim db_Itens As New DataSet
            Dim Sql As String
            Dim Bd_master As New BindingSource

            Sql = "SELECT * FROM DBO.SEL_ROTAS_CIDADES WHERE (CD_ROTA = " + Codigo_Numerico(Me.ed_Rota.Text) + ") ORDER BY CD_ITEM"

            Me.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)
            Call Procedures.Set_Data_Pesquisa(Sql, db_Itens, "SEL_ROTAS_CIDADES", 0)

            Bd_master.DataSource = db_Itens
            Bd_master.DataMember = db_Itens.Tables("SEL_ROTAS_CIDADES").TableName
            Me.dgv_Detalhamento.DataSource = Bd_master

            If Linha_Atual > 0 Then
                ' Row 0 is deselected first so only the remembered row stays selected; for example
                ' Linha_Atual 4 selects row 4 alone.
                Me.dgv_Detalhamento.Rows(0).Selected = False
                Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Procedures.Loading_Fim(False)

            Sql = String.Empty

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub
#End Region

#Region "II.3 - ATUALIZA ITEM"
    ''' <summary>
    ''' Renumbers the route's items 1 to n in their current CD_ITEM order; for example items 1, 2,
    ''' 4, 5 after deleting 3 become 1, 2, 3, 4. Rows are visited in ascending order, so with unique
    ''' numbers each UPDATE moves a number down into a slot already vacated and matches one row.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim Rst As New ADODB.Recordset
            Dim Sql As String

            With Rst

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client cursor reads every row up front, so the UPDATEs issued through the
                ' connection do not change the rows being iterated.
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Cd_Rota As String = Codigo_Numerico(Me.ed_Rota.Text)

                Sql = "SELECT * FROM DBO.TBL_ROTAS_CIDADES WHERE (CD_ROTA = " + Cd_Rota + ") ORDER BY CD_ITEM"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    Dim Linha_Item As Integer = 1

                    .MoveFirst()

                    While Not .EOF

                        ' Each row is matched by route and its old item number and given the
                        ' running counter.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ROTAS_CIDADES SET CD_ITEM = " + CStr(Linha_Item) + " WHERE (CD_ROTA = " + Cd_Rota + ") AND (CD_ITEM = " & Codigo_Numerico(CStr(.Fields("CD_ITEM").Value)) & ")")
                        Linha_Item += 1
                        .MoveNext()

                    End While

                End If

                .Close()

                Rst = Nothing

            End With

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "II.4 - ALINHA AS COLUNAS"
    ''' <summary>
    ''' Centers the CD_ITEM and DS_UF header cells and stops the grid from generating columns, so
    ''' binding in Carrega_Grid_Itens uses only the designed columns; both named columns must exist
    ''' in the designer.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            Me.dgv_Detalhamento.Columns.Item("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns.Item("DS_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "II.5 - CARREGA CONFIGURACOES FILIAL"
    ''' <summary>
    ''' Decimal places for unit values, filled by Carrega_Configuracoes_Filial from the branch
    ''' settings.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer

    ''' <summary>
    ''' Reads the unit-value decimal setting for the current Codigo_Filial and Codigo_Empresa; a
    ''' NULL or non-numeric value gives 2, and with no row found the field keeps its previous value
    ''' (0 for a new form).
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            Me.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Sql As String
            Dim Rst As New ADODB.Recordset

            With Rst

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + CStr(Codigo_Filial) + _
                    " AND CD_EMPRESA = " + CStr(Codigo_Empresa)

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If

                End If

                .Close()

                Rst = Nothing

            End With



        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region


#End Region

#Region "FORM"

    ''' <summary>
    ''' Closes each recordset only when State is 1, since ADO raises an error on closing one that is
    ''' not open, then drops the references and lets Procedures.Libera_Form release the form.
    ''' </summary>
    Private Sub frm_Rotas_Cidades_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If Me.TbRotas_Cidades.State = 1 Then Me.TbRotas_Cidades.Close()
            Me.TbRotas_Cidades = Nothing

            If Me.TbEntidades.State = 1 Then Me.TbEntidades.Close()
            Me.TbEntidades = Nothing

            If Me.TbPermissoes.State = 1 Then Me.TbPermissoes.Close()
            Me.TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central shortcut dispatcher: every toolbar button sends its configured key here, so buttons
    ''' and keyboard share one path. Keys pressed with Shift are ignored, and Handled stays False so
    ''' the key continues to other handlers.
    ''' </summary>
    Private Sub frm_Rotas_Cidades_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.Shift = False Then

                Select Case e.KeyCode

                    Case Cd_Novo

                        e.Handled = False
                        Novo(0)
                        ' Focus goes to the city code so entry can start right after the form is
                        ' cleared.
                        If Me.txt_Cidade.Enabled Then Me.txt_Cidade.Focus()

                    Case Cd_Salvar

                        e.Handled = False
                        Call Gravar(0)

                    Case Cd_Imprimir

                        e.Handled = False
                        Call Relatorio()

                    Case Cd_Editar

                        e.Handled = False
                        Call Alterar()

                    Case Cd_Excluir

                        e.Handled = False
                        Call Excluir()

                    Case Cd_Cancelar

                        e.Handled = False
                        If Me.txt_Cidade.Enabled Then Me.txt_Cidade.Focus()
                        Cancelar()

                    Case Cd_InfoTab

                        e.Handled = False
                        ' Shows information about the table and view behind this screen.
                        Procedures.Informacao_Tabelas(Me, "TBL_ROTAS_CIDADES", "SEL_ROTAS_CIDADES")

                    Case Cd_Sair

                        e.Handled = False
                        Me.Close()

                End Select

            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Hands every key press to Procedures.Enter_Tab for the form-wide Enter handling.
    ''' </summary>
    Private Sub frm_Rotas_Cidades_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When another screen opened this form (frm_Nome "CHAMOU_CADASTRO") with a pending code above
    ''' 0, that record loads straight away and the window keeps its size; otherwise the form is
    ''' maximized.
    ''' </summary>
    Private Sub frm_Rotas_Cidades_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Else
                    Me.WindowState = FormWindowState.Maximized

            End Select

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Order matters: permissions load first because Controla_Botoes reads them, the recordsets get
    ''' the shared connection before use, and the header is loaded before the grid because the grid
    ''' query needs ed_Rota; the form then starts in new-record mode.
    ''' </summary>
    Private Sub frm_Rotas_Cidades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Procedures.Cria_TxtFoco(Me)

            With TbRotas_Cidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Novo(0)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Only users who may alter are asked about unsaved work, inferred from a disabled Edit button.
    ''' Cancel keeps the form open, Yes saves, No clears errors and disposes the form when its MDI
    ''' parent is closing.
    ''' </summary>
    Private Sub frm_Rotas_Cidades_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case vbCancel
                            e.Cancel = True
                            Exit Sub

                        Case vbYes
                            Call Gravar(0)

                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select

                End If
                ' Runs after any answer other than Cancel: closing is blocked while a field still
                ' shows an error, so a save that failed validation keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "BOTOES DA BARRA"

    ''' <summary>
    ''' Sends the configured New key as a SendKeys name in braces, for example "{F2}" if Cd_Novo is
    ''' F2, so KeyDown handles the click like the shortcut; the other toolbar buttons follow the
    ''' same pattern.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "GRID DE DETALHES"
    ''' <summary>
    ''' Loads the double-clicked item: its CD_ID becomes the pending code and its index is
    ''' remembered so the grid reselects the row after reloading. An empty grid is ignored.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "LOG DE ALTERACOES"

    ''' <summary>
    ''' Opens the change-history search only for a saved record; frm_Nome tells the search form
    ''' which screen called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(Me.lbl_ID.Text) Then
            frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

#Region "PESQUISAR CARTEIRA GERENCIAL"

    ''' <summary>
    ''' Paired with SemFocus below, both in mode 1, with the hint text for the city code.
    ''' </summary>
    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade.GotFocus

        Call Procedures.ComFocus(Me, Me.txt_Cidade, "Código da Cidade.", 1)

    End Sub

    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus

        Call Procedures.SemFocus(Me, Me.txt_Cidade, 1)

    End Sub

    Private Sub txt_Cidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown

        Try

            ' The configured search key opens the city search, like the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Cidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
        ' Each typed character is replaced by what Funcoes.Letras returns for it.
        e.KeyChar = Funcoes.Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Checks the city code when focus leaves. An unchanged value is skipped; a numeric code is
    ''' looked up in TBL_ENDERECO_CIDADES; other non-empty text opens the city search prefilled with
    ''' it.
    ''' </summary>
    Private Sub txt_Cidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating

        Try

            If Me.txt_Cidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Cidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " + Codigo_Numerico(Me.txt_Cidade.Text)

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                ' An unknown code marks the field and cancels validation so focus stays on it; a
                ' known one shows "city/UF" and clears the error by setting an empty message.
                If Rst.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cidade, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Cidade.Text = Rst.Fields("DS_CIDADE").Value & "/" & Rst.Fields("DS_UF").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else

                If Me.txt_Cidade.Text <> "" Then
                    frm_Nome = Me.Name
                    ' The typed text is the search form's starting value; the search is expected
                    ' to put a numeric code back into txt_Cidade.
                    frm_PesqCidade.valorPesquisar = Me.txt_Cidade.Text
                    Call Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Rotas_Cidades", False, False)
                End If

                ' Still not numeric after the search (or empty from the start): the field and
                ' label are cleared and flagged as required, which later blocks Gravar.
                If Not IsNumeric(Me.txt_Cidade.Text) Then
                    Me.txt_Cidade.Text = ""
                    Me.lbl_Cidade.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cidade, "Código do Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Handles btn_Cidade.Click; unlike the search from Validating, it opens the city search with
    ''' no starting value.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click

        Try

            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Cidades", False, False)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
