' Validates and looks up the fields of a production order consumption entry: the consumed
' material, an optional substitute material, the lot, the pointed quantity and the pointed cost.
' Material codes are first checked against the products produced for the same entry and item, then
' searched in the materials view by code, barcode or identification and limited to the current
' branch, with an optional second search through linked identification codes. A found main
' material fills its labels, sets the shared X_Unidade_Inteira flag that the quantity key filter
' reads, reloads the technical sheet and, when lot control applies, loads lot data. The toolbar
' buttons send the configured keystrokes rather than running actions themselves, and a grid
' double-click loads the chosen item through Localizar.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the main material code. An empty code is flagged and its label cleared. A numeric
    ''' code that matches a produced product is refused. Otherwise the code is searched, its
    ''' description, unit and code are filled in, and the lot fields are reloaded. Errors from any
    ''' step go to Trata_Erros.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' An empty code shows the required-field error but leaves e.Cancel unset, so focus can
            ' still leave the field.
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Only numeric text reaches the queries, because CD_MATERIAL is compared without
            ' quotes and needs a number; barcode and identification are compared as quoted text.
            If IsNumeric(txt_Produto.Text) Then
                ' Business rule: within the same entry (ed_Entrada) and production item
                ' (ed_Item_Producao), a consumed material may not be one of the products being
                ' produced.
                If Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & ed_Entrada.Text & " AND CD_MATERIAL  = " & txt_Produto.Text & " AND CD_ITEM = " & ed_Item_Producao.Text) > 0 Then
                    MsgBox("Código do Produto não pode ser Igual ao Produto Produzido.", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, My.Application.Info.Title)
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    ' Cancelling the validation keeps focus in the field after it has been
                    ' cleared.
                    e.Cancel = True
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim X_RecordSet As New Recordset
                Dim X_Select As String

                With X_RecordSet
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch filter treats CD_FILIAL_MATERIAL as a semicolon-separated list,
                    ' and NULL means every branch. With Codigo_Filial = "3", the values "3",
                    ' "1;3", "3;5" and "1;3;5" all match, while "13;5" does not, because each
                    ' pattern needs a semicolon or the string edge next to the 3.
                    X_Select = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA " &
                               "FROM DBO.SEL_MATERIAIS " &
                               "WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, X_RecordSet, X_Select)
                    X_Select = String.Empty

                    'Quando não encontra pelos métodos acima, verifica se encontra pelo campo 'Código de identificação' da tabela de Materiais Vinculados 
                    If X_Pesquisa_Cod_Identificacao_Vinculado AndAlso .RecordCount = 0 Then
                        ' The value 1 is ADODB's open state. An open recordset must be closed
                        ' before it can be opened again with the new query.
                        If .State = 1 Then
                            .Close()
                        End If
                        ' The text returned by Get_Materiais_Codigo_Identificacao is placed inside
                        ' the same parenthesised OR group, before the branch filter, so it adds
                        ' alternatives to the code, barcode and identification tests.
                        X_Select = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA " &
                                   "FROM DBO.SEL_MATERIAIS " &
                                   "WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, X_RecordSet, X_Select)
                        X_Select = String.Empty
                    End If

                    ' The Finally releases the recordset even when a field read or the lot loading
                    ' below throws; the exception then reaches the outer Catch.
                    Try
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

                        ' The typed text is replaced by the real material code. A barcode or
                        ' identification typed by the user therefore becomes, for example, "150",
                        ' and every later call in this method uses that code.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        ' X_Unidade_Inteira is form-wide state. txt_NrQuantidade_Apontada_KeyPress
                        ' reads it to decide whether decimal input is allowed, so a material has
                        ' to be chosen before the quantity is typed.
                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        '-----------------------------------------------------------------------------------------------------------------------------------------
                        'DEFINE A FICHA TÉCNICA DO ITEM
                        Call Get_Ficha_Tecnica()
                        '-----------------------------------------------------------------------------------------------------------------------------------------
                    End If

                    ' This runs whether or not a material was found. If nothing matched,
                    ' txt_Produto still holds the typed text. TryParse leaves cdProduto at 0 when
                    ' that text is not a whole number, for example "1.5".
                    Dim cdProduto As Integer
                    Integer.TryParse(txt_Produto.Text, cdProduto)

                    ConfiguraCamposLote()
                    ' Lot data is loaded only for materials that use lot control. The arguments
                    ' tie the lookup to this entry, to the consumption table and to the
                    ' LotesIndisponiveis collection.
                    If _loteServico.UsaControleLote(cdProduto) Then
                        CarregarDadosLote(ed_Entrada.Text,
                                          txt_Produto.Text,
                                          txt_Lote.Text,
                                          lbl_Lote.Text,
                                          LotesIndisponiveis,
                                          "TBL_ORDEM_PRODUCAO_CONSUMO",
                                          True,
                                          False,
                                          Nothing)

                        ' A lot filled in by CarregarDadosLote satisfies the required-lot rule, so
                        ' the error set earlier by txt_Lote_Validating is passed an empty message
                        ' here.
                        If Not String.IsNullOrEmpty(txt_Lote.Text) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        'VERIFICA DISPONÍBILIDADE LOTE ATUAL
                        If _loteServico.ObterTipoBuscaLoteAutomatica() <> TipoBuscaAutomaticaLote.Nenhum Then
                            ' loteIndisponivel is emptied before the availability check so that it
                            ' starts fresh instead of keeping what an earlier material left.
                            loteIndisponivel = ""

                            ' CInt throws when ed_Entrada does not hold a number; the outer Catch
                            ' reports the exception.
                            VerificarDisponibilidadeLote(CInt(ed_Entrada.Text)) 'LOTES INDISPONIVEIS
                        End If
                    End If

                    Finally
                        Fechar_Recordset(X_RecordSet)
                    End Try
                    X_RecordSet = Nothing
                End With
            Else
                ' Non-numeric text clears both labels and shows the error, but e.Cancel is not
                ' set, so the user can leave the field.
                lbl_Produto.Text = ""
                lbl_Unidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared materials search. frm_Nome tells the search which field to return to, and
    ''' the substitute button adds a suffix to the same name. Afterwards the unit flag and technical
    ''' sheet are recomputed from whatever txt_Produto holds then.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As System.EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            '-----------------------------------------------------------------------------------------------------------------------------------------
            'DEFINE A FICHA TÉCNICA DO ITEM
            Call Get_Ficha_Tecnica()
            '-----------------------------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Substituto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto_Substituto.GotFocus
        Call ComFocus(Me, txt_Produto_Substituto, "Código do Produto Substituto.", 0)
    End Sub

    Private Sub txt_Produto_Substituto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto_Substituto.LostFocus
        Call SemFocus(Me, txt_Produto_Substituto, 1)
    End Sub

    Private Sub txt_Produto_Substituto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto_Substituto.KeyPress
        ' Each key is passed through Numeros, and the character it returns replaces the typed one,
        ' so the key filtering rules live in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the substitute material with the same produced-product rule, the same searches and
    ''' the same branch filter as the main material. The field is optional. Only the code and the
    ''' description are filled in: no unit flag, technical sheet or lot data is loaded for the
    ''' substitute.
    ''' </summary>
    Private Sub txt_Produto_Substituto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto_Substituto.Validating
        Try
            ' An empty substitute is allowed and just clears its label, with no error.
            If txt_Produto_Substituto.Text = "" Then
                lbl_Produto_Substituto.Text = ""
                Exit Sub
            End If

            If txt_Produto_Substituto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto_Substituto.Text) Then
                ' A substitute also may not be a product produced by the same entry and item.
                If Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & ed_Entrada.Text & " AND CD_MATERIAL  = " & txt_Produto_Substituto.Text & " AND CD_ITEM = " & ed_Item_Producao.Text) > 0 Then
                    MsgBox("Código do Produto não pode ser Igual ao Produto Produzido.", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, My.Application.Info.Title)
                    txt_Produto_Substituto.Text = ""
                    lbl_Produto_Substituto.Text = ""
                    e.Cancel = True
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim X_RecordSet As New Recordset
                Dim X_Select As String

                With X_RecordSet
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_Select = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA " &
                               "FROM DBO.SEL_MATERIAIS " &
                               "WHERE (CD_MATERIAL = " & txt_Produto_Substituto.Text & " OR CD_CODBARRA = '" & txt_Produto_Substituto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto_Substituto.Text & "') AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, X_RecordSet, X_Select)
                    X_Select = String.Empty

                    'Quando não encontra pelos métodos acima, verifica se encontra pelo campo 'Código de identificação' da tabela de Materiais Vinculados 
                    If X_Pesquisa_Cod_Identificacao_Vinculado AndAlso .RecordCount = 0 Then
                        If .State = 1 Then
                            .Close()
                        End If
                        X_Select = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA " &
                                   "FROM DBO.SEL_MATERIAIS " &
                                   "WHERE (CD_MATERIAL = " & txt_Produto_Substituto.Text & " OR CD_CODBARRA = '" & txt_Produto_Substituto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto_Substituto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto_Substituto.Text, False, False) & ") AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, X_RecordSet, X_Select)
                        X_Select = String.Empty
                    End If

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The typed barcode or identification is replaced by the material's real
                        ' code.
                        txt_Produto_Substituto.Text = .Fields("CD_MATERIAL").Value
                        lbl_Produto_Substituto.Text = .Fields("DS_MATERIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' There is no Try/Finally here, so the recordset is closed only when the steps
                    ' above it finish without an exception.
                    .Close()
                    X_RecordSet = Nothing
                End With
            Else
                lbl_Produto_Substituto.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The "_Substituto" suffix on frm_Nome lets the search form send its choice to the substitute
    ''' field instead of the main product field.
    ''' </summary>
    Private Sub btn_Produto_Substituto_Click(sender As Object, e As EventArgs) Handles btn_Produto_Substituto.Click
        Try
            frm_Nome = Name & "_Substituto"
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar button works the same way: Busca_Descricao_Tecla turns the configured key code
    ''' into a key name, and SendKeys sends it in braces, as in "{F2}". The form's own keyboard
    ''' handling then performs the action, so a button and its shortcut always run the same code.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The information button sends the key configured in Cd_InfoTab.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exit also goes through the keyboard path, so whatever the key handler checks before closing
    ''' also applies to this button.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Apontada_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Apontada, "Informa a Quantidade.", 0)
    End Sub


    Private Sub txt_NrQuantidade_Apontada_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Apontada, 1)
    End Sub


    ''' <summary>
    ''' Decimal input is allowed only when the selected material's unit is not whole. NumerosD also
    ''' receives the active control's current text, while Numeros looks only at the key.
    ''' </summary>
    Private Sub txt_NrQuantidade_Apontada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Apontada.KeyPress
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub


    ''' <summary>
    ''' Reformats the form's fields and clears the quantity error once the value is positive. A
    ''' value equal to txt_DescCampo skips all checks.
    ''' </summary>
    Private Sub txt_NrQuantidade_Apontada_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Apontada.Validating
        Try
            If txt_NrQuantidade_Apontada.Text = txt_DescCampo Then Exit Sub

            ' The quantity field's Enabled state is passed on, whereas the cost field always
            ' passes False.
            Call Formata_Campos(txt_NrQuantidade_Apontada.Enabled)

            ' The text is compared with a number through VB's implicit conversion. Text that
            ' cannot be converted throws, and the Catch reports it. Zero or a negative value
            ' leaves any existing error in place.
            If txt_NrQuantidade_Apontada.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCusto_Apontado_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Apontado.GotFocus
        Call ComFocus(Me, txt_VlCusto_Apontado, "Informa o Valor do Custo Apontado.", 0)
    End Sub


    Private Sub txt_VlCusto_Apontado_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Apontado.LostFocus
        Call SemFocus(Me, txt_VlCusto_Apontado, 1)
    End Sub


    Private Sub txt_VlCusto_Apontado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCusto_Apontado.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub


    ''' <summary>
    ''' Same pattern as the quantity field: format the fields, then clear the cost error only for a
    ''' positive value.
    ''' </summary>
    Private Sub txt_VlCusto_Apontado_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCusto_Apontado.Validating
        Try
            If txt_VlCusto_Apontado.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos(False)

            ' As with the quantity, non-numeric text throws during the implicit conversion and
            ' goes to Trata_Erros.
            If txt_VlCusto_Apontado.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlCusto_Apontado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing the configured search key in the product field runs the same path as the search
    ''' button, including the unit and technical sheet refresh.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row into the form for viewing or editing.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Without rows CurrentRow would be Nothing, so reading its cells would throw.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Both Codigo_Pesquisado and Codigo_Item_Pesquisado take the same CD_ITEM cell.
            ' Localizar reads them, together with Linha_Atual, which keeps the grid position.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Codigo_Item_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' Checks the lot code against the lots view and shows its description. An empty lot shows the
    ''' required error but does not cancel, so focus can still move.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Try
            If txt_Lote.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Lote.Text = txt_DescCampo Then Exit Sub

            ' The lot is compared without quotes, so only numeric text is searched. The KeyPress
            ' filter normally keeps the field numeric.
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim X_RecordSet As New Recordset
                Dim X_Select As String

                With X_RecordSet
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only the lot code is used here. Branch, material and availability are not
                    ' checked in this method; those are handled by the lot loading in the product
                    ' validation.
                    X_Select = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, X_RecordSet, X_Select)
                    X_Select = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown lot keeps focus in the field until it is corrected or
                        ' cleared.
                        e.Cancel = True
                    Else
                        lbl_Lote.Text = .Fields("DS_LOTE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    X_RecordSet = Nothing
                End With
            Else
                ' Non-numeric text clears the label and passes an empty message for the lot error.
                lbl_Lote.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
