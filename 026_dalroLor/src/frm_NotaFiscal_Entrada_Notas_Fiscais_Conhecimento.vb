' Maintains the freight-bill items linked to the inbound invoice open in frm_NotaFiscal_Entrada.
' It reads that form's entry code, supplier and status, and writes rows to
' TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO through ADO recordsets on the shared CnBanco
' connection. Toolbar buttons only send shortcut keys, so every action passes through the KeyDown
' handler into Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. Gravar saves and then calls
' Localizar, which reloads the row and ends in Controla_Botoes(4); that step snapshots the screen
' and writes the change log. Load must run first, because Controla_Botoes, Relatorio and
' FormClosing read the permission recordset it fills.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorio
''' <summary>
''' Relies on module-level state shared with other forms: Codigo_Pesquisado carries the item number
''' to load, frm_Nome names the calling form for search and log windows, and Codigo_Usuario stamps
''' saved rows.
''' </summary>
Public Class frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento
    ''' <summary>
    ''' Holds the current item row. Localizar opens it on the view, and Gravar opens it empty for
    ''' inserts when it is closed; Gravar reuses whatever is open, so the open row is the one an
    ''' update changes.
    ''' </summary>
    Private TbNFEntradaItens As Recordset = New Recordset
    ''' <summary>
    ''' Given a connection and client cursor at Load and closed at FormClosed.
    ''' </summary>
    Private TbNFEntrada_Total As Recordset = New Recordset
    ''' <summary>
    ''' Permission row for this form and user; its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags decide
    ''' which buttons Controla_Botoes enables and whether FormClosing asks to save.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Grid row index to reselect after a reload; a double-click sets it and Excluir moves it back
    ''' by one.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Set to 1 or 0 by Carrega_Configuracoes_Empresa from the company's TBL_EMPRESAS flags.
    ''' </summary>
    Private Usa_Controle_por_Lote As Byte
    Private Usa_Controle_Natureza_Estoque As Byte
    Public dadosPesq As New List(Of String)
    ''' <summary>
    ''' These fields are public so another form can fill them before a save; Gravar copies
    ''' codigoFilial through codigoLancamento into the row as they stand.
    ''' </summary>
    Public codigoEntidade As Integer
    Public descricaoEntidade As String
    Public codigoFilial As Integer
    Public codigoEmpresa As Integer
    Public codigoLancamento As Integer
    Public tipoDocumento As String
    ''' <summary>
    ''' Kept as text. Gravar writes VL_DOCUMENTO only when this parses as a number, so the "0" set
    ''' before an invoice search is still written as zero.
    ''' </summary>
    Public Vl_Documento As String = "0"
    ''' <summary>
    ''' Screen snapshots for the change log. Anterior holds the values from the previous load and
    ''' Atual the values just read; a length of 1, left by ReDim to index 0, means no earlier
    ''' snapshot exists.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' Opens the permission view filtered by this form's Name and the logged user, then
            ' appends the read-only marker to the title when include, delete and alter are all
            ' denied.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty
            End With

            'Verifica usuário somente leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Toolbar icons come from the shared image list on frm_Principal, picked by fixed index.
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
            btn_Pesquisa.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field editing and button state for a mode. Mode 1 prepares a blank record, 3 unlocks
    ''' the located record, and 4 shows a stored record and records the change log. A user with none
    ''' of the three permissions gets a locked form whatever the mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Verifica usuário somente leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo mode 2 is the one this method pairs with Save disabled, and mode
                ' 1 the one it pairs with Save enabled.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 '//Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        'Ao criar um novo registro Limpa o Vetor de Dados Anteriores que será utilizado para gravar o Log de Alterações pois considera-se que será inserido um registro do 0 
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' The item number is assigned by Gravar on insert, so a blank record
                        ' starts without one.
                        ed_Item.Text = ""

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_NrDocumento.Enabled = True Then txt_NrDocumento.Focus()

                        ' Header fields are copied again from the invoice form so ed_Entrada is
                        ' current before Gravar writes CD_ENTRADA from it.
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 '//Alterar

                        ' Without alter permission this mode changes nothing, and the form keeps
                        ' its previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Localizar always ends here, so every load of a record passes through the log
                    ' step below.
                    Case 4

                        Habilita_Campo(2, Me)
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

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()
                        'INICIO Historico de Alteração de Registro
                        'Carrega o Vetor com os dados da Tela que não serão armazenados 
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        'Se não é a primeira vez (quando é uma alteração) que está sendo gravado o registro grava o Log de Alterações
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Example: opening item 3 fills Anterior with its screen values. After
                            ' an edit and save, Localizar reaches this mode again, Atual holds the
                            ' new values, and both arrays go to Grava_Vetor_Dados_Tela keyed by
                            ' lbl_ID. Mode 1 resets both arrays to one element, so the first load
                            ' after an insert writes no log.
                            Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If
                        'Após gravar verifica se o Dado Atual se torna o dado Anterior (só fica um dado alterado por vez, para não sobrecarregar a memória do computador guardando tudo, atualiza o dado assim que modificado
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        'FIM Histórico de Alteração de Registro


                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the freight-bill report for the current entry. An unsaved record is saved first, and
    ''' printing stops if that save produces no numeric ID.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(Nothing)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' In editing state (Edit disabled) with alter permission, the user may save
                ' pending changes first; answering No prints the stored data.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            Gravar(Nothing)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter covers every item of the entry, not only the one on screen; Val turns an
            ' empty entry code into 0.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO.CD_ENTRADA} = " & Val(ed_Entrada.Text)

            Centra_Relatorio("rel_NotaFiscal_Entrada_NF_Conhecimento.lay", "DADOS DA NOTA FISCAL DE CONHECIMENTO DE FRETE.", "Relatório de NF Conhecimento de Frete", New Opcoes_Relatorio(True, True), , 0)

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses edits when the parent invoice status is 2 or 99, which the message calls finalized.
    ''' It also refuses when Edit is disabled, since that button reflects the permission and mode
    ''' set by Controla_Botoes.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' ed_Status.Text is compared as a number, so non-numeric text raises an error that
            ' ends in Trata_Erros.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & frm_NotaFiscal_Entrada.txt_Documento.Text & " FINALIZADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_NrDocumento.Enabled = True Then txt_NrDocumento.Focus()

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database by its item number, which discards edits; an
    ''' unsaved record is reset and the form returns to blank new-record mode.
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

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current item and renumbers the rest. For an unsaved record it only asks whether
    ''' to abandon it. Both paths end with a reloaded grid and a fresh blank record.
    ''' </summary>
    Private Sub Excluir()
        Try
            ' The Delete button state carries the permission and mode checks, so the keyboard
            ' shortcut obeys them too.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia()

                Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO", "(CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Keeps the selection on the row above the deleted one. Example: with 3 rows,
                ' deleting index 2 leaves Linha_Atual at 1 and 2 rows remain, so row 1 is
                ' selected. A result of 0 or less selects nothing, because Carrega_Grid_Itens only
                ' selects when Linha_Atual > 0.
                Linha_Atual = Linha_Atual - 1

                ' Renumbering follows the delete so the gap left by the removed CD_ITEM closes
                ' before the grid reloads.
                Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Carrega_Totais_Itens()

            ' Comando 2 closes the item recordset, so the next Gravar opens an empty one instead
            ' of holding the deleted row.
            Novo(2)

            If txt_NrDocumento.Enabled = True Then txt_NrDocumento.Focus()

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then inserts or updates one item row, calls Rateia_Valor_Frete for the parent
    ''' entry and reloads the saved row. lbl_ID decides the path: text that is not numeric means a
    ''' new row.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub
            ' Moving focus with TAB lets the focused field's LostFocus handler run before its
            ' value is read.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the document number is checked here, but marks other handlers left on the
            ' shared ErrorProvider also block the save.
            If Not IsNumeric(txt_NrDocumento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "Número do Documento Fiscal é Obrigatório.")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia()

            With TbNFEntradaItens
                ' The query on CD_ENTRADA = 0 gives an empty updatable set for AddNew. A set
                ' already open from Localizar is kept, so the located row is updated in place.
                If .State = ObjectStateEnum.adStateClosed Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO WHERE (CD_ENTRADA = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' New items take the next number from Busca_MaxItem within the parent entry
                    ' read from frm_NotaFiscal_Entrada.lbl_Cod, the same value
                    ' Carrega_Dados_Cabecalho copies into ed_Entrada.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO", "CD_ENTRADA = " & Val(frm_NotaFiscal_Entrada.lbl_Cod.Text))
                End If

                .Fields("CD_ENTRADA").Value = ed_Entrada.Text
                .Fields("CD_ITEM").Value = ed_Item.Text

                ' CD_USUARIO is set only on insert, while CD_USUARIOAT and DT_ATUALIZACAO are
                ' overwritten on every save.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("NR_DOCUMENTO").Value = txt_NrDocumento.Text

                ' Blank or whitespace-only notes are stored as NULL.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("CD_FILIAL").Value = codigoFilial
                .Fields("CD_EMPRESA").Value = codigoEmpresa
                .Fields("CD_ENTIDADE").Value = codigoEntidade
                .Fields("DS_ENTIDADE").Value = descricaoEntidade
                .Fields("TIPO_DOCUMENTO").Value = tipoDocumento
                .Fields("CD_LANCAMENTO").Value = codigoLancamento
                .Fields("NR_CHAVE_NFE").Value = txtChaveNFe.Text
                If IsNumeric(Vl_Documento) Then
                    ' CDbl parses with the current culture, and the implicit conversion back to
                    ' text uses it too, so a comma separator is swapped for a dot. Example:
                    ' "1234,5" becomes 1234.5, then the text "1234,5", then "1234.5".
                    .Fields("VL_DOCUMENTO").Value = Replace(CDbl(Vl_Documento), ",", ".")
                End If

                .Update()
            End With

            ' Called with the parent entry code only after Update has stored the row.
            Rateia_Valor_Frete(frm_NotaFiscal_Entrada.lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

            If Not IsNumeric(lbl_ID.Text) Then
                ' Busca_Identity supplies the new row's ID, so later saves of this record take the
                ' update path; both branches then reload by item number.
                lbl_ID.Text = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Totais_Itens()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            ' A failed save drops pending field changes on the recordset, so the next attempt
            ' starts from its stored values.
            TbNFEntradaItens.CancelUpdate()
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one item of the current entry by the shared Codigo_Pesquisado, fills the screen, then
    ''' switches to mode 4. Callers must set Codigo_Pesquisado first. The method clears it once the
    ''' query is built, so a repeated call without a new value does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Comparing with Nothing also matches 0 or an empty value, so item 0 is never
            ' searched.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia()

            With TbNFEntradaItens
                ' Reopening replaces any row held from an earlier load or insert and leaves the
                ' recordset on this row for Gravar's update path.
                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Dim C1 As String = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO " & _
                                   "WHERE (CD_ENTRADA = " & Val(frm_NotaFiscal_Entrada.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(C1, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = Nothing
                C1 = String.Empty
                ' With no match, the cleared screen stays and the form goes to view mode.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Exit Sub
                End If

                ' Each field is copied only when it holds a usable value, so NULL columns leave
                ' the control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then txt_NrDocumento.Text = .Fields("NR_DOCUMENTO").Value
                If Not IsDBNull(.Fields("NR_CHAVE_NFE").Value) Then txtChaveNFe.Text = .Fields("NR_CHAVE_NFE").Value

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Refreshes txt_DescCampo from the focused control, whose text may have just changed.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            ' Header and grid are refreshed before Controla_Botoes(4) reads the screen for the
            ' change-log snapshot.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record unless the parent invoice has status 2 or 99. Comando 0, also what
    ''' Novo(Nothing) passes because Nothing converts to 0 for Byte, is the interactive path: it
    ''' exits when New is disabled and offers to save pending edits. Comando 2 comes from Excluir.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()


            If Comando = 0 Then
                If btn_Novo.Enabled = True Then
                    ' New enabled with Edit disabled is the state mode 3 leaves when a located
                    ' record is being edited, so unsaved changes may exist.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            Gravar(Nothing)
                        End If
                    End If
                Else
                    Exit Sub
                End If
            End If

            If Comando = 2 Then
                ' Closing here makes Gravar open a fresh empty recordset for the next insert.
                If TbNFEntradaItens.State = ObjectStateEnum.adStateOpen Then
                    TbNFEntradaItens.Close()
                End If
            End If

            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the parent invoice's entry code, supplier, document, species, entry date and user
    ''' into the header. ed_Entrada set here is the CD_ENTRADA Gravar writes and the filter
    ''' Carrega_Grid_Itens and Atualiza_Item use.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            ed_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
            lbl_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text
            ed_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text
            ed_Especie.Text = frm_NotaFiscal_Entrada.txt_Especie.Text
            ed_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the item grid, then runs field formatting.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Carrega_Grid_Itens()

            Formata_Campos()
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to all items of ed_Entrada, ordered by CD_ITEM, through a new DataSet and
    ''' BindingSource on each call, then restores the selection at Linha_Atual.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim TbItens As New DataSet
            Dim BsI As New BindingSource
            Dim SQL_Sel As String = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO " & _
                                    "WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") " & _
                                    "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia()

            Set_Data_Pesquisa(SQL_Sel, TbItens, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO")

            BsI.DataSource = TbItens
            BsI.DataMember = TbItens.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO").TableName
            dgv_Detalhamento.DataSource = BsI

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected first because binding selects the first row; Linha_Atual is
                ' an index into the rows just loaded.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim()

            SQL_Sel = String.Empty

            st_Status.Text = "Pronto."

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entry's items to 1, 2, 3… in their current CD_ITEM order, closing gaps left by
    ''' deletes.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim TbTempA As Recordset = New Recordset
            Dim SQL As String

            With TbTempA
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTempA, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim I As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF
                        ' Ascending order means each new number is at most the old one. Example:
                        ' items 1 and 3 remain after deleting 2; item 1 is set to 1, then item 3
                        ' to 2.
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO SET CD_ITEM = " & I & " WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        I = I + 1

                        .MoveNext()
                    Loop
                End If

                .Close()

            End With

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Needs a CD_ITEM column on the grid. With AutoGenerateColumns off, later bindings add no
    ''' columns beyond those already defined.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset only when it is open, because ADO raises an error on closing a closed
    ''' one, and then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNFEntradaItens.State = ObjectStateEnum.adStateOpen Then
                TbNFEntradaItens.Close()
            End If
            TbNFEntradaItens = Nothing

            If TbNFEntrada_Total.State = ObjectStateEnum.adStateOpen Then
                TbNFEntrada_Total.Close()
            End If
            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the configured shortcut codes (Cd_Novo and the rest) when Shift is not held; the
    ''' toolbar buttons reach these branches through SendKeys. e.Handled stays False, so the key is
    ''' not marked as consumed.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Nothing converts to Comando 0, the interactive path of Novo.
                Novo(Nothing)
                If txt_NrDocumento.Enabled = True Then txt_NrDocumento.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(Nothing)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_NrDocumento.Enabled = True Then txt_NrDocumento.Focus()
                Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When called from a search with CHAMOU_CADASTRO and a positive Codigo_Pesquisado, loads that
    ''' item and returns at once, skipping header alignment and maximizing; Localizar still loads
    ''' the header and grid itself.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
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
            Carrega_Totais_Itens()

            ' For a finalized invoice, item 1 is loaded so the form opens on stored data; Novo
            ' during Load returned early in this case.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If

            Me.WindowState = FormWindowState.Maximized

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions load first, because Novo at the end reaches Controla_Botoes, which reads
            ' TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Connection and client cursor are set once here; Gravar and Localizar later open
            ' these recordsets with only a SQL string.
            With TbNFEntradaItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbNFEntrada_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Must run before Novo so the lot and stock-nature flags are set.
            Carrega_Configuracoes_Empresa()

            ' Starts in blank new-record mode, or does nothing when the invoice is finalized.
            Novo(Nothing)

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' With alter permission and the form in editing state (Edit disabled), asks whether to save
    ''' before closing. Yes saves; No clears validation marks and disposes the form when the MDI
    ''' parent is closing; Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(Nothing)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Any ErrorProvider mark still present keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured shortcut key, so clicks and keys share the KeyDown
    ''' dispatch and its checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the field hint through ComFocus while the document number has focus.
    ''' </summary>
    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.GotFocus
        ComFocus(Me, txt_NrDocumento, "Número do Documento.")
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' The typed character code passes through NumerosP, and the returned code replaces the
        ' key.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.LostFocus
        ' SemFocus runs when focus leaves, which the TAB sent by Gravar triggers.
        SemFocus(Me, txt_NrDocumento, 1)
    End Sub

    ''' <summary>
    ''' Loads the double-clicked item and remembers its row index so the grid reselects it after the
    ''' reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the flags of the company in the global Codigo_Empresa, not the public codigoEmpresa
    ''' field, and stores each as 1 when True and 0 otherwise.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim TbTempA As New Recordset

            With TbTempA
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT X_USA_CONTROLE_LOTES, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTempA, SQL)
                SQL = String.Empty

                If TbTempA.Fields("X_USA_CONTROLE_LOTES").Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If

                If TbTempA.Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If

                .Close()
            End With

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Complemento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus

        ComFocus(Me, txt_OBS, "Informações Complementares.")

    End Sub

    Private Sub txt_Complemento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus

        SemFocus(Me, txt_OBS, 1)

    End Sub

    ''' <summary>
    ''' Enter in the notes field offers to save the item, with No as the default answer.
    ''' </summary>
    Private Sub txt_Complemento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                Gravar(Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the change-log search only for saved records, with frm_Nome naming this form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub


    ''' <summary>
    ''' Each search button sets frm_Nome to this form's name before opening its search. This one
    ''' also resets Vl_Documento to "0" so a value from an earlier pick is not saved again.
    ''' </summary>
    Private Sub btn_Pesquisar_NFVenda_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_NFVenda.Click
        frm_Nome = Me.Name
        Vl_Documento = "0"
        Centra_Pesquisa(frm_PesqNotas_Faturamento, "frm_Notas_Faturamento")
    End Sub

    Private Sub btn_Pesquisar_NFOutras_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_NFOutras.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqOutras_Notas, "frm_Outras_Notas")
    End Sub

    Private Sub btn_Pesquisar_NF_NFe_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_NF_NFe.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqNotaFiscal_Entrada, "frm_NotaFiscal_Entrada")
    End Sub

    Private Sub txtChaveNFe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtChaveNFe.KeyPress
        ' Filters like the document number field, but through Numeros instead of NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
