' A form for one item of an order exchange. Localizar loads an order's customer header and item
' grid. A double-click on the grid hands the chosen item to Localizar_Item. The nature (CME) and
' product boxes check their codes against the database and then pull taxes, ICMS reduction and
' stock. The shared Codigo_Pesquisado carries the code to look up into Localizar and
' Localizar_Item, and Localizar resets it to zero. frm_Nome is set before each search window opens
' so that window knows its caller, and the tax boxes re-run Formata_Campos whenever they are
' validated.
Imports System.ComponentModel
Imports Mivorio.Empresarial.TalsaRo

Partial Public Class frm_Pedidos_Troca_Item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads one order from SEL_PEDIDOS using Codigo_Pesquisado and fills the order code, customer
    ''' code and customer label. Carrega_Grid_Itens and Formata_Campos then run whether or not the
    ''' order was found.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero code means no order was chosen, so the form is left exactly as it was and no
            ' query runs.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            Dim rc As New ADODB.Recordset
            Dim SQL As String = ""

            ' The status text is set and DoEvents is called so the label repaints before the query
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With rc
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the test
                ' below relies on; an ADO server-side cursor can report -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT CD_PEDIDO, CD_CLIENTE, DS_CLIENTE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE " & _
                      "FROM DBO.SEL_PEDIDOS " & _
                      "WHERE (CD_PEDIDO = " & Codigo_Pesquisado & ")"

                ' The current method name and form name are passed along with the query, matching
                ' how errors are labelled elsewhere in this form.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc, SQL)

                SQL = String.Empty
                ' The shared code is consumed here, whether or not a row came back. For example,
                ' after looking up order 15, a later call that sets no new code stops at the zero
                ' guard.
                Codigo_Pesquisado = 0

                ' With a row present, the UF assignment below appends "" so a null DS_UF_ENTIDADE
                ' becomes an empty string, and Right keeps the last two characters, e.g. "SP".
                If .RecordCount > 0 Then

                    ' Each field is copied only when it is numeric or non-null, so a null column
                    ' leaves the box's previous text in place.
                    If IsNumeric(.Fields("CD_PEDIDO").Value) = True Then txt_Codigo.Text = .Fields("CD_PEDIDO").Value
                    If IsNumeric(.Fields("CD_CLIENTE").Value) = True Then ed_Cliente.Text = .Fields("CD_CLIENTE").Value
                    ' The label reads like "NAME  CNPJ: 123  INSC. ESTADUAL: 456  -  CITY/UF",
                    ' built from five columns of the same row.
                    If IsDBNull(.Fields("DS_CLIENTE").Value) = False Then lab_Cliente.Text = .Fields("DS_CLIENTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_ENTIDADE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_ENTIDADE").Value & "  -  " & .Fields("DS_CIDADE_ENTIDADE").Value & "/" & .Fields("DS_UF_ENTIDADE").Value

                    ' The UF is read from the DS_UF_ENTIDADE field of this order, so it does not
                    ' depend on the label text, which is not rewritten when DS_CLIENTE is null.
                    Ds_UF_Entidade = Microsoft.VisualBasic.Right(.Fields("DS_UF_ENTIDADE").Value & "", 2)
                Else
                    ' When no order matches, the message is shown and the boxes keep whatever they
                    ' held before.
                    MsgBox("NENHUM PEDIDO LOCALIZADO COM ESSE CÓDIGO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

                .Close()

            End With

            rc = Nothing

            ' Runs after the recordset is closed, so the grid and the formatting are refreshed
            ' even when the order was not found.
            Carrega_Grid_Itens()
            Formata_Campos()

        Catch EX As Exception

            Trata_Erros(EX.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the CD_ID of the current row into Codigo_Pesquisado and lets Localizar_Item act on
    ''' it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid exits before CurrentRow is read.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value

            Localizar_Item()

        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the key whose name Busca_Descricao_Tecla returns for Cd_Sair, wrapped in
            ' braces as SendKeys expects for named keys, so leaving follows the same path as
            ' pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.")
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Text equal to txt_DescCampo is skipped without a search.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text also exits, so Codigo_Pesquisado is not touched and no lookup
            ' happens.
            If IsNumeric(txt_Codigo.Text) = False Then Exit Sub

            ' The numeric check above makes this implicit string-to-number conversion succeed.
            Codigo_Pesquisado = txt_Codigo.Text

            Localizar()

        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pedido.Click
        ' Records this form as the caller before the order search window opens.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPedidos, "frm_Pedidos")

        ' Localizar then acts on whatever Codigo_Pesquisado holds; if it is still zero, the form
        ' is unchanged.
        Call Localizar()
    End Sub

    Private Sub txt_CME_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza.")

        ' Entering the box while it holds non-numeric text, such as an empty box, calls
        ' Busca_Natureza.
        If IsNumeric(txt_CME.Text) = False Then
            Call Busca_Natureza()
        End If
    End Sub

    Private Sub txt_CME_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME)
    End Sub

    Private Sub txt_CME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' The key equal to Cd_Campo_Pesq opens the same search as clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the typed nature code by choosing one of four queries. All of them require X_ATIVO =
    ''' 1, CD_TRANSACAO = 2 and the current company. With no row the box keeps focus; with a row the
    ''' description is shown and taxes are reloaded.
    ''' </summary>
    Private Sub txt_CME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If txt_CME.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                Application.DoEvents()

                Dim rc As New ADODB.Recordset
                Dim SQL As String

                With rc
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' A user code of zero takes the Else branch below, which skips both the
                    ' permission tables and the X_FATURAMENTO filter.
                    If Codigo_Usuario <> 0 Then
                        ' With nature control off, any active code of the company that is flagged
                        ' with X_FATURAMENTO = 1 is accepted.
                        If Usa_Controle_Natureza_Estoque = 0 Then
                            SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (X_ATIVO  = 1) AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                        Else
                            ' With nature control on, a numeric group code restricts the code to
                            ' the natures granted to that group.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                      "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                      "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Variaveis.Cod_Grupo_Usuario & ") " & _
                                                "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND (dbo.TBL_CME.X_ATIVO  = 1) " & _
                                                "AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            Else
                                ' Otherwise the restriction uses the natures granted to the
                                ' individual user code.
                                SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " & _
                                      "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " & _
                                      "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ") " & _
                                                "AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & txt_CME.Text & ") AND (dbo.TBL_CME.X_ATIVO  = 1) " & _
                                                "AND (dbo.TBL_CME.CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (dbo.TBL_CME.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        ' This query leaves out X_FATURAMENTO, so a code passes here even when it
                        ' is not flagged for billing.
                        SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text & " AND (X_ATIVO  = 1) AND (CD_TRANSACAO = 2) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc, SQL)

                    SQL = String.Empty

                    ' Setting e.Cancel keeps focus in the box until a code that the chosen query
                    ' returns is entered, or the box is cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Read from DS_CME, a column that all four queries return.
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)

                        ' Taxes are reloaded only after the code is accepted and the error icon is
                        ' cleared.
                        Call Get_Impostos(True)
                    End If

                    .Close()
                End With

                rc = Nothing
            Else
                ' Empty or non-numeric text clears the description and the error without
                ' cancelling, so the box can be left blank.
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        frm_Nome = Me.Name
        ' Opens the nature search with this form as caller, then reloads taxes with the same True
        ' argument that validation uses.
        Centra_Pesquisa(frm_PesqCME, "frm_CME")

        Call Get_Impostos(True)
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.")
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' An empty code shows the required-field icon and clears the description, but does not
            ' cancel, so focus may still move on.
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo is skipped without validation.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If Not ValidarProduto() Then Exit Sub

        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when ed_Produto_Trocar has a value. If TBL_MATERIAIS_ITEM_TROCA lists exchange
    ''' materials for it, the materials search is opened limited to those codes; otherwise the
    ''' normal materials search opens. The product in txt_Produto is then validated, and taxes, ICMS
    ''' reduction and stock are loaded in that order.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            If String.IsNullOrWhiteSpace(ed_Produto_Trocar.Text.Trim()) Then Exit Sub

            Dim rst As New ADODB.Recordset

            Try
                rst.ActiveConnection = ConexaoBd.CnBanco
                rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Single quotes in the code are doubled so the value stays one SQL string literal.
                rst.Open($"SELECT CD_MATERIAL_TROCA FROM TBL_MATERIAIS_ITEM_TROCA WHERE CD_MATERIAL = '{ed_Produto_Trocar.Text.Replace("'", "''")}'", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                If rst.RecordCount > 0 Then
                    ' Rows 101 and 205 become "101,205,", and the Substring below drops the
                    ' trailing comma.
                    Dim sb As New System.Text.StringBuilder

                    While Not rst.EOF
                        sb.Append($"{rst.Fields("CD_MATERIAL_TROCA").Value},")

                        rst.MoveNext()
                    End While

                    ' RecordCount > 0 guarantees at least one appended comma, so the length minus
                    ' one is never negative.
                    Variaveis.ListaCodigosProdutoPesquisado = sb.ToString().Substring(0, sb.Length - 1)
                    frm_Chamou = String.Empty
                    ' frm_Chamou is cleared and frm_Nome is given a fixed name instead of this
                    ' form's name, unlike the plain search in the Else branch.
                    frm_Nome = "ObterProdutoTroca"

                    ExibirFormularioPesquisa(Of frm_PesqMateriais)(New ExibirFormularioPesquisaOpcoes())
                Else
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")
                End If
            Finally
                ' Close runs only when the recordset is open, so a failed Open does not raise a
                ' second error from Finally.
                If rst.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rst.Close()
                End If
                rst = Nothing
            End Try

            ' If the search left no product code, the required-field icon is shown and nothing
            ' more is loaded.
            If String.IsNullOrWhiteSpace(txt_Produto.Text.Trim()) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If

            If Not ValidarProduto() Then Exit Sub

            ' Taxes are loaded with False here, where the nature box and the nature button pass
            ' True, and the ICMS reduction follows them.
            Call Get_Impostos(False)

            Call Get_Reducao_ICMS()

            Dim ds As New DataSet

            ' Stock is read for the product and the current branch, with an empty string as the
            ' third argument.
            ds = Get_Estoque_Produto(txt_Produto.Text, Variaveis.Codigo_Filial, "")

            ' The label changes only when the first table has a row; otherwise it keeps the
            ' previous product's text.
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                ' Permitted stock is stock minus pending orders; with NR_ESTOQUE 50 and
                ' NR_QUANTIDADE_PEDIDOS 12 it shows 38 with seven decimal places.
                lbl_Estoque.Text = "Estoque Disponível: " & ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString &
                                   "   Pedidos Pendentes: " & ds.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString &
                                   "  Estoque Permitido: " & Format((CDbl(ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString) - CDbl(ds.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString)), "#,#######0.0000000")
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Aliquota_ICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota_ICMS.GotFocus
        ComFocus(Me, txt_Aliquota_ICMS, "Aliquota de ICMS.")
    End Sub

    Private Sub txt_Aliquota_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMS.KeyPress
        ' NumerosD also receives the text already typed in the active control, so whether a key is
        ' kept can depend on that text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota_ICMS.LostFocus
        SemFocus(Me, txt_Aliquota_ICMS)
    End Sub

    Private Sub txt_Aliquota_ICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_ICMS.Validating
        Try
            ' Text equal to txt_DescCampo skips the update; any other value, including an empty
            ' one, makes Formata_Campos run again.
            If txt_Aliquota_ICMS.Text = txt_DescCampo Then Exit Sub

            ' Every tax box in this form ends its validation the same way, so a change in any one
            ' of them reformats all of them through Formata_Campos.
            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_PrReducao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.GotFocus
        ComFocus(Me, txt_PrReducao, "Percentual de Redução da Base de Calculo do ICMS.")
    End Sub

    Private Sub txt_PrReducao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrReducao.LostFocus
        SemFocus(Me, txt_PrReducao)
    End Sub

    Private Sub txt_PrReducao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducao.Validating
        Try
            ' Follows the same pattern as the ICMS rate box above: text equal to txt_DescCampo is
            ' skipped, anything else is reformatted.
            If txt_PrReducao.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_AliquotaIPI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.GotFocus
        ComFocus(Me, txt_AliquotaIPI, "Aliquota de IPI.")
    End Sub

    Private Sub txt_AliquotaIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaIPI.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaIPI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaIPI.LostFocus
        SemFocus(Me, txt_AliquotaIPI)
    End Sub

    Private Sub txt_AliquotaIPI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIPI.Validating
        Try
            ' Same pattern as the other tax boxes.
            If txt_AliquotaIPI.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub ed_PrMargem_ST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_PrMargem_ST.GotFocus
        ComFocus(Me, ed_PrMargem_ST, "Percentual Margem Situação Tributária.")
    End Sub

    Private Sub ed_PrMargem_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_PrMargem_ST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_PrMargem_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_PrMargem_ST.LostFocus
        SemFocus(Me, ed_PrMargem_ST)
    End Sub

    Private Sub ed_PrMargem_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_PrMargem_ST.Validating
        Try
            ' Same pattern as the other tax boxes.
            If ed_PrMargem_ST.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_AliquotaICMS_ST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_AliquotaICMS_ST.GotFocus
        ComFocus(Me, ed_AliquotaICMS_ST, "Aliquota de ICMS ST.")
    End Sub

    Private Sub txt_AliquotaICMS_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_AliquotaICMS_ST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_AliquotaICMS_ST.LostFocus
        SemFocus(Me, ed_AliquotaICMS_ST)
    End Sub

    Private Sub txt_AliquotaICMS_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_AliquotaICMS_ST.Validating
        Try
            ' Same pattern as the other tax boxes.
            If ed_AliquotaICMS_ST.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_PrReducaoST_GotFocus(sender As Object, e As EventArgs) Handles txt_PrReducaoST.GotFocus
        ComFocus(Me, txt_PrReducaoST, "Percentual de Redução da Base de Calculo do ICMS ST.")
    End Sub

    Private Sub txt_PrReducaoST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrReducaoST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducaoST_LostFocus(sender As Object, e As EventArgs) Handles txt_PrReducaoST.LostFocus
        SemFocus(Me, txt_PrReducaoST)
    End Sub

    Private Sub txt_PrReducaoST_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrReducaoST.Validating
        Try
            ' Same pattern as the other tax boxes, and it is the last of them in the form.
            If txt_PrReducaoST.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
