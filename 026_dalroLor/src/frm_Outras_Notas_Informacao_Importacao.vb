' Edits the import details (declaration, invoice, freight, insurance, goods value, currency and
' its rate) attached to the note that frm_Outras_Notas has open, with each entry numbered by
' CD_ITEM within that note. Load reads permissions and binds the form-level recordsets to CnBanco,
' then Novo puts the form into entry mode; Shown copies the parent's header and fills the item
' grid. The toolbar action buttons only send their configured key, so New, Save, Edit, Delete,
' Cancel, Info and Exit all run through the KeyDown dispatcher. Gravar writes through
' TbSolicitacaoItens and then Localizar reloads the row from the view, ending in
' Controla_Botoes(4), which sets the browse state and records screen snapshots. TbPermissoes is
' read throughout to decide which buttons and fields stay usable.
Imports System.ComponentModel
Imports ADODB

Public Class frm_Outras_Notas_Informacao_Importacao

    ''' <summary>
    ''' Recordset for the row on screen. Localizar opens it on the view row for the chosen item,
    ''' Gravar reuses it when open or opens an empty table query for AddNew, and Novo(2) and
    ''' FormClosed close it. Its connection and client cursor are set in Load, so the Open calls
    ''' pass no connection.
    ''' </summary>
    Private TbSolicitacaoItens As ADODB.Recordset = New ADODB.RecordsetClass
    Private TbSolicitacao_Total As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' read by Controla_Botoes and FormClosing, so it must be open on a current row before either
    ''' runs.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Grid row index saved on double-click and reselected by Carrega_Grid_Itens when above 0.
    ''' Excluir lowers it by one, so after deleting the row at index 3 the row at index 2 is
    ''' highlighted; deleting index 0 gives -1, which selects nothing.
    ''' </summary>
    Private Linha_Atual As Integer ' Controle de Linha Selecionada
    Private X_Unidade_Inteira As Boolean 'Checa Unidades de Medidas
    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. Controla_Botoes(1) shrinks both to one
    ''' element, and Controla_Botoes(4) only passes them to Grava_Vetor_Dados_Tela once the previous
    ''' snapshot is longer than one element, so the first browse after a reset only seeds the
    ''' comparison.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String


    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            'Cria Objetos
            Dim TB As ADODB.Recordset = TbPermissoes
            With TB
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The filter pairs this form's Name with the logged-in user's code, so each form
                ' reads its own permission row.
                Dim SQL As String = "SELECT * " &
                    "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' When the user may neither add, delete nor change, the window title gets the
                ' read-only suffix.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
            TB = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Every icon comes from frm_Principal.img_Menus by fixed position, so that list must hold at
    ''' least 97 images for index 96 to exist; a shorter list throws and the error goes to
    ''' Trata_Erros.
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
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 is new entry, 3 is edit and 4 is browse; any other value changes nothing but the
    ''' status text. When the user lacks all three rights, Comando is ignored and the form is forced
    ''' read-only with every editing button disabled.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        ' Without insert rights a new entry is shown with fields passed to
                        ' Habilita_Campo as 2 and Save disabled. Delete is enabled together with
                        ' Save because, for an unsaved record, Excluir asks whether to discard the
                        ' entry.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Reset here so the next browse does not compare a new record against the
                        ' one shown earlier.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        If Me.txt_NrDeclaracao.Enabled = True Then
                            Me.txt_NrDeclaracao.Focus()
                        End If

                        ' Blank money boxes become formatted zeros, and the header copy puts the
                        ' parent's note code into ed_Nota, which Gravar writes as CD_NOTA and uses
                        ' to pick the next item number.
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar
                        ' Without change rights nothing happens, so the buttons keep the state
                        ' they had in browse mode.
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

                    ' Browse mode: fields are passed as 2, Save, Delete and Cancel are off, and
                    ' New and Edit follow the insert and change rights.
                    Case 4 'Pesquisar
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
                        frm_Principal.ErrorProvider.Clear()
                        ' Whatever is on screen now becomes the new previous snapshot. The change
                        ' history is written only when an earlier snapshot exists, e.g. when
                        ' moving from one displayed item to another or after saving an edit.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()

    End Sub
    ''' <summary>
    ''' Checks the button state because the edit key reaches this method through KeyDown even when
    ''' the button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = False Then : Exit Sub : End If

            Call Controla_Botoes(3)
            If Me.txt_NrDeclaracao.Enabled = True Then
                Me.txt_NrDeclaracao.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric lbl_ID means the record exists in the table, so edits are discarded by reloading
    ''' it through Localizar using the item number on screen; otherwise the form is cleared and a
    ''' fresh entry starts.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is deleted after confirmation and the remaining items are renumbered; an
    ''' unsaved one is only discarded after confirmation. Both paths then reload the grid and call
    ''' Novo(2), which closes the edit recordset so the next save inserts.
    ''' </summary>
    Private Sub Excluir()
        Try
            Dim SQL As String

            ' Guards against the delete key reaching this method while the button is disabled.
            If Me.btn_Excluir.Enabled = False Then : Exit Sub : End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Declaração : " & Me.txt_NrDeclaracao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If


                Call Loading_Inicia(False)

                ' The row is picked by note and item, not by CD_ID. For note 15, item 3 the filter
                ' reads (CD_NOTA = 15) AND (CD_ITEM = 3); Val turns blank text into 0.
                SQL = "(CD_NOTA = " & CLng(Val(Me.ed_Nota.Text)) & ") AND (CD_ITEM = " & CLng(Val(Me.ed_Item.Text)) & ")"
                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO", SQL)

                ' Moves the remembered row up one so the grid reload highlights the row above the
                ' one removed.
                Linha_Atual = Linha_Atual - 1
                ' Runs before the grid reload so the grid already shows the closed-up numbering.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If


            Call Carrega_Grid_Itens()
            Call Novo(2)
            If Me.txt_NrDeclaracao.Enabled = True Then
                Me.txt_NrDeclaracao.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the entry: validates, inserts or updates the row through TbSolicitacaoItens, then
    ''' reloads it and the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim SQL As String

            If Me.btn_Salvar.Enabled = False Then : Exit Sub : End If

            ' Tab moves focus off the current field so its LostFocus formatting and Validating
            ' checks run, with the DoEvents below, before the values are read.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()


            ' The declaration number is the only field checked here; errors already set by field
            ' validation, such as an unknown currency code, also stop the save at the next check.
            If Trim(Me.txt_NrDeclaracao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrDeclaracao, "Número da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbSolicitacaoItens

                ' When closed, as after Novo(2) or on first use, the table is opened filtered on
                ' CD_NOTA = 0 so that AddNew has its columns to fill.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO WHERE (CD_NOTA = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty
                End If

                ' No numeric lbl_ID means an insert. Author, creation time and the next item
                ' number for this note are set only then, and the item number is also shown in
                ' ed_Item so Localizar can find the row afterwards.
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)

                    Me.ed_Item.Text = CStr(Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO", "CD_NOTA = " & CLng(Val(Me.ed_Nota.Text))))

                End If

                ' On an update these come from the loaded record, so note and item stay the same.
                .Fields("CD_NOTA").Value = Me.ed_Nota.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                If Trim(Me.txt_NrDeclaracao.Text) <> "" Then
                    .Fields("NR_DECLARACAO").Value = Me.txt_NrDeclaracao.Text
                Else
                    .Fields("NR_DECLARACAO").Value = DBNull.Value
                End If

                If Trim(Me.txt_NrFatura.Text) <> "" Then
                    .Fields("NR_FATURA").Value = Me.txt_NrFatura.Text
                Else
                    .Fields("NR_FATURA").Value = DBNull.Value
                End If


                ' Each value goes through CDbl and back to text, then commas become dots. With a
                ' culture that uses a comma for decimals, "1.234,50" becomes 1234.5, then
                ' "1234,5", then "1234.5".
                .Fields("VL_FRETE").Value = Replace(CDbl(Me.txt_VlFrete_NF.Text), ",", ".")
                .Fields("VL_SEGURO").Value = Replace(CDbl(Me.txt_VlSeguro.Text), ",", ".")
                .Fields("VL_MERCADORIAS").Value = Replace(CDbl(Me.txt_VlMercadorias.Text), ",", ".")

                ' A non-numeric or blank currency code is stored as NULL, which matches txt_Moeda
                ' Validating letting a blank code pass.
                If IsNumeric(Me.txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = Me.txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If

                .Fields("VL_COTACAO_MOEDA").Value = Replace(CDbl(Me.txt_VlCotacaoDia.Text), ",", ".")

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' If Update throws, the Catch below cancels the pending change before reporting.
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row the identity just generated is put in lbl_ID, so Cancelar, Excluir and
            ' the change history treat it as saved from now on.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Me.lbl_ID.Text = CStr(Busca_Identity("TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO"))

                ' Both branches reload the row by item number so the screen shows the stored
                ' values and the view's descriptions and logins.
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()
            Call Formata_Campos()
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancels the pending AddNew or edit only when the recordset is open and on a record,
            ' so a failed save does not leave changes waiting in the buffer for the next Update.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one item of the parent note. The shared Codigo_Pesquisado holds the item number; 0
    ''' means nothing to find. The note comes from frm_Outras_Notas.lbl_Cod rather than ed_Nota.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then : Exit Sub : End If
            ' Type_Cast runs first, so a control whose column is null below keeps whatever
            ' Type_Cast leaves in it.
            Call Type_Cast(Me)

            With dalroLor.frm_Principal
                .st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()
            End With

            Call Loading_Inicia(False)

            With TbSolicitacaoItens

                If .State = 1 Then : .Close() : End If

                Dim SQL As String = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO " &
                    "WHERE (CD_NOTA = " & dalroLor.frm_Outras_Notas.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Cleared right after use so a later call does not reload the same item by
                ' accident.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' With no match the form goes to browse state and the loading indicator is ended
                ' here, since the normal path ends it through Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_ID").Value) Then
                    Me.lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    Me.ed_Item.Text = CStr(.Fields("CD_ITEM").Value)
                End If

                If Not IsDBNull(.Fields("NR_DECLARACAO").Value) Then
                    Me.txt_NrDeclaracao.Text = CStr(.Fields("NR_DECLARACAO").Value)
                End If

                If Not IsDBNull(.Fields("NR_FATURA").Value) Then
                    Me.txt_NrFatura.Text = CStr(.Fields("NR_FATURA").Value)
                End If


                If IsNumeric(.Fields("VL_FRETE").Value) Then
                    Me.txt_VlFrete_NF.Text = CStr(.Fields("VL_FRETE").Value)
                End If


                If IsNumeric(.Fields("VL_SEGURO").Value) Then
                    Me.txt_VlSeguro.Text = CStr(.Fields("VL_SEGURO").Value)
                End If


                If IsNumeric(.Fields("VL_MERCADORIAS").Value) Then
                    Me.txt_VlMercadorias.Text = CStr(.Fields("VL_MERCADORIAS").Value)
                End If


                ' The currency description comes from the same view row, so code and name are
                ' filled together.
                If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                    Me.txt_Moeda.Text = CStr(.Fields("CD_MOEDA").Value)
                    Me.lbl_Moeda.Text = CStr(.Fields("DS_MOEDA").Value)
                End If


                If IsNumeric(.Fields("VL_COTACAO_MOEDA").Value) Then
                    Me.txt_VlCotacaoDia.Text = CStr(.Fields("VL_COTACAO_MOEDA").Value)
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    Me.lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    Me.lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()


                'Descrição referente aos Códigos 
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    Me.lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    Me.lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                End If
            End With

            ' Header and grid are refreshed before Controla_Botoes(4), which takes the snapshot of
            ' the now complete screen for the change history.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            'Habilita/desabilita campos
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares a blank entry. Comando 0 comes from the user or Load and may offer to save first;
    ''' Comando 2 comes from Excluir and also closes the edit recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' No new entry is allowed while the parent note's ed_Status is 2 or 99; Shown loads
            ' item 1 in that case instead. Non-numeric status text makes CDbl throw, which ends in
            ' Trata_Erros.
            If CDbl(dalroLor.frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(dalroLor.frm_Outras_Notas.ed_Status.Text) = 99 Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' Edit disabled means the form is in entry or edit mode, so unsaved data may be on
                ' screen and the user is asked whether to save it first.
                If Me.btn_Novo.Enabled = False Then : Exit Sub : End If

                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Closing the recordset makes Gravar open the empty table query and insert instead of
            ' updating the last loaded row.
            If Comando = 2 Then
                With TbSolicitacaoItens
                    If .State = 1 Then : .Close() : End If
                End With
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies note code, entity, issue date and user from the parent form. An issue date that does
    ''' not parse falls back to Busca_DataHora_Servidor(1); a valid one is shown as dd/MM/yyyy.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Nota.Text = dalroLor.frm_Outras_Notas.lbl_Cod.Text
            Me.lbl_Entidade.Text = dalroLor.frm_Outras_Notas.lbl_Entidade.Text

            If IsDate(dalroLor.frm_Outras_Notas.txt_DtEmissao.Text) Then
                Me.ed_DtEmissao.Text = Format(CDate(dalroLor.frm_Outras_Notas.txt_DtEmissao.Text), "dd/MM/yyyy")
            Else
                Me.ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            Me.ed_Usuario.Text = dalroLor.frm_Outras_Notas.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turns blank money boxes into 0 and reformats all four with thousands grouping. In a
    ''' comma-decimal culture, 1234.5 shows as "1.234,50" and a rate of 5.1 as "5,1000". CDbl throws
    ''' on non-numeric text, so the KeyPress filters on these boxes keep this from failing.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            If Trim(Me.txt_VlCotacaoDia.Text) = "" Then
                ' The Integer 0 is turned into the text "0" so the CDbl below has a number to
                ' parse.
                Me.txt_VlCotacaoDia.Text = 0
            End If

            If Trim(Me.txt_VlFrete_NF.Text) = "" Then
                Me.txt_VlFrete_NF.Text = 0
            End If

            If Trim(Me.txt_VlMercadorias.Text) = "" Then
                Me.txt_VlMercadorias.Text = 0
            End If

            If Trim(Me.txt_VlSeguro.Text) = "" Then
                Me.txt_VlSeguro.Text = 0
            End If

            Me.txt_VlCotacaoDia.Text = Format(CDbl(Me.txt_VlCotacaoDia.Text), "#,####0.0000")
            Me.txt_VlFrete_NF.Text = Format(CDbl(Me.txt_VlFrete_NF.Text), "#,##0.00")
            Me.txt_VlMercadorias.Text = Format(CDbl(Me.txt_VlMercadorias.Text), "#,##0.00")
            Me.txt_VlSeguro.Text = Format(CDbl(Me.txt_VlSeguro.Text), "#,##0.00")


            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lists every item of the note in CD_ITEM order from the view, binds it to the grid through a
    ''' BindingSource, and reselects the remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DS As New DataSet
            Dim BS As New BindingSource
            Dim SQL As String = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO WHERE (CD_NOTA = " & CLng(Val(Me.ed_Nota.Text)) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            'Executando a consulta
            Call Set_Data_Pesquisa(SQL, DS, "SEL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO", 0)

            'COnfigura BindingSource
            BS.DataSource = DS
            BS.DataMember = DS.Tables("SEL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO").TableName

            Me.dgv_Detalhamento.DataSource = BS


            If Me.dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' Binding leaves row 0 selected, so it is cleared before the remembered row is
                ' selected; Linha_Atual 0 or below leaves the default.
                If Linha_Atual > 0 Then
                    Me.dgv_Detalhamento.Rows(0).Selected = False
                    Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

            End If

            Call Loading_Fim(False)

            SQL = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the note's items 1, 2, 3… in their current order to close the gap left by a
    ''' delete. Items 1, 2, 4 become 1, 2, 3 with 4 updated to 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TB As ADODB.Recordset = New ADODB.RecordsetClass
            With TB

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Read through a client-side cursor, so the loop walks a copy taken before any
                ' UPDATE and is not disturbed by the renumbering.
                Dim SQL As String = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO WHERE (CD_NOTA = " & CLng(Val(Me.ed_Nota.Text)) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TB, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim x_Item As Integer
                    x_Item = 1

                    .MoveFirst()
                    Do While Not .EOF
                        ' Each new number is never larger than the old one and earlier rows have
                        ' already moved down, so the old number matches only the row being visited
                        ' as long as item numbers in the note are unique.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO SET CD_ITEM = " & x_Item & " WHERE (CD_NOTA = " & CLng(Val(Me.ed_Nota.Text)) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        x_Item = x_Item + 1
                        .MoveNext()
                    Loop
                End If

                .Close()
                TB = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centers the first header and stops column auto-generation. The grid must already have a
    ''' column here, and Shown calls this before the first binding so the view's extra columns are
    ''' not added.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    'Eventos relacionados ao Formulário

    Private Sub frm_Outras_Notas_Informacao_Importacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closes each recordset that is still open and drops the references before handing the
        ' form to Libera_Form.
        Try
            ' Fecha a conexao
            With TbSolicitacaoItens
                If .State = 1 Then : .Close() : End If
                TbSolicitacaoItens = Nothing
            End With

            With TbSolicitacao_Total
                If .State = 1 Then : .Close() : End If
                TbSolicitacao_Total = Nothing
            End With

            With TbPermissoes
                If .State = 1 Then : .Close() : End If
                TbPermissoes = Nothing
            End With

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches the configurable action keys, ignored when Shift is held. The toolbar buttons
    ''' send these same keys, so mouse and keyboard take one path. Handled stays False so the key is
    ''' also passed on.
    ''' </summary>
    Private Sub frm_Outras_Notas_Informacao_Importacao_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And (Not e.Shift) Then
                e.Handled = False
                ' Focus moves to the declaration box before Novo so, once the entry is reset,
                ' typing starts in the first field.
                If Me.txt_NrDeclaracao.Enabled = True Then
                    Me.txt_NrDeclaracao.Focus()
                End If
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And (Not e.Shift) Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And (Not e.Shift) Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And (Not e.Shift) Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And (Not e.Shift) Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And (Not e.Shift) Then
                e.Handled = False
                If Me.txt_NrDeclaracao.Enabled = True Then
                    Me.txt_NrDeclaracao.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And (Not e.Shift) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO", "SEL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO")
            ElseIf e.KeyCode = Cd_Sair And (Not e.Shift) Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Outras_Notas_Informacao_Importacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Passes every key press to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When opened from a search with an item code, only that item is loaded and the rest,
    ''' including header alignment, is skipped. Otherwise the header and grid are filled, and for a
    ''' note with status 2 or 99, where Novo refuses, item 1 is shown.
    ''' </summary>
    Private Sub frm_Outras_Notas_Informacao_Importacao_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()


            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()


            If CDbl(dalroLor.frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(dalroLor.frm_Outras_Notas.ed_Status.Text) = 99 Then
                Codigo_Pesquisado = 1
                Call Localizar()
            End If

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions are read first because Novo(0) at the end calls Controla_Botoes, which reads
    ''' TbPermissoes.
    ''' </summary>
    Private Sub frm_Outras_Notas_Informacao_Importacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'Necessário para uso de Updates e inserts
            With TbSolicitacaoItens
                ' Set here because Gravar and Localizar call Open with no connection argument and
                ' rely on ActiveConnection.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Applies only to users with change rights. A disabled Edit button means entry or edit mode,
    ''' so the user may save, discard or stay. After the prompt, closing is still blocked while the
    ''' ErrorProvider reports errors, e.g. when Gravar stopped on validation.
    ''' </summary>
    Private Sub frm_Outras_Notas_Informacao_Importacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel : e.Cancel = True : Exit Sub
                        Case vbYes : Call Gravar(0)

                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, a discarded form is disposed at
                            ' once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Controles da Barra de Menus
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        ' Sends the key configured for the action, wrapped in braces as SendKeys expects, so the
        ' click runs the same KeyDown branch as the shortcut.
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Eventos relacionados aos Controles do Formulário

    Private Sub txt_NrDeclaracao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrDeclaracao.GotFocus
        ' ComFocus gets the form, the box, the hint text and 0; LostFocus passes the box to
        ' SemFocus with 1.
        Call ComFocus(Me, Me.txt_NrDeclaracao, "Número da Declaração.", 0)
    End Sub
    Private Sub txt_NrDeclaracao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrDeclaracao.LostFocus
        Call SemFocus(Me, Me.txt_NrDeclaracao, 1)
    End Sub
    Private Sub txt_NrDeclaracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress
        ' Each typed character goes through Letras with True before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' These handlers serve txt_NrFatura despite their names.
    ''' </summary>
    Private Sub txt_NrRegistro_Exportacao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrFatura.GotFocus
        Call ComFocus(Me, Me.txt_NrFatura, "Número Registro de Exportação.", 0)
    End Sub
    Private Sub txt_NrRegistro_Exportacao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrFatura.LostFocus
        Call SemFocus(Me, Me.txt_NrFatura, 1)
    End Sub
    Private Sub txt_NrRegistro_Exportacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrFatura.KeyPress
        e.KeyChar = Letras(e.KeyChar, True) 'Letras e Simbolos
    End Sub
    ''' <summary>
    ''' Loads the clicked row by its CD_ITEM and remembers its index so the grid reload keeps it
    ''' highlighted.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If Me.dgv_Detalhamento.RowCount <= 0 Then : Exit Sub : End If
            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value

            Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index

            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Available only for a saved record; frm_Nome holds this form's name for the change-log search
    ''' that opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(Me.lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub
    Private Sub txt_NrDeclaracao_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDeclaracao.Validating
        Try

            ' Text equal to the shared txt_DescCampo value skips validation.
            If Me.txt_NrDeclaracao.Text = txt_DescCampo Then : Exit Sub : End If

            If Trim(Me.txt_NrDeclaracao.Text) = "" Then
                ' A blank value sets the error; any other value clears it by setting an empty
                ' message.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrDeclaracao, "Número da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrDeclaracao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_VlFrete_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, Me.txt_VlFrete_NF, "Valor do Frete.", 0)
    End Sub
    Private Sub txt_VlFrete_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' NumerosD gets the key code and the active control's current text and returns the
        ' character to keep.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFrete_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, Me.txt_VlFrete_NF, 1)
        ' Reformats all money boxes, not only this one, each time one loses focus.
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlSeguro_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.GotFocus
        Call ComFocus(Me, Me.txt_VlSeguro, "Valor do Seguro.", 0)
    End Sub
    Private Sub txt_VlSeguro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSeguro.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlSeguro_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.LostFocus
        Call SemFocus(Me, Me.txt_VlSeguro, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlMercadorias_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMercadorias.GotFocus
        Call ComFocus(Me, Me.txt_VlMercadorias, "Valor das Mercadorias.", 0)
    End Sub
    Private Sub txt_VlMercadorias_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMercadorias.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlMercadorias_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMercadorias.LostFocus
        Call SemFocus(Me, Me.txt_VlMercadorias, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlCotacaoDia_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacaoDia.GotFocus
        Call ComFocus(Me, Me.txt_VlCotacaoDia, "Valor da Cotação do Dia.", 0)
    End Sub
    Private Sub txt_VlCotacaoDia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacaoDia.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCotacaoDia_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacaoDia.LostFocus
        Call SemFocus(Me, Me.txt_VlCotacaoDia, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, Me.txt_Moeda, "Código da Moeda.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, Me.txt_Moeda, 1)
        Call Formata_Campos()
    End Sub
    ''' <summary>
    ''' The configured search key opens the currency search, the same as the button.
    ''' </summary>
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then : Call btn_Moeda_Click(sender, e) : Exit Sub : End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' Numbers receives only the key code, unlike the money boxes, which also pass their text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A numeric code is looked up in SEL_FINANCEIRO_MOEDAS; no match marks the error and cancels
    ''' validation, so focus stays in the box. A blank or non-numeric code clears the description
    ''' and the error and passes, and Gravar later stores NULL for it.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        'Descrição referente aos Códigos 
        Try

            If Me.txt_Moeda.Text = txt_DescCampo Then : Exit Sub : End If

            If IsNumeric(Me.txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim TB As ADODB.Recordset = New ADODB.RecordsetClass
                With TB

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim SQL As String = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & CLng(Val(Me.txt_Moeda.Text))
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TB, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        Me.lbl_Moeda.Text = CStr(TB.Fields("DS_MOEDA").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    TB = Nothing
                End With
            Else
                Me.lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome gets this form's name plus "_Moeda", which sets this search apart from the
    ''' change-log search that uses the bare name.
    ''' </summary>
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCotacaoDia_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlCotacaoDia.KeyDown

        ' Enter in the last value box formats the fields and offers to save, so an entry can be
        ' finished without the toolbar.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            Call Formata_Campos()

            If MsgBox("Confirma Gravar Informações de Importação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If

        End If

    End Sub

End Class
