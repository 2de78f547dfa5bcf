' Maintains the supplier links of one material. Each row ties the material open on frm_Materiais
' to a supplier code, the supplier's own product code and name, an optional conversion unit and an
' optional stock nature (CME), keyed by an item number within the material. Load reads the user's
' rights into TbPermissoes and calls Novo(0). Shown then fills the header and grid, or goes
' straight to Localizar when another screen passed a code. Every toolbar button only sends its
' shortcut key, so all actions run through the KeyDown handler into Novo, Gravar, Alterar,
' Excluir, Cancelar or Relatorio. Gravar writes through TbMateriais_FornecedorItens and then calls
' Localizar, which reloads the row and calls Controla_Botoes(4) to return to browse mode.
Imports ADODB
Imports System.Windows.Forms

Public Class frm_Materiais_Fornecedor
    ''' <summary>
    ''' Holds the row on screen. Localizar opens it on one item of the material with a pessimistic
    ''' lock. Gravar writes through it, first opening it on a CD_MATERIAL = 0 selection when it is
    ''' closed so that AddNew has an open recordset. Novo(2) closes it, so the next save adds a row
    ''' instead of changing the last one.
    ''' </summary>
    Private TbMateriais_FornecedorItens As New ADODB.Recordset
    ''' <summary>
    ''' Gets its connection and client cursor in Load and is closed and released in FormClosed along
    ''' with the other two recordsets.
    ''' </summary>
    Private TbMateriais_Fornecedor_Total As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags
    ''' are read by Controla_Botoes, Relatorio and FormClosing, so it must be open on a row before
    ''' any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset


    ''' <summary>
    ''' Grid row index taken from the double-clicked row, so that Carrega_Grid_Itens can select the
    ''' same row again after a reload. Excluir moves it back by one after a deletion.
    ''' </summary>
    Private Linha_Atual As Integer

    ''' <summary>
    ''' Snapshots of the screen values taken by Carrega_Vetor_Dados_Tela in Controla_Botoes(4).
    ''' Passing the earlier and the current snapshot to Grava_Vetor_Dados_Tela records what the user
    ''' changed. Controla_Botoes(1) resets both to a single element, and the Length &gt; 1 test
    ''' treats that state as "no earlier snapshot yet".
    ''' </summary>
    Private Vetor_Dados_Atual(0 To 0) As String
    Private Vetor_Dados_Anterior(0 To 0) As String


    ''' <summary>
    ''' Reads the permission row for this form and the current user into TbPermissoes. When the user
    ''' has none of the include, delete or alter rights, it appends " - SOMENTE LEITURA" to the
    ''' window caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents processes pending messages so the status text repaints before the database
            ' call blocks the UI thread. The same pattern comes before each query in this form.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim strSQL As String
                ' The row is matched on Me.Name, so the form's Name property decides which
                ' permission row applies.
                strSQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, strSQL)

                strSQL = String.Empty

                ' Only the current record's flags are read, so a permission row must exist for
                ' this form and user. Reading fields on an empty recordset raises an error, which
                ' the Catch below reports.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - " & "SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Icons are taken by fixed position from the shared list on frm_Principal; index 3 is
            ' skipped, and the history button uses index 96. Reordering that list changes the
            ' icons shown here.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0) 'Novo
            btn_Editar.Image = frm_Principal.img_Menus.Images(1) 'Editar
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2) 'Excluir
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4) 'Imprimir
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5) 'Salvar
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6) 'Cancelar
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7) 'Ajuda
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9) 'Sair

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96) 'Histórico de Alterações
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the toolbar and field state. Comando 1 is new-record mode, 3 is edit mode and 4 is
    ''' browse mode after a search; any other value changes only the status text. Elsewhere in the
    ''' form, btn_Editar.Enabled = False is read as "the screen holds unsaved work", so the states
    ''' set here also drive the save prompts in Novo, Relatorio and FormClosing.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three write rights gets locked fields (Habilita_Campo mode
            ' 2) and no write buttons, whatever Comando was passed.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    'Novo
                    Case 1
                        ' In new mode Salvar and Excluir follow the include right. Excluir here
                        ' acts as "abandon this entry", because Excluir asks "Cancelar Cadastro?"
                        ' when lbl_ID is not numeric.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element makes the next browse take a
                        ' fresh baseline, instead of logging the new record as a change to the
                        ' previous one.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Fornecedor.Enabled = True Then txt_Fornecedor.Focus()


                        ' The item number is filled in by Busca_MaxItem over CD_ITEM, filtered by
                        ' the material code on frm_Materiais, so that field must hold a numeric
                        ' code before new mode is entered.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & frm_Materiais.txt_Codigo.Text)

                        frm_Principal.ErrorProvider.Clear()

                        'Editar
                    Case 3
                        ' Without the alter right this branch does nothing, and the buttons stay
                        ' as browse mode left them.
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

                        'Pesquisar - Voltar
                    Case 4
                        ' Browse mode locks the fields. Novo and Editar follow their rights, and
                        ' Salvar, Excluir and Cancelar are switched off.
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

                        '----------------------------------------------------------------------------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Logs only when the earlier snapshot has more than one element. After
                        ' Controla_Botoes(1) it has one, so the first browse after a new record
                        ' only stores the baseline; later browses pass the old and new values,
                        ' keyed by lbl_ID, to Grava_Vetor_Dados_Tela.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_FORNECEDOR", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Assigning an array copies the reference, so Vetor_Dados_Anterior now
                        ' refers to the same array as the current snapshot and becomes the
                        ' baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '----------------------------------------------------------------------------------
                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure there is a saved row before printing. An unsaved new row is saved first; if
    ''' lbl_ID is still not numeric afterwards, because the save was refused or failed, printing
    ''' stops. An existing row in edit mode is saved only if the user agrees. The print settings
    ''' form then opens, and the report is filtered by material code.
    ''' </summary>
    Private Sub Relatorio()
        'Verifica se encontra Registro Antes de Imprimir()...
        Try


            If IsNumeric(lbl_ID.Text) = False Then
                ' Gravar returns early and leaves lbl_ID unchanged when validation fails or the
                ' user declines, which the second IsNumeric test detects.
                Call Gravar(0)

                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is a shared formula string read by Centra_Relatorio. For
            ' material 120 it becomes "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = 120".
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = " & ed_Material.Text
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the button state as its guard, so the shortcut key cannot enter edit mode while Editar
    ''' is disabled, that is without the alter right or while already editing.
    ''' </summary>
    Private Sub Alterar()
        Try
            'Habilita Botões
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            If txt_Fornecedor.Enabled = True Then txt_Fornecedor.Focus()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved row, reloads it from the database by its item number, which discards the edits
    ''' on screen. For an unsaved row, runs Type_Cast and re-enters new mode, which fills in the
    ''' item number again.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Codigo_Pesquisado is a shared variable that Localizar reads and then sets back
                ' to 0, so it must be set right before the call.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Has two meanings. With a saved row it deletes that row after confirmation and renumbers the
    ''' remaining items. With an unsaved row it only confirms abandoning the entry. Both paths then
    ''' reload the grid and call Novo(2), which closes the edit recordset and starts a fresh new
    ''' record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                Select Case MsgBox("Confirma Exclusão do Item : " & lbl_Fornecedor.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                    Case MsgBoxResult.No

                        Exit Sub
                    Case MsgBoxResult.Yes
                        Call Loading_Inicia()

                        ' The row to delete is identified by material plus item number, not by
                        ' CD_ID.
                        Call Deleta_Dados("TBL_MATERIAIS_FORNECEDOR", "(CD_MATERIAL = " & ed_Material.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                        ' Atualiza_Item renumbers the items after the deletion, so the remembered
                        ' grid row moves back by one. Deleting from row 3 leaves Linha_Atual at 2.
                        ' From row 0 it becomes -1, which Carrega_Grid_Itens ignores because it
                        ' only reselects rows above 0.
                        Linha_Atual = Linha_Atual - 1
                        Call Atualiza_Item()

                End Select
            Else
                ' Only No stops here; Yes falls through to the grid reload and new-record reset
                ' below.
                Select Case MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                    Case MsgBoxResult.No

                        Exit Sub
                End Select
            End If

            Call Carrega_Grid_Itens()
            Call Novo(2)
            If txt_Fornecedor.Enabled = True Then txt_Fornecedor.Focus()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form, runs the duplicate checks, then adds or updates the row through
    ''' TbMateriais_FornecedorItens and reloads it with Localizar. A non-numeric lbl_ID means a new
    ''' row. An existing row changes the record that Localizar left open, so that recordset must
    ''' still be positioned on it.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Dim sSQL As String

        Try
            ' With Salvar disabled (outside new or edit mode, or without rights) nothing is saved
            ' and lbl_ID stays as it was, which Relatorio relies on.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending TAB moves focus off the current field. The DoEvents below lets that
            ' keystroke be processed, so the field's Validating handler can update the
            ' ErrorProvider before the checks below read it.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_Fornecedor.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.")
            End If

            If txt_CodProduto.Text.Trim.Equals("") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CodProduto, "Código do Produto no Fornecedor é Obrigatório.")
            End If

            ' Verifica_ErrorProvider sees the errors set just above and those set by the
            ' Validating handlers (unknown supplier, unit or CME). Any flagged field blocks the
            ' save, and focus moves to it.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Verifica CD_MATERIAL já Cadastrado Para Outro ITEM
            If IsNumeric(lbl_ID.Text) = False Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Fornecedor esta Configurado para o Produto."
                System.Windows.Forms.Application.DoEvents()

                ' Applies only to new rows. An existing link between this material and supplier
                ' gives a warning with No as the default answer, but the user may go on and add a
                ' second supplier product code.
                If Busca_Count("TBL_MATERIAIS_FORNECEDOR", $"CD_MATERIAL = {ed_Material.Text} AND CD_FORNECEDOR = {txt_Fornecedor.Text}") > 0 Then
                    If MsgBox("Fornecedor já Configurado para o Produto Atual. Deseja Cadastrar novo código do Produto?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            sSQL = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando Código do Produto já Existe para o Fornecedor."
            System.Windows.Forms.Application.DoEvents()

            Dim CodigoProduto As String = String.Empty
            Dim strbSQL As New Text.StringBuilder
            Dim rsCodigoProduto As ADODB.Recordset = New ADODB.Recordset
            ' Finds every row with the same supplier and the same supplier product code, on any
            ' material. The CME join supplies each row's company, with COALESCE turning a missing
            ' CME into company 0.
            strbSQL.Append("SELECT MATERIAIS_FORNECEDOR.CD_MATERIAL, ")
            strbSQL.Append("       MATERIAIS.DS_MATERIAL, ")
            strbSQL.Append(vbTab & "   COALESCE(CME.CD_EMPRESA, 0) AS CD_EMPRESA ")
            strbSQL.Append("  FROM TBL_MATERIAIS_FORNECEDOR MATERIAIS_FORNECEDOR ")
            strbSQL.Append(" INNER JOIN TBL_MATERIAIS MATERIAIS ")
            strbSQL.Append("    ON MATERIAIS.CD_MATERIAL = MATERIAIS_FORNECEDOR.CD_MATERIAL ")
            'Natureza da Operação
            strbSQL.Append("  LEFT JOIN TBL_CME CME ")
            strbSQL.Append("    ON CME.CD_CME = MATERIAIS_FORNECEDOR.CD_CME ")
            strbSQL.Append($"WHERE MATERIAIS_FORNECEDOR.CD_FORNECEDOR = {txt_Fornecedor.Text} ")
            ' Single quotes are doubled to keep the text a valid SQL literal: O'NEIL becomes
            ' 'O''NEIL'.
            strbSQL.Append($"  AND MATERIAIS_FORNECEDOR.CD_MATERIAL_FORNECEDOR = '{txt_CodProduto.Text.Replace("'", "''")}' ")
            If IsNumeric(lbl_ID.Text) = True Then
                ' When editing, the row itself is excluded so it does not count as its own
                ' duplicate.
                strbSQL.Append($" AND MATERIAIS_FORNECEDOR.CD_ID <> {lbl_ID.Text}")
            End If

            With rsCodigoProduto
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is adUseClient, which gives a usable RecordCount for the test
                ' below.
                .CursorLocation = 3

                Try
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsCodigoProduto, strbSQL.ToString)

                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            ' A match on the same material stops the save only when its company
                            ' equals the company of the CME typed on screen. Example: supplier 45
                            ' with code A1 is already on material 10 with a CME of company 2.
                            ' Saving material 10 with another company-2 CME is refused, while a
                            ' company-3 CME passes. A missing CME on the stored row counts as
                            ' company 0, so it matches whenever the screen lookup also gives 0.
                            If .Fields("CD_MATERIAL").Value = ToLong(ed_Material.Text, 0) Then
                                If retornarValorConsulta(Of Long)($"SELECT CD_EMPRESA FROM TBL_CME WHERE CD_CME = {ToLong(txt_CME_NFE.Text, 0)}", 0L) = .Fields("CD_EMPRESA").Value Then
                                    MsgBox($"Código Informado já foi Configurado para este Produto: {.Fields("CD_MATERIAL").Value} - {.Fields("DS_MATERIAL").Value} ", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If
                            Else
                                ' A match on a different material does not stop the save; only the
                                ' first such message is kept, to be confirmed below.
                                If CodigoProduto.Equals("") Then
                                    CodigoProduto = $"Código Informado já Configurado para o Produto: {.Fields("CD_MATERIAL").Value} - {.Fields("DS_MATERIAL").Value}"
                                End If
                            End If

                            .MoveNext()
                        Loop
                    End If
                Finally
                    ' Finally also runs on the Exit Sub inside the loop, so the lookup recordset
                    ' is closed on every path.
                    If .State = 1 Then .Close()

                    rsCodigoProduto = Nothing
                End Try

            End With

            ' The other-material warning is shown only for new rows. When an existing row is
            ' edited, it is dropped and the save goes ahead.
            If CodigoProduto.Equals("") = False Then
                If IsNumeric(lbl_ID.Text) = False Then
                    Select Case MsgBox($"{CodigoProduto}{vbNewLine}Confirma Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, My.Application.Info.Title)
                        Case MsgBoxResult.No
                            Exit Sub
                    End Select
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia()

            If TbMateriais_FornecedorItens.State = 0 Then
                ' The CD_MATERIAL = 0 filter gives AddNew an open, updatable recordset with the
                ' table's columns. It uses the connection and client cursor set on this recordset
                ' in Load.
                sSQL = "SELECT * FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE (CD_MATERIAL = 0)"
                TbMateriais_FornecedorItens.Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                sSQL = String.Empty
            End If

            ' A new row gets AddNew and its creating user. Otherwise the fields below overwrite
            ' the row Localizar opened, which it read from SEL_MATERIAIS_FORNECEDOR.
            If IsNumeric(lbl_ID.Text) = False Then
                TbMateriais_FornecedorItens.AddNew()
                TbMateriais_FornecedorItens.Fields("CD_USUARIO").Value = Codigo_Usuario
            End If
            TbMateriais_FornecedorItens.Fields("CD_MATERIAL").Value = ed_Material.Text
            TbMateriais_FornecedorItens.Fields("CD_ITEM").Value = ed_Item.Text
            TbMateriais_FornecedorItens.Fields("CD_USUARIOAT").Value = Codigo_Usuario

            TbMateriais_FornecedorItens.Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
            TbMateriais_FornecedorItens.Fields("CD_MATERIAL_FORNECEDOR").Value = txt_CodProduto.Text

            ' The update time comes from the database server through Busca_DataHora_Servidor, not
            ' from the local clock.
            TbMateriais_FornecedorItens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            ' The combo's position is stored as the flag value, and Localizar turns it back into
            ' SelectedIndex. The order of the combo items therefore defines the stored values: the
            ' second item stores 1.
            TbMateriais_FornecedorItens.Fields("X_UTILIZA_CODIGO_PRODUTO").Value = cmbUtilizaCodigoProduto.SelectedIndex

            ' The optional unit and CME are stored as NULL when their boxes hold no number.
            If IsNumeric(txt_Unidade_Conversao.Text) = True Then
                TbMateriais_FornecedorItens.Fields("CD_UNIDADE_CONVERSAO").Value = txt_Unidade_Conversao.Text
            Else
                TbMateriais_FornecedorItens.Fields("CD_UNIDADE_CONVERSAO").Value = DBNull.Value
            End If

            If IsNumeric(txt_CME_NFE.Text) = True Then
                TbMateriais_FornecedorItens.Fields("CD_CME").Value = txt_CME_NFE.Text
            Else
                TbMateriais_FornecedorItens.Fields("CD_CME").Value = DBNull.Value
            End If

            ' A blank name is not assigned at all, so an update keeps the previous name instead of
            ' clearing it.
            If Not String.IsNullOrWhiteSpace(txtNomeProdutoFornecedor.Text) Then
                TbMateriais_FornecedorItens.Fields("DS_NOME_PRODUTO_FORNECEDOR").Value = txtNomeProdutoFornecedor.Text
            End If

            TbMateriais_FornecedorItens.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' CD_ID is read back after Update. A numeric lbl_ID from then on marks the screen as
            ' holding a saved row.
            If IsNumeric(lbl_ID.Text) = False Then lbl_ID.Text = TbMateriais_FornecedorItens.Fields("CD_ID").Value


            Codigo_Pesquisado = ed_Item.Text


            ' Reloading by item number refreshes the description labels and the grid, and leaves
            ' the form in browse mode, which also logs the change snapshot.
            Call Localizar()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, pending AddNew or field changes are cancelled only when the recordset is
            ' open and positioned on a record, so the next attempt starts without leftover edits.
            If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not TbMateriais_FornecedorItens.BOF AndAlso Not TbMateriais_FornecedorItens.EOF Then TbMateriais_FornecedorItens.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one row of the material open on frm_Materiais, using the item number in
    ''' Codigo_Pesquisado. It fills the fields and description labels, refreshes the header and
    ''' grid, and enters browse mode. A code of 0 means nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Dim sSQL As String

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia()

            sSQL = ""

            With TbMateriais_FornecedorItens
                ' The same recordset object is reused on each search, and ADO refuses to open a
                ' recordset that is already open.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' Reads the SEL_MATERIAIS_FORNECEDOR view because it also returns the user,
                ' supplier, unit and CME descriptions read below.
                sSQL = "SELECT * FROM DBO.SEL_MATERIAIS_FORNECEDOR WHERE (CD_MATERIAL = " & frm_Materiais.txt_Codigo.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Cleared at once, so a later call without a new code returns at the first test
                ' instead of reloading this item.
                Codigo_Pesquisado = 0
                sSQL = String.Empty
                ' When nothing is found, for example an item deleted elsewhere, the form goes to
                ' browse mode and the loading indicator is stopped here. On the normal path
                ' Carrega_Grid_Itens stops it.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim()
                    Exit Sub
                End If

                '-----------------------------------------------------------------------------

                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                ' Each IsNumeric, IsDate or IsDBNull guard skips NULL columns, leaving those
                ' controls as Type_Cast left them.
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value

                If IsNumeric(.Fields("CD_FORNECEDOR").Value) Then txt_Fornecedor.Text = .Fields("CD_FORNECEDOR").Value

                If IsNumeric(.Fields("CD_UNIDADE_CONVERSAO").Value) Then txt_Unidade_Conversao.Text = .Fields("CD_UNIDADE_CONVERSAO").Value

                If IsNumeric(.Fields("CD_CME").Value) Then txt_CME_NFE.Text = .Fields("CD_CME").Value

                '-----------------------------------------------------
                If Not IsDBNull(.Fields("CD_MATERIAL_FORNECEDOR").Value) Then txt_CodProduto.Text = .Fields("CD_MATERIAL_FORNECEDOR").Value
                '-----------------------------------------------------
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' This column has no NULL guard, so the flag must be stored as a number; it
                ' becomes the combo position, the reverse of Gravar.
                cmbUtilizaCodigoProduto.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_CODIGO_PRODUTO").Value)

                '-----------------------------------------------------------------------------

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FORNECEDOR").Value) Then lbl_Fornecedor.Text = .Fields("DS_FORNECEDOR").Value
                If Not IsDBNull(.Fields("DS_UNIDADE_CONVERSAO").Value) Then lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE_CONVERSAO").Value
                If Not IsDBNull(.Fields("DS_CME").Value) Then lbl_CME_NFE.Text = .Fields("DS_CME").Value

                If Not IsDBNull(.Fields("DS_NOME_PRODUTO_FORNECEDOR").Value) Then txtNomeProdutoFornecedor.Text = .Fields("DS_NOME_PRODUTO_FORNECEDOR").Value
            End With

            ' Order matters. The header is copied from frm_Materiais, the grid reloads and
            ' reselects Linha_Atual, and only then does Controla_Botoes(4) take the change
            ' snapshot of the filled screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's New action. It is ignored while btn_Novo is disabled, and in the
    ''' unsaved state it offers to save first. Comando 2, used after a deletion, closes the edit
    ''' recordset so Gravar will add to a freshly opened one. Every path then runs Type_Cast and
    ''' enters new mode.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                'Salvar - Novo
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Without this close, the recordset would stay on the deleted or previous row.
            If Comando = 2 Then
                If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbMateriais_FornecedorItens.Close()

            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the material's code, description, creation date and user from the open frm_Materiais,
    ''' so that form must stay open while this one is used.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ed_Material.Text = frm_Materiais.txt_Codigo.Text
            lbl_Material.Text = frm_Materiais.txt_Material.Text

            ' An invalid or empty creation date on frm_Materiais falls back to the server date
            ' from Busca_DataHora_Servidor; a valid one is shown as day/month/year.
            If IsDate(frm_Materiais.lbl_DtCadastro.Text) = True Then
                ed_DtEmissao.Text = Format(CDate(frm_Materiais.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = frm_Materiais.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to every supplier row of the material, sorted by CD_ITEM, with a new
    ''' DataSet and BindingSource on each call. It then selects the remembered row again.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim objDataSet As New DataSet
            Dim objBindingSource As New BindingSource
            Dim strSQL As String

            ' Uses ed_Material, so Carrega_Dados_Cabecalho must have run first, as it does in
            ' Shown and Localizar.
            strSQL = "SELECT * FROM DBO.SEL_MATERIAIS_FORNECEDOR WHERE (CD_MATERIAL = " & ed_Material.Text & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia()
            Call Set_Data_Pesquisa(strSQL, objDataSet, "SEL_MATERIAIS_FORNECEDOR")

            objBindingSource.DataSource = objDataSet
            objBindingSource.DataMember = objDataSet.Tables("SEL_MATERIAIS_FORNECEDOR").TableName
            dgv_Detalhamento.DataSource = objBindingSource

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected before the remembered row is selected, so only one row stays
                ' highlighted. Linha_Atual of 0 or less leaves the grid's own selection alone.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim()

            strSQL = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the material's items to 1..n in CD_ITEM order after a deletion, with one UPDATE
    ''' per row. Items 1, 2, 4 and 5 become 1, 2, 3 and 4: the row with 4 is set to 3, then the row
    ''' with 5 is set to 4.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Rst As New ADODB.Recordset
            Dim sSQL As String

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                sSQL = "SELECT * FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE (CD_MATERIAL = " & ed_Material.Text & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sSQL)
                sSQL = String.Empty
                If .RecordCount > 0 Then
                    Dim Item As Integer = 1
                    .MoveFirst()

                    Do While Not .EOF
                        ' Each WHERE targets an old number that is at least the new one, while
                        ' rows already renumbered hold smaller numbers, so no update hits an
                        ' earlier row. This holds only while CD_ITEM is unique within a material.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FORNECEDOR SET CD_ITEM = " & Item & " WHERE (CD_MATERIAL = " & ed_Material.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Item = Item + 1
                        .MoveNext()
                    Loop
                End If
                .Close()

                Rst = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The columns are looked up by name before any data is bound, so they must be defined on the
    ''' grid itself. Switching off AutoGenerateColumns keeps later bindings from adding the view's
    ''' other columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_UNIDADE_CONVERSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' State 1 is adStateOpen. Each recordset is closed only if it is open, then released, before
    ''' Libera_Form runs.
    ''' </summary>
    Private Sub frm_Materiais_Fornecedor_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()
            TbMateriais_FornecedorItens = Nothing

            If TbMateriais_Fornecedor_Total.State = 1 Then TbMateriais_Fornecedor_Total.Close()
            TbMateriais_Fornecedor_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every action arrives here, both from the keyboard and from the toolbar through SendKeys. The
    ''' same keys with Shift held are ignored. Setting e.Handled to False lets the key also reach
    ''' the focused control.
    ''' </summary>
    Private Sub frm_Materiais_Fornecedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Novo
            If e.KeyCode = Cd_Novo And Not (e.Shift) Then
                e.Handled = False
                If txt_Fornecedor.Enabled = True Then txt_Fornecedor.Focus()
                Call Novo(0)

                'Salvar
            ElseIf e.KeyCode = Cd_Salvar And Not (e.Shift) Then
                e.Handled = False
                Call Gravar(0)

                'Imprimir
            ElseIf e.KeyCode = Cd_Imprimir And Not (e.Shift) Then
                e.Handled = False
                Call Relatorio()

                'Editar
            ElseIf e.KeyCode = Cd_Editar And Not (e.Shift) Then
                e.Handled = False
                Call Alterar()

                'Excluir
            ElseIf e.KeyCode = Cd_Excluir And Not (e.Shift) Then
                e.Handled = False
                Call Excluir()

                'Cancelar
            ElseIf e.KeyCode = Cd_Cancelar And Not (e.Shift) Then
                e.Handled = False
                If txt_Fornecedor.Enabled = True Then txt_Fornecedor.Focus()

                Call Cancelar()

                'Informação de Tabelas
            ElseIf e.KeyCode = Cd_InfoTab And Not (e.Shift) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_FORNECEDOR", "SEL_MATERIAIS_FORNECEDOR")

                'Sair
            ElseIf e.KeyCode = Cd_Sair And Not (e.Shift) Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Materiais_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key typed on the form and is passed the form itself.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Fornecedor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When another screen opens this one with a code, the record is loaded directly.
            ' Localizar loads the header and grid itself, and the maximize below is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Alinha_Header()
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            ' Normal opening: the header and grid are built from the material on frm_Materiais,
            ' and the window is maximized.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Permissions are read before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. The recordsets get their connection and client cursor here, because Gravar and
    ''' Localizar later open them without passing a connection.
    ''' </summary>
    Private Sub frm_Materiais_Fornecedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            'Coloca Cor de Foco nos TextBoxs
            Call Cria_TxtFoco(Me)

            TbMateriais_FornecedorItens.ActiveConnection = ConexaoBd.CnBanco
            TbMateriais_FornecedorItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbMateriais_Fornecedor_Total.ActiveConnection = ConexaoBd.CnBanco
            TbMateriais_Fornecedor_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with the alter right. In the unsaved state the user chooses Yes, No or
    ''' Cancel, with Cancel as the default; Cancel keeps the form open. Afterwards, closing is
    ''' cancelled while any ErrorProvider error remains, so a save refused by validation keeps the
    ''' form open. No clears the errors first, so the form can close.
    ''' </summary>
    Private Sub frm_Materiais_Fornecedor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the main MDI form is closing, the form is disposed directly
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The toolbar buttons only send the text of their shortcut key, so a click runs the
            ' same KeyDown path, with the same guards, as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked row by its CD_ITEM and remembers its grid index, so the row stays selected
    ''' after Localizar reloads the grid.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            'Posiciona aqui e Carrega os dados...
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        Call ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        ' The typed character is replaced by what Numeros returns for its code, so only characters
        ' Numeros lets through reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            ' The search key opens the supplier search, the same as clicking the button next to
            ' the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fornecedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code is looked up among suppliers, with the branch filter from
    ''' Get_Filtro_Entidade_Filial appended. An unknown code is flagged, and e.Cancel keeps focus in
    ''' the field. A found code shows the name and clears the flag. A non-numeric entry clears the
    ''' name and flags the field without cancelling, so the user can leave it but Gravar will
    ''' refuse.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Dim strSQL As String

        Try
            ' Text equal to txt_DescCampo skips validation entirely.
            If txt_Fornecedor.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Fornecedor.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst As New ADODB.Recordset

                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3

                        strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_CIDADE, DS_UF FROM DBO.SEL_FORNECEDORES WHERE CD_ENTIDADE = " & txt_Fornecedor.Text & Get_Filtro_Entidade_Filial(Me)
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, strSQL)
                        strSQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Registro com este Código")

                            e.Cancel = True
                        Else
                            lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "")
                        End If
                        .Close()

                        Rst = Nothing
                    End With
                Else
                    lbl_Fornecedor.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.")
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Fornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click
        Try
            ' frm_Nome is set before the shared search form opens, and that form reads it. The
            ' _Detalhamento suffix sets this lookup apart from the unit lookup (_Unidade) and the
            ' CME lookup (plain form name).
            frm_Nome = Me.Name & "_Detalhamento"

            frm_PesqEntidades.Text = "Pesquisa Fornecedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves two boxes, and sender selects the hint text shown.
    ''' </summary>
    Private Sub txt_CodProduto_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto.GotFocus, txtNomeProdutoFornecedor.GotFocus
        If sender Is txtNomeProdutoFornecedor Then
            Call ComFocus(Me, txtNomeProdutoFornecedor, "Nome do Produto no Fornecedor.", 0)
        Else
            Call ComFocus(Me, txt_CodProduto, "Código do Material no Fornecedor.", 0)
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles only txtNomeProdutoFornecedor. Enter there asks to save, with
    ''' No as the default answer.
    ''' </summary>
    Private Sub txt_CodProduto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNomeProdutoFornecedor.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_CodProduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodProduto.KeyPress, txtNomeProdutoFornecedor.KeyPress
        ' Both product boxes pass each typed character through Letras, with False as its second
        ' argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Instead of calling SemFocus, this restores the white background and the ButtonFace border
    ''' directly.
    ''' </summary>
    Private Sub txt_CodProduto_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto.LostFocus, txtNomeProdutoFornecedor.LostFocus
        If sender Is txtNomeProdutoFornecedor Then
            txtNomeProdutoFornecedor.BackColor = Color.White
            Call Cor_Borda(Me, txtNomeProdutoFornecedor, SystemColors.ButtonFace)
        Else
            txt_CodProduto.BackColor = Color.White
            Call Cor_Borda(Me, txt_CodProduto, SystemColors.ButtonFace)
        End If
    End Sub

    Private Sub txt_CodProduto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodProduto.Validating
        If Trim(txt_CodProduto.Text = "") Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CodProduto, "Código do Produto no Fornecedor.")

        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CodProduto, "")
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history can only be shown for a saved row.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txt_Unidade_Conversao_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.GotFocus
        Call ComFocus(Me, txt_Unidade_Conversao, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Unidade_Conversao_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.LostFocus
        Call SemFocus(Me, txt_Unidade_Conversao, 1)
    End Sub

    Private Sub txt_Unidade_Conversao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_Conversao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Unidade_Conversao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Unidade_Conversao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_Conversao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same pattern as the supplier check, but the material's own base unit from frm_Materiais is
    ''' excluded. If the base unit is 1, typing 1 here is reported as not found. The unit is
    ''' optional, so a non-numeric entry clears the label without any error.
    ''' </summary>
    Private Sub txt_Unidade_Conversao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade_Conversao.Validating
        Dim strSQL As String

        Try
            If txt_Unidade_Conversao.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Unidade_Conversao.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst As New ADODB.Recordset

                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3

                        strSQL = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & txt_Unidade_Conversao.Text & ") AND (CD_UNIDADE <> " & frm_Materiais.txt_Unidade.Text & ")"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, strSQL)
                        strSQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Nenhum Registro com este Código.")

                            e.Cancel = True
                        Else
                            lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "")
                        End If
                        .Close()

                        Rst = Nothing
                    End With
                Else
                    lbl_Unidade_Conversao.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "")
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Unidade_Conversao_Click(sender As Object, e As EventArgs) Handles btn_Unidade_Conversao.Click
        Try
            frm_Nome = Me.Name & "_Unidade"

            ' The _Unidade suffix on frm_Nome tells the shared three-column search which field
            ' this lookup is for.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_CME_NFE_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_NFE.GotFocus
        Call ComFocus(Me, txt_CME_NFE, "Código da Natureza de Estoque Importar NF-e.", 0)
    End Sub

    Private Sub txt_CME_NFE_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_NFE.LostFocus
        Call SemFocus(Me, txt_CME_NFE, 1)
    End Sub

    Private Sub txt_CME_NFE_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_NFE.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_NFE_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_CME_NFE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_NFE.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_NFE_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_NFE.Validating
        Dim strSQL As String

        Try
            If txt_CME_NFE.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_CME_NFE.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst As New ADODB.Recordset

                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3

                        ' Only CMEs with CD_TRANSACAO = 1 and X_ATIVO = 1 are accepted. The field
                        ' is optional, so a non-numeric entry clears the description without
                        ' flagging an error.
                        strSQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_NFE.Text & " AND (CD_TRANSACAO = 1) AND (X_ATIVO = 1)"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, strSQL)
                        strSQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_NFE, "Nenhuma Natureza com este Código.")

                            e.Cancel = True
                        Else
                            lbl_CME_NFE.Text = .Fields("DS_CME").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_NFE, "")
                        End If
                        .Close()

                        Rst = Nothing
                    End With
                Else
                    lbl_CME_NFE.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_NFE, "")
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_CME_NFE_Click(sender As Object, e As EventArgs) Handles btn_CME_NFE.Click
        Try
            ' The CME search is tagged with the plain form name, unlike the suffixed supplier and
            ' unit searches.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqCME, "frm_CME")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
