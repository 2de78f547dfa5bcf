' Handles the controls of a stock-output entry form: it validates the product, lot, quantity and
' cost fields, fills in their defaults from the database, and saves an item after confirmation.
' Toolbar clicks are turned into the configured shortcut keystrokes. Validating the product starts
' the main chain. It looks up the material, then a default lot, then a lot check when the company
' uses lot control, then a default warehouse, and finally sets up the lot controls. Enter in the
' lot box, or in the total cost box while the lot box is disabled, asks to confirm and calls
' Gravar(0). Before opening search or query forms, handlers set shared variables such as frm_Nome,
' frm_Chamou, Codigo_Pesquisado and Linha_Atual.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports dalroLor.AlmoxarifadoRepositorio

Partial Public Class frm_Fracionamento_Saida
    Inherits Form


#Region "Botões do Menu"

    ''' <summary>
    ''' No Handles clause, so it runs only when called, for example from txt_Produto_KeyDown. It
    ''' stores this form's name in the shared frm_Nome before it opens the material search form.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            ' The error text plus the current method name goes to Trata_Erros, and the exception
            ' is not rethrown, so the event ends without propagating it.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar buttons do no work themselves. Each looks up the key configured for its action
    ''' and sends it as a keystroke, so a click and the shortcut key reach the same key handling.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' SendKeys syntax puts named keys such as F2 inside braces, so Busca_Descricao_Tecla
            ' must return a name SendKeys accepts; an unknown name makes Send throw, which lands
            ' in the catch.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the Cd_InfoTab code, not a code named after the button.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Início dos Componentes"

    ''' <summary>
    ''' ComFocus receives the hint text for this box, and SemFocus undoes it when focus leaves.
    ''' </summary>
    Private Sub txt_NrQuantidade_Apontada_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Apontada, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Apontada_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Apontada, 1)
    End Sub

    Private Sub txt_NrQuantidade_Apontada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Apontada.KeyPress
        ' NumerosD gets the typed character's code and the text already in the active control,
        ' which during KeyPress is this box; the code it returns replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' A failed lookup is the only case that sets e.Cancel and keeps focus here. An empty box gets
    ''' a required-field mark but focus may still leave.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo is left as it is and no lookup runs.
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is queried, because the SQL below compares CD_MATERIAL with the
            ' text unquoted.
            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status text repaint before the blocking query runs.
                System.Windows.Forms.Application.DoEvents()

                Dim cn As New Recordset
                Dim RC As Recordset
                Dim SQL As String
                ' RC and cn refer to the same Recordset. A client-side cursor is set so that
                ' RecordCount returns the real row count after the open.
                RC = cn
                RC.ActiveConnection = CnBanco
                RC.CursorLocation = CursorLocationEnum.adUseClient
                Try
                ' The text is matched as a material code, a barcode or an identification code,
                ' limited to the filial in frm_Fracionamento.ed_Filial and to active items.
                ' CD_FILIAL_MATERIAL must be null or contain Codigo_Filial as a whole
                ' semicolon-separated entry. With Codigo_Filial 3, the values '3', '1;3', '3;5'
                ' and '1;3;5' match, but '13' and '1;13' do not.
                SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS_PESQUISA WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (CD_FILIAL = " & frm_Fracionamento.ed_Filial.Text & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, SQL)
                SQL = String.Empty

                ' The fallback runs only when X_Pesquisa_Cod_Identificacao_Vinculado is set and
                ' the first query found nothing. The recordset is closed when open (State 1) so
                ' the same object can be reopened with extra criteria from
                ' Get_Materiais_Codigo_Identificacao inside the OR group.
                If X_Pesquisa_Cod_Identificacao_Vinculado Then
                    If RC.RecordCount = 0 Then
                        If RC.State = 1 Then
                            RC.Close()
                        End If

                        SQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS_PESQUISA WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (CD_FILIAL = " & frm_Fracionamento.ed_Filial.Text & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, SQL)
                        SQL = String.Empty
                    End If
                End If

                ' With no match, e.Cancel keeps focus on the product box. The Exit Sub still runs
                ' the Finally block, which closes the recordset.
                If RC.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                Else
                    ' When several rows match, for example a barcode on one material and a code on
                    ' another, the first row wins.
                    lbl_Produto.Text = RC.Fields("DS_MATERIAL").Value
                    lbl_Unidade.Text = RC.Fields("DS_ABREVIATURA").Value
                    ' A barcode or identification code in the box is replaced by the material
                    ' code, so the CInt calls below get a plain integer.
                    txt_Produto.Text = RC.Fields("CD_MATERIAL").Value
                    ' The unit cost starts from the material's average cost.
                    txt_VlCusto_Unitario.Text = RC.Fields("VL_CUSTO_MEDIO").Value

                    ' Passing an empty message clears the error mark on the box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' A nonzero default lot fills the lot code and its description. Zero clears both.
                Dim CodigoLote = MaterialRepositorio.OterCodigoLotePadraoMaterial(CInt(txt_Produto.Text),
                                                              Codigo_Empresa,
                                                              Codigo_Filial)

                If (CodigoLote <> 0) Then
                    txt_Lote.Text = CodigoLote

                    lbl_Lote.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_LOTE FROM TBL_LOTES WHERE CD_LOTE = {CodigoLote}")
                Else
                    txt_Lote.Text = ""
                    lbl_Lote.Text = ""
                End If

                ' AndAlso means the company flag is queried only when no default lot exists. CBool
                ' turns the returned text into a Boolean; numeric text such as 1 or 0 converts,
                ' and nonzero gives True.
                If (CodigoLote = 0) AndAlso
                    CBool(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}")) Then


                    ' The lot boxes, LotesIndisponiveis and the table name are handed to
                    ' Funcoes.CarregarDadosLote. The check below then reads txt_Lote.Text again to
                    ' see whether a lot is now filled.
                    Call Funcoes.CarregarDadosLote(ed_Entrada.Text,
                                                   txt_Produto.Text,
                                                   txt_Lote.Text,
                                                   lbl_Lote.Text,
                                                   LotesIndisponiveis,
                                                   "TBL_FRACIONAMENTO_PRODUCAO_SAIDA",
                                                   True,
                                                   False,
                                                   Nothing)

                    If (txt_Lote.Text <> "") Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If

                ' A non-numeric product text is passed as 0. The second argument is always 0 here.
                Dim CodigoAlmoxarifado =
                    New Mivorio.Empresarial.Repositorio.Materiais.AlmoxarifadoRepositorio(RepositorioBaseEmpresarial.ObterInstancia).OterAlmoxarifadoPadraoMaterial(
                                                   CInt(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0)),
                                                   0,
                                                   CInt(Codigo_Empresa),
                                                   CInt(Codigo_Filial))

                ' The warehouse fields are cleared first, so values from a previous product do not
                ' remain when neither default applies.
                txt_Almoxarifado.Text = ""
                lbl_Almoxarifado.Text = ""

                If (CodigoAlmoxarifado > 0) Then
                    txt_Almoxarifado.Text = CodigoAlmoxarifado

                    lbl_Almoxarifado.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {CodigoAlmoxarifado}")
                Else
                    ' The global default warehouse is used only when the material has none and
                    ' Cod_Almoxarifado_Padrao is numeric.
                    If IsNumeric(Cod_Almoxarifado_Padrao) Then
                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If
                End If

                ' Runs after the lot box and description are filled. Whatever enabled state
                ' txt_Lote ends with decides whether Enter in the total cost box saves the item.
                _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text,
                                                            Label32,
                                                            txt_Lote,
                                                            lbl_Lote,
                                                            btn_Lote,
                                                            False)

                Finally
                    ' Runs on every path out of the Try, including the no-match exit and
                    ' exceptions.
                    Fechar_Recordset(RC)
                End Try
                cn = Nothing
                RC = Nothing
            ElseIf txt_Produto.Text <> "" Then
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    lbl_Unidade.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Produto.Text = ""
                lbl_Unidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Not reached on the early exits above, so fields are reformatted only after a
            ' completed check.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A value above zero clears the quantity's error mark; zero or a negative value leaves any
    ''' existing mark. Text that CDbl cannot convert goes to the catch, which reports it without
    ''' cancelling, so focus can leave.
    ''' </summary>
    Private Sub txt_NrQuantidade_Apontada_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Apontada.Validating
        Try
            If txt_NrQuantidade_Apontada.Text = txt_DescCampo Then
                Exit Sub
            End If

            If CDbl(txt_NrQuantidade_Apontada.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key configured in Cd_Campo_Pesq opens the material search, just as btn_Produto
    ''' would.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Itens"

    ''' <summary>
    ''' The row's CD_ITEM and index are stored in the shared Codigo_Pesquisado and Linha_Atual
    ''' before Localizar runs.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    ''' <summary>
    ''' The search key opens the lot search. Enter reformats the fields and, after a yes, saves
    ''' through Gravar(0); a no leaves the item unsaved.
    ''' </summary>
    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Lote_Click(sender, e)
            End If

            If e.KeyCode = Keys.Enter Then
                Call Formata_Campos()
                If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Numeros gets only the character code, not the current text as NumerosD does, and its
        ' result replaces the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' An empty lot marks a required error without cancelling. An unknown numeric code cancels and
    ''' keeps focus. Non-numeric text clears the description and the mark.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Try
            If txt_Lote.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Lote.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                System.Windows.Forms.Application.DoEvents()

                Dim cn As New Recordset
                Dim SQL As String

                Dim RC As Recordset
                RC = cn
                RC.ActiveConnection = CnBanco
                RC.CursorLocation = CursorLocationEnum.adUseClient
                ' The code is concatenated unquoted, which relies on the IsNumeric check just
                ' above.
                SQL = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, SQL)
                SQL = String.Empty

                If RC.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Lote.Text = RC.Fields("DS_LOTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                End If

                RC.Close()
                cn = Nothing
                RC = Nothing
            Else
                lbl_Lote.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause; it is reached through txt_Lote_KeyDown. The lot search opens only once
    ''' the product box holds a numeric code, so a product must be chosen first.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs)
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLotes_Estoque, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' F5 opens the stock-by-lot query and stores the caller in frm_Chamou, not frm_Nome.
    ''' </summary>
    Private Sub txt_NrQuantidade_Apontada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade_Apontada.KeyDown
        If e.KeyCode = Keys.F5 Then
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txt_VlCusto_Unitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Unitario.GotFocus
        Call ComFocus(Me, txt_VlCusto_Unitario, "Valor do Custo Unitário.", 0)
    End Sub

    Private Sub txt_VlCusto_Unitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Unitario.LostFocus
        Call SemFocus(Me, txt_VlCusto_Unitario, 1)
    End Sub

    Private Sub txt_VlCusto_Unitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCusto_Unitario.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Follows the same rule as the quantity: only a value above zero clears the mark, and
    ''' unconvertible text goes to the catch.
    ''' </summary>
    Private Sub txt_VlCusto_Unitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCusto_Unitario.Validating
        Try
            If txt_VlCusto_Unitario.Text = txt_DescCampo Then
                Exit Sub
            End If

            If CDbl(txt_VlCusto_Unitario.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlCusto_Unitario, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCustoTotal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCustoTotal.GotFocus
        Call ComFocus(Me, txt_VlCustoTotal, "Valor do Custo Total.", 0)
    End Sub

    Private Sub txt_VlCustoTotal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCustoTotal.LostFocus
        Call SemFocus(Me, txt_VlCustoTotal, 1)
    End Sub

    ''' <summary>
    ''' Enter saves here only while the lot box is disabled. While it is enabled, Enter in the lot
    ''' box is the save key instead.
    ''' </summary>
    Private Sub txt_VlCustoTotal_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlCustoTotal.KeyDown
        If Not txt_Lote.Enabled Then
            If e.KeyCode = Keys.Enter Then
                Call Formata_Campos()
                If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If
        End If
    End Sub

    Private Sub txt_VlCustoTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCustoTotal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' A total above zero clears its mark, then the fields are reformatted.
    ''' </summary>
    Private Sub txt_VlCustoTotal_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCustoTotal.Validating
        Try
            If txt_VlCustoTotal.Text = txt_DescCampo Then
                Exit Sub
            End If

            If CDbl(txt_VlCustoTotal.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlCustoTotal, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Botão Histórico de Alterações"

    ''' <summary>
    ''' The change log opens only when lbl_ID holds a numeric value; otherwise the click does
    ''' nothing.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Passes the warehouse hint text to ComFocus, like the other boxes.
    ''' </summary>
    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

#End Region


End Class
