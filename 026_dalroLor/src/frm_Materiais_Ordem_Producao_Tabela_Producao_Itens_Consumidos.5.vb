' Lets the user record one item consumed by a production entry: pick a material, a lot, a quantity
' and, from the technical sheet, a default storeroom. When the form is shown, it loads permissions
' and interface settings. It then binds the form-wide recordsets TbOrdemProducao_Consumo and
' TbOrdemProducao_Total to the connection, starts a blank record and loads the header,
' produced-item grid and totals. The toolbar buttons and shortcut keys share one route through the
' KeyDown handler into Novo, Gravar, Alterar, Excluir, Cancelar and Relatorio. Validating
' txt_Produto resolves the material and then calls Get_Ficha_Tecnica. The close events prompt
' about unsaved edits and release the shared recordsets.
Imports System.ComponentModel

Partial Public Class frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the storeroom fields from the technical-sheet row where txt_Produto is the consumed
    ''' material and lbl_Cod_Produto_Producao is the parent. The stock join restricts rows to the
    ''' current Codigo_Filial and Codigo_Empresa, so a material without stock for this branch and
    ''' company yields nothing. Only the first returned row is read.
    ''' </summary>
    Private Sub Get_Ficha_Tecnica()
        Try
            ' The code is spliced unquoted into the numeric comparison below, so non-numeric text
            ' ends the lookup before any query is built.
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub
            Dim TbFichaTecnica As New ADODB.Recordset
            Dim TbSql As String = ""

            With TbFichaTecnica
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount return a
                ' real count rather than -1.
                .CursorLocation = 3
            End With

            TbSql = "SELECT dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_ALMOXARIFADO, dbo.TBL_MATERIAIS_ALMOXARIFADO.DS_ALMOXARIFADO, dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL_FICHA_TECNICA, dbo.TBL_MATERIAIS_FICHA_TECNICA.NR_QUANTIDADE, dbo.TBL_MATERIAIS_FICHA_TECNICA.VL_CUSTO AS VL_CUSTOFT, " &
                    "dbo.TBL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO FROM dbo.TBL_MATERIAIS_FICHA_TECNICA INNER JOIN dbo.TBL_MATERIAIS_ESTOQUE ON dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL_FICHA_TECNICA = dbo.TBL_MATERIAIS_ESTOQUE.CD_MATERIAL LEFT OUTER JOIN " &
                    "dbo.TBL_MATERIAIS_ALMOXARIFADO ON dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_ALMOXARIFADO = dbo.TBL_MATERIAIS_ALMOXARIFADO.CD_ALMOXARIFADO " &
                    "WHERE (dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL_FICHA_TECNICA = " & txt_Produto.Text & ") AND (dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL = " & lbl_Cod_Produto_Producao.Text & ") AND " &
                    "(dbo.TBL_MATERIAIS_ESTOQUE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_MATERIAIS_ESTOQUE.CD_EMPRESA = " & Codigo_Empresa & ")"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFichaTecnica, TbSql)
            ' Clearing the SQL text after each open is the pattern used throughout this form; the
            ' recordset already holds its result.
            TbSql = String.Empty
            With TbFichaTecnica
                If .RecordCount > 0 Then
                    ' The storeroom code comes from the technical sheet and the description from a
                    ' left join. A row whose CD_ALMOXARIFADO is not numeric (for example, null)
                    ' leaves both storeroom fields unchanged.
                    If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) = True Then
                        txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                    End If
                End If
                .Close()
            End With
            TbFichaTecnica = Nothing

            ' Reformatting and resetting the status bar run whether or not a storeroom was found.
            Formata_Campos(True)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the three form-wide recordsets; State 1 is ADO's open state, so only open ones are
    ''' closed before the reference is dropped.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbOrdemProducao_Consumo
                If .State = 1 Then .Close()
            End With
            TbOrdemProducao_Consumo = Nothing

            With TbOrdemProducao_Total
                If .State = 1 Then .Close()
            End With
            TbOrdemProducao_Total = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            ' Runs last, after the recordsets have been released.
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches each configured shortcut to its action, and only when Shift is not held; every
    ''' branch exits after one action. Handled stays False so the key is not swallowed.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the product box before Novo runs, and only when the box is
                ' enabled, since an enabled control is required to take focus.
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Novo(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the consumed-items table name and its selection view name for the
                ' table-information display.
                Informacao_Tabelas(Me, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS", "SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hands every key press to Enter_Tab so that Enter can move between fields.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Permissions are loaded first because the closing handler later reads X_Alterar from
            ' TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, Me.bar_Menu)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The shared recordsets get their connection and client cursor before Novo and the
            ' loaders below run.
            With TbOrdemProducao_Consumo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            With TbOrdemProducao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            Novo(0)

            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens_Produzido()
            Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            ' When opened from the register (frm_Nome "CHAMOU_CADASTRO") with a searched code
            ' above zero, Localizar runs and the status check below is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            ' When the status field on frm_Ordem_Producao reads 2, Codigo_Pesquisado is forced to
            ' 1 and Localizar runs.
            If frm_Ordem_Producao.ed_Status.Text = 2 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Prompts only for users whose X_Alterar permission is True, and only while btn_Editar is
    ''' disabled, which this form treats as an edit in progress.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' AbortRetryIgnore (2) Or OkCancel (1) gives 3, the Yes/No/Cancel button set;
                    ' Question adds the icon, and DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                            ' If Save is still enabled after Gravar, the record was not stored, so
                            ' closing is cancelled.
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the error icons are cleared; when the MDI parent is closing,
                            ' the form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Whatever the answer (apart from Cancel), any error icon still on the form's
                ' controls blocks the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, Me.txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, Me.txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Only digit-accepting input reaches the product box; Numeros maps each typed character to
        ' the one that is kept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed code to a material and rejects unknown codes. It also refuses the
    ''' material being produced by this entry and item, since that material cannot consume itself.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
            Else
                ' Text equal to txt_DescCampo is skipped without validation.
                If txt_Produto.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Produto.Text) = True Then
                    ' Busca_Count counts produced-product rows for this entry (ed_Entrada),
                    ' material and production item. Any match clears the fields and keeps focus
                    ' here.
                    If Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & ed_Entrada.Text & " AND CD_MATERIAL  = " & txt_Produto.Text & " AND CD_ITEM = " & ed_Item_Producao.Text) > 0 Then
                        MsgBox("Código do Produto não pode ser Igual ao Produto Produzido.", vbExclamation, My.Application.Info.Title)
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        e.Cancel = True
                        Exit Sub
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                    ' DoEvents repaints the status text before the query blocks the interface.
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbMateriais As New ADODB.Recordset
                    Dim TbSql As String

                    With TbMateriais
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3
                    End With

                    ' The typed text is matched as material code, barcode or identification code.
                    ' The branch filter accepts a material with no branch list, with exactly this
                    ' branch, or with this branch inside a semicolon list. For example, branch 3
                    ' matches "3", "1;3", "3;5" and "1;3;5", but not "13;5".
                    TbSql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" &
                            " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, TbSql)
                    TbSql = String.Empty

                    ' When linked identification search is on and the first query found nothing,
                    ' the query is rerun with extra alternatives from
                    ' Get_Materiais_Codigo_Identificacao added inside the same parenthesised OR
                    ' group.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                        If TbMateriais.RecordCount = 0 Then
                            If TbMateriais.State = 1 Then TbMateriais.Close()
                            TbSql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND " &
                                    "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, TbSql)
                            TbSql = String.Empty
                        End If
                    End If

                    With TbMateriais
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                            ' The box is overwritten with the canonical CD_MATERIAL, so a barcode
                            ' typed in becomes the material code that later lookups use.
                            txt_Produto.Text = .Fields("CD_MATERIAL").Value
                            ' The unit flag must be set before the quantity box is typed into,
                            ' because its KeyPress handler chooses between integer and decimal
                            ' input from it.
                            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                            ' Called only after txt_Produto holds the canonical code, which
                            ' Get_Ficha_Tecnica matches against the technical sheet.
                            Get_Ficha_Tecnica()
                        End If
                        .Close()
                    End With
                    TbMateriais = Nothing
                Else
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' Storing this form's name in frm_Nome identifies the caller to the search form.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            ' The unit flag and technical-sheet lookup run on whatever the search leaves in
            ' txt_Produto. Get_Ficha_Tecnica exits early when that text is not numeric.
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
            Get_Ficha_Tecnica()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends the key bound to its action, so a click and the shortcut
            ' go through the same KeyDown branch.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Apontada_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.GotFocus
        ComFocus(Me, Me.txt_NrQuantidade_Apontada, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Apontada_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.LostFocus
        SemFocus(Me, Me.txt_NrQuantidade_Apontada, 1)
    End Sub

    Private Sub txt_NrQuantidade_Apontada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Apontada.KeyPress
        ' For materials not flagged as whole-unit, NumerosD receives the current text so it can
        ' decide on a decimal separator. Whole-unit materials accept digits only.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_Apontada_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Apontada.Validating
        Try
            ' The quantity is re-formatted on every validation except when it equals
            ' txt_DescCampo.
            If txt_NrQuantidade_Apontada.Text = txt_DescCampo Then Exit Sub
            Formata_Campos(True)
            ' A positive quantity clears this box's error icon; other values leave any existing
            ' icon in place.
            If txt_NrQuantidade_Apontada.Text > 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key gives the same result as clicking the product search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs)
        Try
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, Me.txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' The lot code accepts digit input only, using the same filter as the product box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, Me.txt_Lote, 1)
    End Sub
End Class
