' Maintains the import-declaration addition rows that belong to one item of an invoice, reading
' the invoice header and the item from the open forms frm_Outras_Notas and frm_Outras_Notas_Itens.
' Load reads the user's permissions, copies those header values, fills the grid and puts the form
' into new-record mode through Novo(0). Every toolbar button only sends its shortcut key, so all
' actions pass through the KeyDown handler to Novo, Gravar, Alterar, Excluir, Cancelar or
' Relatorio. Gravar and Excluir write through the shared TbImportacao recordset or direct SQL,
' then rerun the tax and total procedures on the parent invoice. Afterwards they reload through
' Localizar, which ends in Controla_Botoes(4) to lock the screen and log changes. The global
' CODIGO_PESQUISADO carries the CD_ITEM to load between these methods, and Linha_Atual carries the
' grid row to reselect.
#Region "Imports"

Imports ADODB
Imports System.ComponentModel

#End Region


Public Class frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao

    ' Habilita_Campo modes: 1 edit, 2 read-only.
    Private Enum TipoCampo As Byte
        tpEditTexto = 1
        tpTexto = 2
    End Enum

#Region "Variaveis Globais"

    ''' <summary>
    ''' Shared cursor on the additions. Load gives it the connection and a client-side cursor.
    ''' Localizar reopens it on the SEL_ view for one row, and Gravar opens it on the table only
    ''' when it is closed. When lbl_ID is numeric, Gravar updates whatever row this recordset is
    ''' positioned on, so it must still hold the row that Localizar loaded.
    ''' </summary>
    Dim TbImportacao As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario on Load, before anything reads it. Its X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR fields decide which buttons Controla_Botoes enables and whether FormClosing
    ''' checks for unsaved edits.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index taken on double click and reduced by one after a delete. Carrega_Grid_Itens
    ''' reselects this row only when it is above zero.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Set once on Load from TBL_TIPO_DOCUMENTOS. When it is true and the invoice's VL_BASE_ICMS
    ''' sum is positive, Gravar and Excluir overwrite the invoice VL_TOTAL with that sum after
    ''' SP_TOTAL_NOTAS_EMITIDAS has run.
    ''' </summary>
    Dim X_Nota_Importacao As Boolean
    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(1) resets both to one element, and
    ''' Controla_Botoes(4) compares them. The first load after a reset only takes a snapshot,
    ''' because the previous array still has length 1. A later save-and-reload then logs the
    ''' differences between the two snapshots.
    ''' </summary>
    Private Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

#End Region

#Region "Metodos Privados"

    ''' <summary>
    ''' Icons come by fixed index from the shared frm_Principal.img_Menus list: 0 to 9 for the
    ''' standard toolbar in button order, and 96 for the history button. Reordering that list
    ''' changes the icons here.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)


        Catch ex As Exception
            ' Every handler in this form reports failures the same way: the exception message plus
            ' the current method name goes to Trata_Erros under this form's name, and the failing
            ' action simply stops.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Sets the screen state. Comando 1 is a fresh new record, 3 is entering edit mode, and 4 is a
    ''' record just loaded or saved. Other values change nothing beyond the permission check. A user
    ''' without any of the include, change or delete permissions gets a read-only form whatever the
    ''' command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(TipoCampo.tpTexto, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' In new-record mode btn_Excluir stays enabled so that Excluir can
                            ' abandon the unsaved entry; its non-numeric lbl_ID branch asks
                            ' "Cancelar Cadastro?".
                            Habilita_Campo(TipoCampo.tpEditTexto, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Habilita_Campo(TipoCampo.tpTexto, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        'Processo de Captura dos valores iniciais da Tela
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The proposed CD_ITEM is looked up with Busca_MaxItem, limited to this
                        ' invoice and invoice item. ed_Item_NF must already hold the item code,
                        ' which Carrega_Dados_Cabecalho sets on Load; otherwise the filter text is
                        ' incomplete.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM_NF = " & ed_Item_NF.Text)

                        ' Puts zero into any blank value field, so Gravar's CDbl conversions
                        ' always get numbers.
                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3     ' AO PRESSIONAR BOTAO ALTERAR
                        ' Without change permission nothing is touched, so the form stays in its
                        ' read-only state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(TipoCampo.tpEditTexto, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                        End If

                    Case 4     ' AO EXECUTAR ROTINA DE GRAVACAO ALTERAR
                        ' After a load or save the fields are read-only. Other methods treat an
                        ' enabled btn_Editar as "saved state" and a disabled one as "editing", so
                        ' the Editar line below is the switch they rely on.
                        Habilita_Campo(TipoCampo.tpTexto, Me)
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

                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Grava Log de Alteração de Dados
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Prints every addition of the current invoice. If the invoice code is not numeric it first
    ''' tries to save and gives up if it is still not numeric. In edit mode, and only for users with
    ''' change permission, it offers to save before printing.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If Not IsNumeric(Me.ed_Nota.Text) Then
                Gravar(0)

                If Not IsNumeric(ed_Nota.Text) Then
                    Exit Sub

                End If

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)

                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' --- MONTAGENS DA FORMULA DE CONSULTA DO CRYSTAL
            DS_FORMULA_RELATORIO = "{SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES.CD_NOTA} = " & Me.ed_Nota.Text
            ' --- FIM MONTAGENS DA FORMULA DE CONSULTA DO CRYSTAL

            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas")


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Alterar()

        Try
            ' The parent invoice status text is compared with 2 and 99 as numbers. The message
            ' shown for these values calls the invoice finalized or invoiced, and no edit mode is
            ' entered.
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & ed_Documento.Text & " FINALIZADA OU FATURADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)

                Exit Sub

            Else
                ' btn_Editar is disabled while already editing, while in new-record mode, or
                ' without permission, so the shortcut does nothing in those states.
                If btn_Editar.Enabled = False Then Exit Sub

                Controla_Botoes(3)


                If Me.txt_NrAdicao.Enabled = True Then
                    Me.txt_NrAdicao.Focus()

                End If

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Cancelar()

        Try
            ' With a saved record the screen is reloaded from the database. CODIGO_PESQUISADO
            ' receives lbl_ID, and Localizar matches it against CD_ITEM within the current invoice
            ' item. Without a saved record the form is reset to a fresh new record instead.
            If IsNumeric(Me.lbl_ID.Text) Then
                CODIGO_PESQUISADO = CLng(Me.lbl_ID.Text)

                Localizar()

            Else
                Type_Cast(Me)
                Controla_Botoes(1)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Has two roles. With a saved record (numeric lbl_ID) it deletes the row after a confirmation
    ''' that defaults to No, then renumbers the items and recomputes the taxes and totals. With an
    ''' unsaved entry it only asks whether to abandon it. Both paths end in Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub

            Else

                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(Me.lbl_ID.Text) Then
                    If MsgBox("Confirma Exclusão da Declaração Número: " & txt_NrAdicao.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                        Exit Sub

                    End If


                    Loading_Inicia(False)

                    ' The row is removed by invoice, invoice item and item number, not by CD_ID,
                    ' so those three controls must still hold the loaded record.
                    Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", "(CD_NOTA = " & ed_Nota.Text & ") AND (CD_ITEM_NF = " & ed_Item_NF.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")

                    ' Moves the reselection one row up. Example: deleting the row at index 3 makes
                    ' the grid reselect index 2. At index 1 or 0 the result is 0 or -1, and no row
                    ' is reselected.
                    Linha_Atual -= 1

                    ' Closes the gap left by the delete by renumbering CD_ITEM from 1 and
                    ' refreshing the grid.
                    Atualiza_Item()

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."

                    Application.DoEvents()


                    ' Recomputes the taxes of the parent invoice item. The invoice code, item, CME
                    ' and product are taken from the parent forms and passed as unquoted
                    ' arguments, so they must be numeric text.
                    ConexaoBd.CnBanco.Execute("SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text & "," & frm_Outras_Notas_Itens.ed_Item.Text & "," & frm_Outras_Notas_Itens.txt_CME.Text & "," & frm_Outras_Notas_Itens.txt_Produto.Text)

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Total NF."

                    Application.DoEvents()
                    ' The sum of VL_BASE_ICMS over all items of the invoice decides the totals
                    ' path below. Non-numeric or zero results take the plain path.
                    Dim txt_Soma As String = (Sum_Campo_Tabela("VL_BASE_ICMS", "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text))

                    If IsNumeric(txt_Soma) Then
                        If CDbl(txt_Soma) > 0 Then
                            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)
                            If X_Nota_Importacao = True Then
                                ' Example: a sum of 1234.56 formatted with a comma decimal becomes
                                ' "1234,56". Replace turns it into "1234.56" so the SQL literal
                                ' parses.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_TOTAL = " & Replace(CStr(CDbl(txt_Soma)), ",", ".") & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                        Else
                            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                    Else
                        ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)

                    End If

                    ' Runs after the totals so it sees the invoice row as SP_TOTAL_NOTAS_EMITIDAS
                    ' and the optional VL_TOTAL update left it.
                    GravarMD5(String.Format("CD_NOTA = {0}", frm_Outras_Notas.lbl_Cod.Text), "TBL_NOTAS_EMITIDAS")

                Else
                    If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                        Exit Sub

                    End If

                End If

                ' Comando 2 also closes TbImportacao, so the next Gravar opens a fresh empty
                ' cursor and adds a row instead of editing the deleted one.
                Novo(2)

                If Me.txt_NrAdicao.Enabled = True Then
                    Me.txt_NrAdicao.Focus()

                End If

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Saves only when btn_Salvar is enabled, that is in new or edit mode with permission. It
    ''' validates the required fields, writes through TbImportacao, recomputes the item taxes and
    ''' invoice totals, then reloads the row and the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab moves focus off the field being typed in, so that field's Validating
            ' handler can run before the values are read.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks add to errors already set by the Validating handlers on the shared
            ' ErrorProvider. Verifica_ErrorProvider then looks at all of them on this form, so an
            ' earlier error that is still set also blocks the save.
            If Trim(Me.txt_NrSequencial_Adicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrSequencial_Adicao, "Sequencial da Adição é Obrigatório.")
            End If

            If Trim(Me.txt_NrAdicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrAdicao, "Número da Adição é Obrigatório.")
            End If

            If Trim(Me.txt_CodImportador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CodImportador, "Código do Frabricante é Obrigatório.")
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)

            Dim SQL As String

            With Me.TbImportacao
                ' When closed, which is the case after Novo(2) or before the first save, the
                ' cursor is opened on a WHERE that can match no row. It exists only to give AddNew
                ' an updatable cursor on the table. When already open, it is still positioned on
                ' the row Localizar loaded, and the edits below go to that row.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_ID = 0) AND (CD_NOTA = 0) AND (CD_ITEM_NF = 0)  AND (CD_ID = 0)"

                    .Open(SQL,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    SQL = String.Empty

                End If

                ' lbl_ID is numeric only for a saved row. CD_USUARIO is therefore set once at
                ' creation, while CD_USUARIOAT is overwritten on every save.
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = CODIGO_USUARIO

                End If

                ' The invoice code comes from frm_Outras_Notas_Itens.ed_Nota, not from this form's
                ' ed_Nota, so the parent item form must still be open.
                .Fields("CD_NOTA").Value = frm_Outras_Notas_Itens.ed_Nota.Text
                .Fields("CD_ITEM_NF").Value = Me.ed_Item_NF.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text

                .Fields("CD_USUARIOAT").Value = CODIGO_USUARIO

                .Fields("NR_ADICAO").Value = Me.txt_NrAdicao.Text
                .Fields("NR_ADICAO_SEQUENCIAL").Value = Me.txt_NrSequencial_Adicao.Text

                ' These texts went through Formata_Campos, so they are numeric. Format "Standard"
                ' and CDbl both use the current culture, so thousands separators added by
                ' formatting parse back to the same value.
                .Fields("VL_DESCONTO_ADICAO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("VL_PIS").Value = CDbl(txt_VlPis.Text)
                .Fields("VL_COFINS").Value = CDbl(txt_VlCofins.Text)
                .Fields("VL_BASE_PIS").Value = CDbl(txt_VlBase_PIS.Text)
                .Fields("VL_BASE_COFINS").Value = CDbl(txt_VlBase_Cofins.Text)
                .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)

                .Fields("CD_FABRICANTE").Value = Me.txt_CodImportador.Text

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' If the write throws, the Catch below calls CancelUpdate to drop the pending
                ' AddNew or edit on this recordset.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."

            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text & "," & frm_Outras_Notas_Itens.ed_Item.Text & "," & frm_Outras_Notas_Itens.txt_CME.Text & "," & frm_Outras_Notas_Itens.txt_Produto.Text)

            ' The stored procedure result is followed by Regra_Calculo_Impostos for this form's
            ' invoice and invoice item. Both run before the totals are summed, so the sum includes
            ' the recomputed item.
            Regra_Calculo_Impostos(Me, ed_Nota.Text, ed_Item_NF.Text, 2, False)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Total NF."

            Application.DoEvents()
            Dim txt_Soma As String = (Sum_Campo_Tabela("VL_BASE_ICMS", "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text))

            If IsNumeric(txt_Soma) Then
                If CDbl(txt_Soma) > 0 Then
                    ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)
                    If X_Nota_Importacao = True Then
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_TOTAL = " & Replace(CStr(CDbl(txt_Soma)), ",", ".") & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                    End If

                Else
                    ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)

                End If

            Else
                ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)

            End If


            GravarMD5(String.Format("CD_NOTA = {0}", frm_Outras_Notas.lbl_Cod.Text), "TBL_NOTAS_EMITIDAS")


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row takes its CD_ID from Busca_Identity on this table. Both branches then
            ' reload by CD_ITEM through Localizar, which reopens the cursor on the view and leaves
            ' the form in the saved state with the change log written.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES")

                CODIGO_PESQUISADO = CLng(ed_Item.Text)

                Localizar()

            Else
                CODIGO_PESQUISADO = CLng(ed_Item.Text)

                Localizar()

            End If


            ' Refreshes the list after the reload, reselecting Linha_Atual when it is above zero.
            Carrega_Grid_Itens()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Err.Number is shown before the pending changes are cancelled and the full message
            ' goes to Trata_Erros.
            MsgBox(Err.Number)
            TbImportacao.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the addition whose CD_ITEM is in CODIGO_PESQUISADO, within this form's invoice and
    ''' invoice item; zero means there is nothing to load. It reads from the SEL_ view, which also
    ''' supplies the login columns. It ends with Controla_Botoes(4), so a successful load always
    ''' leaves the form read-only and logs changes.
    ''' </summary>
    Private Sub Localizar()

        Try

            If CODIGO_PESQUISADO = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            With Me.TbImportacao
                ' State 1 is the open state of an ADO recordset. It is closed first because Open
                ' on an already open recordset is not allowed.
                If .State = 1 Then
                    .Close()

                End If

                Dim SQL As String = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " & ed_Nota.Text & ") AND (CD_ITEM_NF = " & ed_Item_NF.Text & ") AND (CD_ITEM = " & CODIGO_PESQUISADO & ")"

                .Open(SQL,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                ' Cleared right after use so that Shown, which loads when the value is above zero,
                ' does not act on a stale code.
                CODIGO_PESQUISADO = 0
                SQL = String.Empty

                ' This needs the client-side cursor set on Load, since that cursor reports the
                ' real row count. When nothing matches, the method returns without
                ' Controla_Botoes, keeping the previous buttons and cleared fields.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)

                    Exit Sub

                End If

                ' Each control is filled only when its column holds a number, date or non-null
                ' value. A null column leaves the control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value

                End If

                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value

                End If

                If IsNumeric(.Fields("NR_ADICAO").Value) Then
                    txt_NrAdicao.Text = .Fields("NR_ADICAO").Value

                End If

                If IsNumeric(.Fields("NR_ADICAO_SEQUENCIAL").Value) Then
                    txt_NrSequencial_Adicao.Text = .Fields("NR_ADICAO_SEQUENCIAL").Value

                End If

                If IsNumeric(.Fields("VL_DESCONTO_ADICAO").Value) Then
                    txt_VlDesconto.Text = .Fields("VL_DESCONTO_ADICAO").Value

                End If

                If IsNumeric(.Fields("VL_PIS").Value) Then
                    txt_VlPis.Text = .Fields("VL_PIS").Value

                End If

                If IsNumeric(.Fields("VL_COFINS").Value) Then
                    txt_VlCofins.Text = .Fields("VL_COFINS").Value

                End If

                If IsNumeric(.Fields("VL_BASE_PIS").Value) Then
                    txt_VlBase_PIS.Text = .Fields("VL_BASE_PIS").Value

                End If

                If IsNumeric(.Fields("VL_BASE_COFINS").Value) Then
                    txt_VlBase_Cofins.Text = .Fields("VL_BASE_COFINS").Value

                End If

                If IsNumeric(.Fields("VL_OUTRAS").Value) Then
                    txt_VlOutras.Text = .Fields("VL_OUTRAS").Value

                End If

                ' CD_FABRICANTE is shown in txt_CodImportador, the same mapping Gravar uses when
                ' writing, so the two must change together.
                If Not IsDBNull(.Fields("CD_FABRICANTE").Value) Then
                    txt_CodImportador.Text = .Fields("CD_FABRICANTE").Value

                End If

                'Formata Datas
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                End If

            End With

            Loading_Fim(False)

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user or Load path: it respects btn_Novo and offers to save unsaved edits
    ''' first. Comando 2 is the path after Excluir: it closes the cursor so the next save inserts.
    ''' Both paths finish by resetting the controls and entering new-record mode through
    ''' Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)

                    End If

                End If

            End If

            If Comando = 2 Then
                If TbImportacao.State = 1 Then
                    TbImportacao.Close()

                End If

            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the invoice header from frm_Outras_Notas and the item from frm_Outras_Notas_Itens, so
    ''' both forms must already hold a loaded record. ed_Item_NF set here is the item key used by
    ''' every query on this form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."

            Application.DoEvents()

            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text

            ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text

            ed_Produto.Text = frm_Outras_Notas_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_Outras_Notas_Itens.lbl_Produto.Text
            ed_Item_NF.Text = frm_Outras_Notas_Itens.ed_Item.Text
            ed_NrQuantidade.Text = frm_Outras_Notas_Itens.txt_NrQuantidade.Text


            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Puts zero into each of the six value fields that is not numeric, then rewrites all six with
    ''' the "Standard" format of two decimals and group separators. Example: a typed 12.5 shows as
    ''' 12.50 in a dot-decimal culture. It runs from every value field's Validating handler, from
    ''' new-record mode and from Gravar.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(Me.txt_VlDesconto.Text) Then
                Me.txt_VlDesconto.Text = 0

            End If

            If Not IsNumeric(Me.txt_VlPis.Text) Then
                Me.txt_VlPis.Text = 0

            End If

            If Not IsNumeric(Me.txt_VlCofins.Text) Then
                Me.txt_VlCofins.Text = 0

            End If

            If Not IsNumeric(Me.txt_VlBase_PIS.Text) Then
                Me.txt_VlBase_PIS.Text = 0

            End If

            If Not IsNumeric(Me.txt_VlBase_Cofins.Text) Then
                Me.txt_VlBase_Cofins.Text = 0

            End If

            If Not IsNumeric(Me.txt_VlOutras.Text) Then
                Me.txt_VlOutras.Text = 0

            End If

            Me.txt_VlDesconto.Text = Format(Me.txt_VlDesconto.Text, "Standard")
            Me.txt_VlPis.Text = Format(Me.txt_VlPis.Text, "Standard")
            Me.txt_VlCofins.Text = Format(Me.txt_VlCofins.Text, "Standard")
            Me.txt_VlBase_PIS.Text = Format(Me.txt_VlBase_PIS.Text, "Standard")
            Me.txt_VlBase_Cofins.Text = Format(Me.txt_VlBase_Cofins.Text, "Standard")
            Me.txt_VlOutras.Text = Format(Me.txt_VlOutras.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the view with every addition of this invoice item, ordered by CD_ID.
    ''' Because Alinha_Header turns off column generation, only the columns defined on the grid are
    ''' shown. Double click reads the CD_ITEM cell, so a column with that name must exist.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim objDs As New DataSet
            Dim objDv As New BindingSource
            Dim DS_SELECIONADOS As String

            DS_SELECIONADOS = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " & frm_Outras_Notas_Itens.ed_Nota.Text & ") AND (CD_ITEM_NF = " & Me.ed_Item_NF.Text & ") ORDER BY CD_ID"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(DS_SELECIONADOS, objDs, "SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES")

            objDv.DataSource = objDs
            objDv.DataMember = objDs.Tables("SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES").TableName

            dgv_Detalhamento.DataSource = objDv

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    ' Row 0 is deselected before Linha_Atual is selected. A Linha_Atual at or
                    ' beyond the row count makes Rows raise, and the error goes to Trata_Erros.
                    dgv_Detalhamento.Rows(0).Selected = False

                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

            End If

            Loading_Fim(False)

            DS_SELECIONADOS = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM from 1 in the current CD_ITEM order with one UPDATE per CD_ID, then
    ''' reloads the grid. Example: items 1, 2 and 4 left after deleting 3 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim TbItens As New ADODB.Recordset

            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_NOTA = " & ed_Nota.Text & ") AND (CD_ITEM_NF = " & ed_Item_NF.Text & ") ORDER BY CD_ITEM"

                ' The recordset uses a client-side cursor, so RecordCount below is reliable and
                ' the loop works on rows read before any UPDATE runs.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItens, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim Item As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES SET CD_ITEM = " & Item & " WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                        Item += 1

                        .MoveNext()

                    Loop
                End If

                .Close()

            End With

            TbItens = Nothing

            Carrega_Grid_Itens()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Must run before the first binding in Carrega_Grid_Itens, as Load does, so the grid keeps
    ''' only its defined columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

#End Region

    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Both recordsets are closed only when they are open (state 1), then released before
            ' Libera_Form handles the form.
            If TbImportacao.State = 1 Then
                TbImportacao.Close()

            End If

            TbImportacao = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()

            End If

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Only users with change permission are asked. A disabled btn_Editar marks edit or new-record
    ''' mode, so the prompt also appears for a new record left untouched. Cancel keeps the form
    ''' open, Yes saves, and No clears the errors so the check below passes. When the close comes
    ''' from the MDI parent closing, No also disposes this form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            'VERIFIC SE ESTA EM MODO DE EDICAO
            ' Se estiver em modo de Edição Grava Antes de Sair
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbDefaultButton3 + vbYesNoCancel, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub

                        Case vbYes
                            Gravar(0)

                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()

                            End If

                    End Select
                End If

                'VERIFICA SE EXISTE PENDENCIA
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut only counts when Shift is up. The toolbar buttons send these same keys, so
    ''' this is the single place that maps an action to its method.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)

                If Me.txt_NrAdicao.Enabled = True Then
                    Me.txt_NrAdicao.Focus()

                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                ' Focus goes to the addition number before Cancelar, so the field that was being
                ' edited loses focus first.
                e.Handled = False

                If Me.txt_NrAdicao.Enabled = True Then
                    Me.txt_NrAdicao.Focus()

                End If
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", "SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Passes each key press to Enter_Tab with this form.
            Enter_Tab(Me, e)



        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions come first because Novo reads them through Controla_Botoes,
    ''' and the cursor is configured before anything opens it. The header is loaded before the grid
    ''' because the grid query uses ed_Item_NF, and Novo(0) runs last.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With Me.TbImportacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'VERIFICA SE é NOTA DE IMPORTAÇÂO
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()
            ' The lookup uses the parent invoice's document type and only rows with X_ATIVO = 1.
            ' Its result is converted to the Boolean flag used in the totals step.
            X_Nota_Importacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_NOTA_IMPORTACAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & frm_Outras_Notas.txt_TipoDoc.Text & " AND X_ATIVO = 1")

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' The addition number and importer code fields share one pattern: ComFocus with a hint text on
    ''' entry, Letras filtering each key, and SemFocus on exit.
    ''' </summary>
    Private Sub txt_NrAdicao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAdicao.GotFocus
        ComFocus(Me, txt_NrAdicao, "Número do Documento de Importação.", 0)
    End Sub

    Private Sub txt_NrAdicao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAdicao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrAdicao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAdicao.LostFocus
        SemFocus(Me, txt_NrAdicao)
    End Sub

    Private Sub txt_CodImportador_GotFocus(sender As Object, e As EventArgs) Handles txt_CodImportador.GotFocus
        ComFocus(Me, txt_CodImportador, "Código do Importador.", 0)
    End Sub

    Private Sub txt_CodImportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodImportador.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodImportador_LostFocus(sender As Object, e As EventArgs) Handles txt_CodImportador.LostFocus
        SemFocus(Me, txt_CodImportador)
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try
            ' Each toolbar button sends its shortcut key, named by Busca_Descricao_Tecla, so the
            ' action runs through the KeyDown handler like a keystroke.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try
            ' frm_Chamou is set to this form's name before the search key is sent.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' When the form was opened with frm_Nome set to "CHAMOU_CADASTRO" and a code is
            ' pending, it loads that item and returns without maximizing.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If CODIGO_PESQUISADO > 0 Then
                        Localizar()

                        Exit Sub
                    End If

            End Select

            Me.WindowState = FormWindowState.Maximized

            ' For a parent invoice with status 2 or 99, the form opens showing CD_ITEM 1 of this
            ' invoice item instead of an empty new record.
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                CODIGO_PESQUISADO = 1

                Localizar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub


    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            ' An empty grid has no current row, so nothing is read.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub

            End If

            ' The CD_ITEM cell selects the record, and the row index is kept so the grid can
            ' reselect it after later refreshes.
            CODIGO_PESQUISADO = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto da Adição.", 0)
    End Sub


    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' Each key of the value fields is filtered by Funcoes.NumerosD, which gets the key code
        ' and the active control's current text. The returned code replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto)
    End Sub

    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            ' Text equal to the global txt_DescCampo skips formatting. Otherwise all six value
            ' fields are reformatted, not only this one.
            If txt_VlDesconto.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub


    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History is only available for a saved row. frm_Nome is set to this form's name before
        ' frm_PesqLog_Alteracoes opens.
        If IsNumeric(Me.lbl_ID.Text) Then
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txt_NrSequencial_Adicao_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrSequencial_Adicao.Validating
        Try
            ' Empty text sets the required-field error. Text equal to txt_DescCampo leaves any
            ' current error as it is, and whitespace-only text sets the error again. Any other
            ' text clears this field's error by setting an empty message, so Gravar and
            ' FormClosing see it as valid.
            If Me.txt_NrSequencial_Adicao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrSequencial_Adicao, "Sequencial da Adição é Obrigatório.")
                Exit Sub

            ElseIf Me.txt_NrSequencial_Adicao.Text = txt_DescCampo Then
                Exit Sub

            ElseIf Trim(Me.txt_NrSequencial_Adicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrSequencial_Adicao, "Sequencial da Adição é Obrigatório.")

            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrSequencial_Adicao, "")

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_NrAdicao_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrAdicao.Validating
        Try
            ' Same three cases as the sequential field: empty or blank sets the error,
            ' txt_DescCampo leaves it unchanged, and anything else clears it.
            If Me.txt_NrAdicao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrAdicao, "Número da Adição é Obrigatório.")
                Exit Sub

            ElseIf Me.txt_NrAdicao.Text = txt_DescCampo Then
                Exit Sub

            ElseIf Trim(Me.txt_NrAdicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrAdicao, "Número da Adição é Obrigatório.")

            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrAdicao, "")

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_CodImportador_Validating(sender As Object, e As CancelEventArgs) Handles txt_CodImportador.Validating
        Try
            ' Same cases for the importer code, whose error text names the manufacturer field
            ' CD_FABRICANTE it is saved to.
            If Me.txt_CodImportador.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CodImportador, "Código do Fabricante é Obrigatório.")
                Exit Sub

            ElseIf Me.txt_CodImportador.Text = txt_DescCampo Then
                Exit Sub

            ElseIf Trim(Me.txt_CodImportador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CodImportador, "Código do Fabricante é Obrigatório.")

            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CodImportador, "")

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' The PIS, COFINS, other and base value fields repeat the discount field's handlers: hint on
    ''' focus, NumerosD key filter, SemFocus on exit, and Formata_Campos on validation.
    ''' </summary>
    Private Sub txt_VlPis_GotFocus(sender As Object, e As EventArgs) Handles txt_VlPis.GotFocus
        ComFocus(Me, txt_VlPis, "Valor do Pis.", 0)
    End Sub


    Private Sub txt_VlPis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlPis.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlPis_LostFocus(sender As Object, e As EventArgs) Handles txt_VlPis.LostFocus
        SemFocus(Me, txt_VlPis)
    End Sub

    Private Sub txt_VlPis_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlPis.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo, as the other value fields do.
            If txt_VlPis.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_VlCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCofins.GotFocus
        ComFocus(Me, txt_VlCofins, "Valor do Cofins.", 0)
    End Sub


    Private Sub txt_VlCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCofins.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCofins.LostFocus
        SemFocus(Me, txt_VlCofins)
    End Sub

    Private Sub txt_VlCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCofins.Validating
        Try
            ' Reformats all value fields unless the text equals txt_DescCampo.
            If txt_VlCofins.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_VlOutras_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Valor de Outras.", 0)
    End Sub


    Private Sub txt_VlOutras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.LostFocus
        SemFocus(Me, txt_VlOutras)
    End Sub

    Private Sub txt_VlOutras_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            ' Reformats all value fields unless the text equals txt_DescCampo.
            If txt_VlOutras.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_VlBase_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlBase_PIS.GotFocus
        ComFocus(Me, txt_VlBase_PIS, "Valor da Base do Pis.", 0)
    End Sub


    Private Sub txt_VlBase_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlBase_PIS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlBase_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlBase_PIS.LostFocus
        SemFocus(Me, txt_VlBase_PIS)
    End Sub

    Private Sub txt_VlBase_PIS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlBase_PIS.Validating
        Try
            ' Reformats all value fields unless the text equals txt_DescCampo.
            If txt_VlBase_PIS.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_VlBase_Cofins_GotFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Cofins.GotFocus
        ComFocus(Me, txt_VlBase_Cofins, "Valor da Base do Cofins.", 0)
    End Sub


    Private Sub txt_VlBase_Cofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlBase_Cofins.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlBase_Cofins_LostFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Cofins.LostFocus
        SemFocus(Me, txt_VlBase_Cofins)
    End Sub

    Private Sub txt_VlBase_Cofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlBase_Cofins.Validating
        Try
            ' Reformats all value fields unless the text equals txt_DescCampo. This keeps every
            ' value field numeric before Gravar converts it with CDbl.
            If txt_VlBase_Cofins.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
End Class
