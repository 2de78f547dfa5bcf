' Maintains, for the company open in frm_Empresa, the ordered list of billing status steps kept in
' TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO, where each row pairs the company, a sequence item number
' and a status code. Load reads the user's rights into TbPermissoes, binds TbFluxograma to CnBanco
' and enters insert mode. Shown then fills the company header and the grid. Toolbar buttons send
' the matching shortcut key, so every action passes through the KeyDown handler to Novo, Gravar,
' Alterar, Excluir, Cancelar or Relatorio. Localizar loads one step by the item number in the
' shared Codigo_Pesquisado and ends with Controla_Botoes(4), which also writes the change log from
' the two screen snapshots. Whether the screen is being edited is read from the buttons' Enabled
' state rather than from a separate flag.
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.UI.SQL_Server
Imports Mivorio.Empresarial.Utilitarios
Imports System.Windows.Forms

''' <summary>
''' Form state lives in the fields below plus shared globals (Codigo_Pesquisado, frm_Nome, CnBanco,
''' Codigo_Usuario). Because of this, the order in which the methods run matters.
''' </summary>
Public Class frm_Empresa_Fluxograma_Faturamento

#Region "Variaveis Globais"
    ''' <summary>
    ''' Open either on the view row that Localizar loaded or on an empty table select that Gravar
    ''' makes for inserts. Gravar writes through whichever one is open, so an edit depends on this
    ''' recordset still sitting on the row Localizar loaded.
    ''' </summary>
    Private TbFluxograma As New ADODB.Recordset
    ''' <summary>
    ''' Filled once in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags
    ''' drive Controla_Botoes, Relatorio and FormClosing, so it must be loaded before any of them
    ''' run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index saved on double-click and reselected by Carrega_Grid_Itens when it is above
    ''' 0. For example, if row 3 is opened and then deleted, Excluir lowers this to 2 and the
    ''' reloaded grid selects the row before the deleted one.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots compared by Controla_Botoes(4) to write the change log. A length of 1, as
    ''' declared here and after ReDim(0), means no baseline has been taken yet.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
#End Region

#Region "Funções / Sub-rotinas"

    ''' <summary>
    ''' Parses trimmed text as a whole number in the invariant culture, so " 12 " gives 12 and "-3"
    ''' gives -3. Blank text, "1.5" or values beyond Long throw, and callers' Catch blocks pass
    ''' these to Trata_Erros. Every value concatenated into this form's SQL through this helper is
    ''' therefore a plain integer.
    ''' </summary>
    Private Function Valor_Numerico(ByVal Texto As String) As Long
        Return Long.Parse(Texto.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' *********************************************************************************
            '   BUSCA AS PERMISSOES DE ACESSO A ROTINA SELECIONADA
            ' *********************************************************************************

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Dim Query As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Query)

            Query = String.Empty


            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' *********************************************************************************
                '   SOMENTE LEITURA
                ' *********************************************************************************

                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Toolbar icons are taken by fixed position from the main form's shared image list, so
    ''' reordering that list changes the icons shown here.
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

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Callers pass 1 to start an insert, 3 to start an edit and 4 to return to navigation after a
    ''' load or cancel. Any other value only updates the status text. If the user has none of the
    ''' three rights, every call locks the form into read-only navigation whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' *********************************************************************************
            '   DICAS SOBRE OS COMANDOS VALIDOS
            '       0 = Novo
            '       1 = Editar
            '       2 = Excluir
            '       3 = Salvar
            '       4 = Imprimir
            '       5 = Cancelar
            ' *********************************************************************************

            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' *********************************************************************************
                '  HABILITA OS CONTROLES DE NAVEGAÇÃO DO FORMULÁRIO
                ' *********************************************************************************
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1
                        ' *********************************************************************************
                        '   NOVO / INCLUIR
                        ' *********************************************************************************
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then           'Permissão para Incluir
                            ' *********************************************************************************
                            '   HABILITA OS CONTROLES DE INCLUSÃO DO FORMULÁRIO
                            ' *********************************************************************************
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            ' *********************************************************************************
                            '   HABILITA OS CONTROLES DE NAVEGAÇÃO DO FORMULÁRIO
                            ' *********************************************************************************
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Dropping both snapshots means the first Controla_Botoes(4) after the new
                        ' row is saved and reloaded only takes a baseline, instead of logging a
                        ' difference against another item's data.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Status.Enabled Then txt_Status.Focus()

                        ' The new step gets the next item number that Busca_MaxItem returns for
                        ' the company shown in frm_Empresa, which puts it at the end of the flow.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & frm_Empresa.lbl_Cod.Text)

                        frm_Principal.ErrorProvider.Clear()

                    ' Without the alter right this branch changes nothing, and the buttons keep
                    ' their navigation state.
                    Case 3
                        ' *********************************************************************************
                        '   EDITAR / ALTERAR
                        ' *********************************************************************************
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then           'Permissão para Alterar

                            ' *********************************************************************************
                            '   HABILITA OS CONTROLES DE INCLUSÃO DO FORMULÁRIO
                            ' *********************************************************************************
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then       'Permissão para Excluir
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    ' Runs after every successful Localizar, including the one that follows each
                    ' save, so this is where saved changes are compared and logged.
                    Case 4
                        ' *********************************************************************************
                        '   CANCELAR
                        ' *********************************************************************************
                        ' *********************************************************************************
                        '   HABILITA OS CONTROLES DE NAVEGAÇÃO DO FORMULÁRIO
                        ' *********************************************************************************
                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then       'Permissão para Incluir
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then       'Permissão para Alterar
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the values just loaded onto the screen as the current snapshot.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' *********************************************************************************
                        '   GRAVA O LOG DAS ALTERAÇÕES EFETUADAS
                        ' *********************************************************************************

                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' A log is written only when a baseline already exists. For example,
                            ' after the first load Anterior has length 1 and only a baseline is
                            ' taken; after an edit is saved and reloaded, the new values are
                            ' compared with that baseline under the row's lbl_ID.
                            Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The values just loaded become the baseline for the next save of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves before printing. An unsaved new row is saved first, and if validation stops the save
    ''' (lbl_ID still blank) nothing is printed. An existing row that is being edited (btn_Editar
    ''' disabled) is saved only if the user says yes.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' *********************************************************************************
            '   EMITE O RELATÓRIO PARAMETRIZADO SOLICITADO
            ' *********************************************************************************

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter holds only the company code, so the output covers the whole
            ' company rather than the step on screen. The formula is stored in the shared
            ' Ds_Formula_Relatorio before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_EMPRESA} = " & Valor_Numerico(ed_Empresa.Text)

            Centra_Relatorio("rel_Compras_Socilitacao.lay",
                             "DADOS DA SOLICITAÇÃO DE COMPRA.",
                             "Relatório de Solicitação de Compra",
                             Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' btn_Editar is enabled only in navigation mode and only with the alter right
    ''' (Controla_Botoes(4)), so this guard stops edit mode from being entered twice or without the
    ''' right.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Status.Enabled Then txt_Status.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes unsaved changes. A saved row is reread from the database by its item number through
    ''' Localizar, while an unsaved one is cleared and insert mode restarts.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the step on screen, renumbers the remaining steps, reloads the grid and reopens
    ''' insert mode. For an unsaved row it just asks whether to abandon it.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter on the prompt
                ' does not delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Status.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                ' The row is removed by company and item number, not by CD_ID, which is why the
                ' items must be renumbered straight afterwards.
                Deleta_Dados("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "(CD_EMPRESA = " & Valor_Numerico(ed_Empresa.Text) & ") AND (CD_ITEM = " & Valor_Numerico(ed_Item.Text) & ")")

                Linha_Atual = Linha_Atual - 1

                ' Closes the gap left by the delete. For example, items 1, 2, 3 with 2 deleted
                ' become 1 and 2.
                Atualiza_Item()
            Else
                ' For an unsaved record, answering Yes discards it and falls through to the same
                ' reload and new-record steps.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Carrega_Grid_Itens()

            ' Novo(2) also closes TbFluxograma, so the next insert reopens it on the table rather
            ' than reusing the deleted row's recordset.
            Novo(2)

            If txt_Status.Enabled Then txt_Status.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works only in insert or edit mode. It validates the status, writes through TbFluxograma, and
    ''' then reloads the row through Localizar, which returns the form to navigation mode and logs
    ''' the change.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moving focus forces the current field's Validating event to run before the checks
            ' below. The DoEvents that follows lets the queued keystroke be processed first.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' ****************************************************************************************************
            '   VALIDAÇÃO DOS CAMPOS OBRIGATORIOS
            ' ****************************************************************************************************

            If Not IsNumeric(txt_Status.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Duplicate status codes are checked when adding and when editing. An edited step
            ' (CD_ID = lbl_ID) is not counted, so it is not blocked by its own status.
            If IsNumeric(txt_Status.Text) Then
                ' For a new record lbl_ID is blank and Val returns 0, so every row of the company
                ' is counted. When editing the row with ID 15, that row is left out. If company 4
                ' already has status 7 on another step, the count is 1 and the save stops.
                If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Valor_Numerico(ed_Empresa.Text) & " AND CD_STATUS = " & Valor_Numerico(txt_Status.Text) & " AND CD_ID <> " & Val(lbl_ID.Text)) > 0 Then
                    MsgBox("O Status Solicitado já esta vinculado para a Empresa Atual.",
                           vbCritical,
                           My.Application.Info.Title)

                    ' The field is flagged as well as reported, so Verifica_ErrorProvider keeps
                    ' blocking later saves until the status is changed.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status já esta vinculado para a Empresa Atual.", ErrorIconAlignment.MiddleLeft)

                    txt_Status.Focus()

                    Exit Sub
                End If
            End If

            ' Any error icon still set on a field of this form, such as one set by
            ' txt_Status_Validating, blocks the save and sends focus back through Seta_Foco_Erro.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Query As String

            With TbFluxograma
                ' Opened only when nothing is open, with a filter on company 0, giving an
                ' updatable recordset on the base table for AddNew. The two 2 arguments are the
                ' ADO constants for a dynamic cursor and pessimistic locking.
                If .State = 0 Then
                    Query = "SELECT * FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO WHERE (CD_EMPRESA = 0)"

                    .Open(Query, , 2, 2)

                    Query = String.Empty
                End If

                ' A new row is appended and stamped with its creator. Otherwise the current row of
                ' the recordset Localizar opened is changed in place.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                .Fields("CD_EMPRESA").Value = ed_Empresa.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_STATUS").Value = txt_Status.Text
                ' The update timestamp comes from Busca_DataHora_Servidor, not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row the identity just generated is copied to lbl_ID. Both branches then
            ' reload the row by item number, which reopens TbFluxograma on the view and calls
            ' Controla_Botoes(4) to leave edit mode.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Grid_Itens()

            ' When the shared X_Novo_Registro_Item flag is set, the New shortcut is sent again so
            ' the form goes straight into another insert after saving.
            If X_Novo_Registro_Item Then System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is the ADO open state. A pending change on a positioned row is discarded so
            ' the recordset is not left mid-edit for the next save.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one step into the screen by the item number in the shared Codigo_Pesquisado. A value
    ''' of 0 means nothing was requested, and the value is reset to 0 once used so repeated calls do
    ''' not reload the row.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' ****************************************************************************************************
            '   VERIFICA SE A PESQUISA ESTA SENDO CENTRALIZADA
            ' ****************************************************************************************************

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The screen is cleared first, so fields that the row leaves empty do not keep the
            ' previous record's values.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Query As String
            With TbFluxograma
                ' ****************************************************************************************************
                '   BUSCA O REGISTRO SOLICITADO
                ' ****************************************************************************************************
                If .State = 1 Then .Close()

                ' The company comes from frm_Empresa.lbl_Cod, the same source
                ' Carrega_Dados_Cabecalho copies into ed_Empresa. Any previous recordset was
                ' closed above because this one replaces it.
                Query = "SELECT * FROM DBO.SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO WHERE (CD_EMPRESA = " & Valor_Numerico(frm_Empresa.lbl_Cod.Text) & ") AND (CD_ITEM = " & Valor_Numerico(CStr(Codigo_Pesquisado)) & ")"

                ' The recordset stays open after loading because Gravar later edits the row
                ' through it.
                .Open(Query, , 2, 2)

                Codigo_Pesquisado = 0

                Query = String.Empty

                ' When no row is found the form returns to navigation with a blank screen. The
                ' status of the closed query is not shown.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' ****************************************************************************************************
                '   CARREGAS OS DADOS CONTIDOS NOS CAMPOS
                ' ****************************************************************************************************
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_STATUS").Value) Then txt_Status.Text = .Fields("CD_STATUS").Value

                ' Each value is copied only when it has the expected type, so DBNull or bad data
                ' leaves the label blank instead of throwing.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                ' The login names and the status description are read from columns of the
                ' SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO view.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value

            End With

            ' ****************************************************************************************************
            '   RECARREGA OS DADOS REFERENTES AO RELACIONAMENTO
            ' ****************************************************************************************************
            Carrega_Dados_Cabecalho()

            ' Called after the fields are filled so the snapshot taken in Controla_Botoes(4) holds
            ' the values just loaded.
            Controla_Botoes(4)

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it needs btn_Novo enabled and offers to save a pending edit
    ''' first. Comando 2 comes from Excluir and closes TbFluxograma so Gravar reopens it for the
    ''' next AddNew.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        ' A successful save passes through Localizar and Controla_Botoes(4), which
                        ' disables btn_Salvar. If the button is still enabled, validation rejected
                        ' the save and the unsaved data stays on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbFluxograma.State = 1 Then TbFluxograma.Close()
            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the company code and name from frm_Empresa, which must be open. Carrega_Grid_Itens
    ''' and Excluir depend on ed_Empresa holding this code.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Empresa.Text = frm_Empresa.lbl_Cod.Text
            lbl_Empresa.Text = frm_Empresa.txt_Empresa.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows every step of the company, in item order, through a DataSet and BindingSource. A blank
    ''' ed_Empresa makes Valor_Numerico throw, so this must run after Carrega_Dados_Cabecalho.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds As New DataSet
            Dim Bs As New BindingSource

            Dim Query As String = "SELECT * FROM DBO.SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO WHERE (CD_EMPRESA = " & Valor_Numerico(ed_Empresa.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(Query, Ds, "SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", 0)

            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO").TableName

            dgv_Detalhamento.DataSource = Bs

            ' The first row is unselected before Linha_Atual is selected, so only the remembered
            ' row appears selected after the reload.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Loading_Fim(False)

            Query = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the company's steps to 1..n in their current order. Rows are read in ascending
    ''' CD_ITEM and each new number is never larger than the old one. For example, 1, 3, 4 become 1,
    ''' 2, 3: item 3 is set to 2, then item 4 to the now-free 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim TbAuxiliar As New ADODB.Recordset

            Dim Query As String
            With TbAuxiliar
                .ActiveConnection = CnBanco
                ' With a client-side cursor the rows are held locally, so the UPDATEs sent through
                ' CnBanco while looping do not change what the loop reads.
                .CursorLocation = 3

                Dim Cd_Empresa As Long = Valor_Numerico(ed_Empresa.Text)

                Query = "SELECT * FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO WHERE (CD_EMPRESA = " & Cd_Empresa & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAuxiliar, Query)

                Query = String.Empty

                If .RecordCount > 0 Then
                    Dim Item As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF

                        CnBanco.Execute(
                            "UPDATE DBO.TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO SET CD_ITEM = " & Item & " WHERE (CD_EMPRESA = " & Cd_Empresa & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Item = Item + 1

                        .MoveNext()

                    Loop

                End If

                .Close()

                TbAuxiliar = Nothing

            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 and 1 headers are centered and column 2 is left-aligned by position. This runs in
    ''' Shown before the grid is first bound, so binding uses the designer's columns instead of
    ''' generating new ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Formulário"

    ''' <summary>
    ''' Closes whichever recordsets are still open (State 1) and drops them before releasing the
    ''' form through Libera_Form.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Faturamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            With TbFluxograma
                If .State = 1 Then .Close()
                TbFluxograma = Nothing
            End With

            With TbPermissoes
                If .State = 1 Then .Close()
                TbPermissoes = Nothing
            End With

            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar action ends up here through SendKeys, so the guards inside Novo, Gravar,
    ''' Alterar and Excluir apply to clicks and shortcuts alike. Shift = 0 means the shortcut is
    ''' ignored while Shift is held.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Faturamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Status.Enabled Then txt_Status.Focus()
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Status.Enabled Then txt_Status.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Empresa_Fluxograma_Faturamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from a registration screen (frm_Nome "CHAMOU_CADASTRO") with an item pending in
    ''' Codigo_Pesquisado, only that item is loaded and the method returns early. In that case
    ''' header alignment, the header and the grid are skipped.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Faturamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Alinha_Header()

            Carrega_Dados_Cabecalho()

            ' Must follow Carrega_Dados_Cabecalho because the grid query reads ed_Empresa.
            Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) at the end calls Controla_Botoes, which reads
    ''' TbPermissoes.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Faturamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' *********************************************************************************
            '   VERIFICA AS PERMISSÕES DO USUÁRIO PARA O FORMULÁRIO SELECIONADO
            ' *********************************************************************************

            Get_Permissao_Usuario(TbPermissoes, Me)

            ' *********************************************************************************
            '   HABILITA AS DICAS DE CADA BOTÃO DA BARRA DE MENU PRINCIPAL
            ' *********************************************************************************

            Dicas_BarraMenu(Me, bar_Menu)

            ' *********************************************************************************
            '   CARREGA AS IMAGENS UTILIZADAS NOS BOTOES
            ' *********************************************************************************

            Carrega_Imagens()

            ' *********************************************************************************
            '   CARREGA AS CONFIGURAÇÕES PADRAO DO FORMULÁRIO
            ' *********************************************************************************

            Carrega_Configuracoes_Formulario(Me)

            ' *********************************************************************************
            '   CRIA OS CAMPOS QUE IRÃO RECEBER AS INFORMAÇÕES DOS CAMPOS DA TELA
            ' *********************************************************************************

            Cria_TxtFoco(Me)

            ' *************************************************************************************************
            '   PESQUISA E CARREGA OS DADOS DA TABELA
            ' *************************************************************************************************

            With TbFluxograma
                ' Gravar and Localizar call Open without a connection, relying on this one. The
                ' client cursor (3) gives a real RecordCount, which Localizar checks.
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' *************************************************************************************************
            '   ABRE O REGISTRO EM MODO DE INCLUSÃO
            ' *************************************************************************************************

            Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the alter right are prompted, and a disabled btn_Editar means an insert or
    ''' edit is in progress. Cancel keeps the form open, Yes saves, and No clears the error icons
    ''' and disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Faturamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' ****************************************************************************************************
            '    VALIDA CAMPOS OBRIGATORIOS
            ' ****************************************************************************************************

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo

                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select
                End If

                ' After Yes, closing is cancelled if the save left error icons, so the user can
                ' correct the fields.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus
        ComFocus(Me, txt_Status, "Código do Status.", 0)
    End Sub

    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus
        SemFocus(Me, txt_Status, 1)
    End Sub

    ''' <summary>
    ''' The lookup key opens the status search, the same as clicking btn_Status.
    ''' </summary>
    Private Sub txt_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Status_Click(sender, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty code flags the field but still lets focus leave. Text equal to txt_DescCampo skips
    ''' validation. A numeric code is looked up in TBL_STATUS_GLOBAL: if it is missing, the field is
    ''' flagged and e.Cancel keeps focus; if found, its description is shown and a blank message is
    ''' set. Any other text is flagged.
    ''' </summary>
    Private Sub txt_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating
        Try
            If txt_Status.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Status.Text = ""
            ElseIf txt_Status.Text = txt_DescCampo Then
                Exit Sub
            Else
                ' ****************************************************************************************************
                '   VALIDA SE O USUARIO INFORMOU UM NUMERO
                ' ****************************************************************************************************
                If IsNumeric(txt_Status.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                    Application.DoEvents()

                    ' ****************************************************************************************************
                    '    VERIFICA SE O TIPO E O CODIGO INFORMADO EXISTE NO BANCO DE DADOS
                    ' ****************************************************************************************************
                    Dim TbAuxiliar As New ADODB.Recordset

                    Dim Query As String
                    With TbAuxiliar
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3

                        Query = "SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = " & Valor_Numerico(txt_Status.Text)

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAuxiliar, Query)

                        Query = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                            e.Cancel = True
                        Else
                            lbl_Status.Text = .Fields("DS_STATUS").Value

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()

                    End With

                    TbAuxiliar = Nothing
                Else
                    lbl_Status.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's name in the shared frm_Nome before opening the status search, the same
    ''' global Shown checks to see who opened a form.
    ''' </summary>
    Private Sub btn_Status_Click(sender As Object, e As EventArgs) Handles btn_Status.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqStatus_Global, "frm_Status_Global", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botões de Comandos"

    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, so the KeyDown handler is the single place
    ''' where actions are dispatched.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the row's item number for Localizar and its index so Carrega_Grid_Itens can reselect
    ''' the row after later reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history opens only for a saved row, with frm_Nome set to this form's name first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

End Class
