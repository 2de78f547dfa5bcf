' Fills a product's measurement fields from its catalog record and keeps quantity, covered area
' and dimensions consistent while the user edits them. Verifica_Produto gets the product code
' through ObterSqlProduto, which reads it from whichever calling form Variaveis.frm_Chamou names.
' It reads the material row, keeps its minimums and mode flags in form state, and pre-fills the
' text boxes for the first mode flag that is set. When the product's unit enables total-area
' calculation (xRealizarCalculoAreaTotal), the quantity, height and width Validating handlers
' rebuild the area, and editing the area rebuilds the quantity; each path ends by halving the area
' into the two side boxes and calling Formata_Campos. Focus and keypress handlers pass work to
' shared helpers, and F5 opens the lot-stock lookup.
Imports System.Globalization
Imports System.Text
Imports ADODB

Partial Public Class frm_Calcular_Metros_Cubicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a comma-separated note of the weight parameters, listing only fields whose value
    ''' parses above zero, then the result after "=". For example, length 2, width 0, thickness 5,
    ''' density 7,85, cut 0 and result 10 give "Comprimento = 2 (MTS), Espessura = 5 (MM), Densidade
    ''' = 7,85, = 10". Each Decimal.Parse throws on empty or non-numeric text, so every one of the
    ''' five boxes must hold a number.
    ''' </summary>
    Private Function MontarObservacaoCalculaQuantidadePeso(resultadoQuantidade As Decimal) As String
        ' The pt-BR culture is used only to test each value, so a comma is the decimal separator
        ' whatever the machine culture is; the box text itself goes into the note unchanged.
        Dim cultura As New CultureInfo("pt-BR")
        Dim separador As String = ", "
        Dim matriz As String() = {
            If(Decimal.Parse(txt_NrComprimento.Text, cultura) > 0, $"Comprimento = {txt_NrComprimento.Text} (MTS)", Nothing),
            If(Decimal.Parse(txt_NrLargura.Text, cultura) > 0, $"Largura = {txt_NrLargura.Text} (CM)", Nothing),
            If(Decimal.Parse(txt_NrEspessura.Text, cultura) > 0, $"Espessura = {txt_NrEspessura.Text} (MM)", Nothing),
            If(Decimal.Parse(txt_NrDensidade.Text, cultura) > 0, $"Densidade = {txt_NrDensidade.Text}", Nothing),
            If(Decimal.Parse(txt_NrCorte.Text, cultura) > 0, $"Corte = {txt_NrCorte.Text}", Nothing),
            If(resultadoQuantidade > 0, $"= {resultadoQuantidade}", Nothing)}

        ' Nothing entries are removed before joining, so skipped fields leave no empty gaps
        ' between separators; if every value is zero the note is an empty string.
        Return String.Join(separador, matriz.Where(Function(p) p IsNot Nothing))
    End Function

    Private Sub txt_NrAreaAtendida_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAreaAtendida.GotFocus
        ' Focus entry and exit go through the shared ComFocus and SemFocus helpers with a prompt
        ' text and a trailing number; length, width and thickness pass 2 on exit, while quantity
        ' and height pass 1.
        ComFocus(Me, txt_NrAreaAtendida, "Área Atendida.", 0)
    End Sub

    Private Sub txt_NrComprimento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrComprimento.GotFocus
        ComFocus(Me, txt_NrComprimento, "Comprimento do Produto.", 0)
    End Sub

    Private Sub txt_NrComprimento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrComprimento.LostFocus
        SemFocus(Me, txt_NrComprimento, 2)
    End Sub

    Private Sub txt_NrComprimento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrComprimento.KeyPress
        ' The typed character is replaced by whatever Funcoes.NumerosD returns for its code and
        ' the active control's current text; every numeric box in the form filters its keys with
        ' this same line.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrComprimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrComprimento.Validating
        Try

            ' When the text equals Variaveis.txt_DescCampo the handler returns before formatting;
            ' the area handler writes this same value to stop its own recalculation.
            If txt_NrComprimento.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            ' Exceptions go to Trata_Erros with the handler's name appended instead of
            ' propagating, and e.Cancel is never set, so focus still leaves the box.
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrEspessura_GotFocus(sender As Object, e As EventArgs) Handles txt_NrEspessura.GotFocus
        ComFocus(Me, txt_NrEspessura, "Espessura do Produto.", 0)
    End Sub

    Private Sub txt_NrEspessura_LostFocus(sender As Object, e As EventArgs) Handles txt_NrEspessura.LostFocus
        SemFocus(Me, txt_NrEspessura, 2)
    End Sub

    Private Sub txt_NrEspessura_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrEspessura.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrEspessura_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrEspessura.Validating
        Try

            If txt_NrEspessura.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        ComFocus(Me, txt_NrQuantidade, "Informe a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        ' F5 records this form's name in Variaveis.frm_Chamou, the same global ObterSqlProduto
        ' reads to find the calling form, and then opens the lot-stock lookup centred.
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            Variaveis.frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try

            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' For whole-number units (xUnidadeInteira) the quantity is rounded up, so 2.3 becomes
            ' 3 and -2.3 becomes -2; otherwise it is only reparsed. Parsing here uses the current
            ' culture.
            txt_NrQuantidade.Text = If(xUnidadeInteira, Math.Ceiling(Decimal.Parse(txt_NrQuantidade.Text)).ToString(), Decimal.Parse(txt_NrQuantidade.Text).ToString())
            Formata_Campos()

            ' With total-area calculation on, a new quantity updates the area to height × width ×
            ' quantity, for example 2 × 1.5 × 3 = 9, and each side box then gets 4.5.
            If xRealizarCalculoAreaTotal Then
                txt_NrAreaAtendida.Text = ObterCalculoPorProduto().ToString()
                CalcularLadosAreaTotal()
            End If

            ' Formata_Campos runs a second time so the area and side values written just above are
            ' formatted too.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrAltura_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAltura.GotFocus
        ComFocus(Me, txt_NrAltura, "Informe a Altura.", 0)
    End Sub

    Private Sub CalcularLadosAreaTotal()
        ' Both side boxes receive half the area, so an area of 9 gives 4.5 and 4.5; the division
        ' result is written with no rounding.
        txtAlturaAreaAtendida.Text = (Decimal.Parse(txt_NrAreaAtendida.Text) / 2).ToString()
        txtLarguraAreaAtendida.Text = (Decimal.Parse(txt_NrAreaAtendida.Text) / 2).ToString()
    End Sub

    Private Sub txt_NrAltura_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAltura.LostFocus
        SemFocus(Me, txt_NrAltura, 1)
    End Sub

    Private Sub txt_NrAltura_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NrAltura.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            Variaveis.frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txt_NrAltura_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAltura.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAltura_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAltura.Validating
        Try

            If txt_NrAltura.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' A height change rebuilds the area from the current quantity; unlike the quantity
            ' handler, the typed value itself is not rounded.
            If xRealizarCalculoAreaTotal Then
                txt_NrAreaAtendida.Text = ObterCalculoPorProduto().ToString()
                CalcularLadosAreaTotal()
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrLargura_GotFocus(sender As Object, e As EventArgs) Handles txt_NrLargura.GotFocus
        ComFocus(Me, txt_NrLargura, "Informe a Largura.", 0)
    End Sub

    Private Sub txt_NrLargura_LostFocus(sender As Object, e As EventArgs) Handles txt_NrLargura.LostFocus
        SemFocus(Me, txt_NrLargura, 2)
    End Sub

    Private Sub txt_NrLargura_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLargura.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrLargura_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura.Validating
        Try
            If txt_NrLargura.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If xRealizarCalculoAreaTotal Then
                txt_NrAreaAtendida.Text = ObterCalculoPorProduto().ToString()
                CalcularLadosAreaTotal()
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the SELECT for the current material row. The code comes from the form named in
    ''' Variaveis.frm_Chamou: the product box for item forms, the service box for service forms. If
    ''' no listed form name matches, produto stays unset.
    ''' </summary>
    Private Function ObterSqlProduto() As String
        Dim produto As String

        Select Case Variaveis.frm_Chamou
            Case "frm_Notas_Faturamento_Itens"
                produto = frm_Notas_Faturamento_Itens.txt_Produto.Text
            Case "frm_Pedidos_Itens"
                produto = frm_Pedidos_Itens.txt_Produto.Text
                ' Only for order items are quantity, height and width also copied into this form;
                ' Verifica_Produto may later overwrite height and width from the catalog.
                txt_NrQuantidade.Text = frm_Pedidos_Itens.txt_NrQuantidade.Text
                txt_NrAltura.Text = frm_Pedidos_Itens.lbl_NrAltura.Text
                txt_NrLargura.Text = frm_Pedidos_Itens.lbl_NrLargura.Text
            Case "frm_Pedidos_Rapido"
                produto = frm_Pedidos_Rapido.txt_Produto.Text
            Case "frm_Pedidos_Balcao"
                produto = frm_Pedidos_Balcao.txt_Produto.Text
            Case "frm_Orcamentos_Itens"
                produto = frm_Orcamentos_Itens.txt_Produto.Text
            Case "frm_Orcamentos_Balcao"
                produto = frm_Orcamentos_Balcao.txt_Produto.Text
            Case "frm_Outras_Notas_Itens"
                produto = frm_Outras_Notas_Itens.txt_Produto.Text
            Case "frm_Orcamentos_Servicos"
                produto = frm_Orcamentos_Servicos.txt_Servico.Text
            Case "frm_Notas_Faturamento_Servicos"
                produto = frm_Notas_Faturamento_Servicos.txt_Servico.Text
            Case "frm_Outras_Notas_Servicos"
                produto = frm_Outras_Notas_Servicos.txt_Servico.Text
            Case "frm_Pedidos_Servicos"
                produto = frm_Pedidos_Servicos.txt_Servico.Text
            Case "frm_Ordem_Servico_Produtos"
                produto = frm_Ordem_Servico_Produtos.txt_Produto.Text
            Case "frm_Notas_Faturamento_Simplificado"
                produto = frm_Notas_Faturamento_Simplificado.txt_Produto.Text
        End Select

        Dim codigoProduto As Long

        Dim script As New StringBuilder()
        script.AppendLine("SELECT CD_MATERIAL, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, NR_ALTURA_MINIMA, NR_LARGURA_MINIMA, NR_METRO_QUADRADO_MINIMO,")
        script.AppendLine("NR_LARGURA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, CD_UNIDADE, NR_AREA_ATENDIDA, NR_INDICE_CALCULO_QUANTIDADE_PESO, NR_DENSIDADE, NR_CORTE")
        ' A code that does not parse as a Long becomes the literal NULL; with standard NULL
        ' comparison that matches no row, so the recordset is empty and the field filling in
        ' Verifica_Produto is skipped.
        script.AppendLine($"FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = {If(Long.TryParse(produto, codigoProduto), codigoProduto.ToString(), "NULL")}")

        Return script.ToString()
    End Function

    Private Sub Verifica_Produto()
        Dim rs As Recordset = Nothing
        Try
            ' The status text is set and DoEvents runs so the message is painted before the query
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações do Produto."
            Application.DoEvents()

            rs = New Recordset
            rs.ActiveConnection = ConexaoBd.CnBanco
            rs.CursorLocation = CursorLocationEnum.adUseClient
            Dim sql As String = ObterSqlProduto()
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, ObterSqlProduto())

            ' Fields are read only when a row exists; the minimums and mode flags go into
            ' form-level state for use elsewhere in the class.
            If rs.RecordCount > 0 Then
                Nr_Largura_Minima = rs.Fields("NR_LARGURA_MINIMA").Value
                Nr_Altura_Minima = rs.Fields("NR_ALTURA_MINIMA").Value
                Nr_Metro_Quadrado_Minimo = rs.Fields("NR_METRO_QUADRADO_MINIMO").Value
                X_Metro_Quadrado = rs.Fields("X_CALCULA_METRO_QUADRADO").Value
                X_Metro_Cubico = rs.Fields("X_CALCULA_METRO_CUBICO").Value
                X_Metro_Linear = rs.Fields("X_CALCULA_METRO_LINEAR").Value
                X_Quantidade_Peso = rs.Fields("X_CALCULA_QUANTIDADE_PESO").Value
                txt_NrIndicePeso.Text = rs.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value

                Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()
                ' The total-area flag comes from the product's unit row in TBL_MATERIAIS_UNIDADE,
                ' not from the material, and it gates the recalculation in every Validating
                ' handler.
                xRealizarCalculoAreaTotal = repositorio.BuscarPorQuery(Of Boolean)($"SELECT X_REALIZAR_CALCULO_PELA_AREA_TOTAL FROM TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = {rs.Fields("CD_UNIDADE").Value}")

                ' The mode checks are ordered and exclusive: a material with several flags set is
                ' filled only by the first of cubic, square, linear and weight. Cubic mode hides
                ' the minimum labels and fills all four dimensions.
                If rs.Fields("X_CALCULA_METRO_CUBICO").Value = True Then
                    lbl_NrAltura_Minima.Visible = False
                    lbl_NrLargura_Minima.Visible = False
                    txt_NrAltura.Text = rs.Fields("NR_ALTURA").Value
                    txt_NrLargura.Text = rs.Fields("NR_LARGURA").Value
                    txt_NrComprimento.Text = rs.Fields("NR_COMPRIMENTO").Value
                    txt_NrEspessura.Text = rs.Fields("NR_ESPESSURA").Value
                ElseIf rs.Fields("X_CALCULA_METRO_QUADRADO").Value = True Then
                    ' Square mode shows the minimum height and width read above next to their
                    ' boxes.
                    lbl_NrAltura_Minima.Text = "Altura Mínima: " + Nr_Altura_Minima
                    lbl_NrLargura_Minima.Text = "Largura Mínima: " + Nr_Largura_Minima
                    lbl_NrAltura_Minima.Visible = True
                    lbl_NrLargura_Minima.Visible = True
                    txt_NrAltura.Text = rs.Fields("NR_ALTURA").Value
                    txt_NrLargura.Text = rs.Fields("NR_LARGURA").Value

                    ' The starting area is the catalog height times width for one piece when
                    ' total-area calculation is on, otherwise "0"; for example 2 × 1.5 gives 3,
                    ' and each side box gets 1.5.
                    txt_NrAreaAtendida.Text = If(xRealizarCalculoAreaTotal, rs.Fields("NR_ALTURA").Value * rs.Fields("NR_LARGURA").Value, "0")
                    txtAlturaAreaAtendida.Text = Decimal.Parse(txt_NrAreaAtendida.Text) / 2
                    txtLarguraAreaAtendida.Text = Decimal.Parse(txt_NrAreaAtendida.Text) / 2

                    ' xUnidadeInteira is refreshed only in square-metre mode; the other modes keep
                    ' whatever value it already had.
                    xUnidadeInteira = ArredondarQuantidadeProduto(rs.Fields("CD_MATERIAL").Value.ToString())
                ElseIf rs.Fields("X_CALCULA_METRO_LINEAR").Value = True Then
                    ' Linear mode fills only the length.
                    txt_NrComprimento.Text = rs.Fields("NR_COMPRIMENTO").Value
                ElseIf rs.Fields("X_CALCULA_QUANTIDADE_PESO").Value = True Then
                    ' Weight mode fills the five parameters that
                    ' MontarObservacaoCalculaQuantidadePeso reports.
                    txt_NrComprimento.Text = rs.Fields("NR_COMPRIMENTO").Value
                    txt_NrLargura.Text = rs.Fields("NR_LARGURA").Value
                    txt_NrEspessura.Text = rs.Fields("NR_ESPESSURA").Value
                    txt_NrDensidade.Text = rs.Fields("NR_DENSIDADE").Value
                    txt_NrCorte.Text = rs.Fields("NR_CORTE").Value
                End If

                Application.DoEvents()
            End If

            rs.Close()
            rs = Nothing

            ' These checks also run when no row was found; a minimum that is missing or not
            ' numeric becomes 0, so both minimums hold a number afterwards.
            If Not IsNumeric(Nr_Altura_Minima) Then
                Nr_Altura_Minima = 0
            End If

            If Not IsNumeric(Nr_Largura_Minima) Then
                Nr_Largura_Minima = 0
            End If

            Formata_Campos()

            ' Quantity is preselected only when its box is enabled, so typing replaces it.
            If txt_NrQuantidade.Enabled = True Then txt_NrQuantidade.SelectAll()

        Catch ex As Exception
            ' On failure the recordset is closed through Fechar_Recordset; on success it was
            ' already closed and cleared above.
            Fechar_Recordset(rs)
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the X_INTEIRA flag of the material's unit, found by joining the material to its
    ''' unit; Verifica_Produto stores it in xUnidadeInteira, which makes quantities round up.
    ''' </summary>
    Private Function ArredondarQuantidadeProduto(codigoProduto As String) As Boolean
        Dim script As New StringBuilder()
        script.AppendLine("SELECT X_INTEIRA FROM TBL_MATERIAIS")
        script.AppendLine("JOIN TBL_MATERIAIS_UNIDADE")
        script.AppendLine("	ON TBL_MATERIAIS_UNIDADE.CD_UNIDADE = TBL_MATERIAIS.CD_UNIDADE")
        script.AppendLine($"WHERE TBL_MATERIAIS.CD_MATERIAL = {codigoProduto}")

        Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Return repositorio.BuscarPorQuery(Of Boolean)(script.ToString())
    End Function

    Private Sub txtAreaAtendida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAreaAtendida.Validating
        Try

            ' An empty area is set to Variaveis.txt_DescCampo, so the handler stops at the check
            ' below without calculating.
            If txt_NrAreaAtendida.Text = "" Then
                txt_NrAreaAtendida.Text = Variaveis.txt_DescCampo
            End If

            ' Both checks run before ObterCalculoPorArea divides by height × width. A zero shows a
            ' message, resets the area and moves focus, so the exit below avoids dividing by zero;
            ' if both are zero, both messages appear and focus ends on width.
            If Decimal.Parse(txt_NrAltura.Text) = 0 Then
                MsgBox("A altura deve ser maior que zero!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                txt_NrAreaAtendida.Text = Variaveis.txt_DescCampo
                txt_NrAltura.Focus()
            End If

            If Decimal.Parse(txt_NrLargura.Text) = 0 Then
                MsgBox("A largura deve ser maior que zero!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                txt_NrAreaAtendida.Text = Variaveis.txt_DescCampo
                txt_NrLargura.Focus()
            End If


            If txt_NrAreaAtendida.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' With total-area calculation on, quantity is derived from the area; for example area
            ' 9 at 2 × 1.5 gives 3, and the side boxes get 4.5 each.
            If xRealizarCalculoAreaTotal Then
                txt_NrQuantidade.Text = ObterCalculoPorArea().ToString()
                CalcularLadosAreaTotal()
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtAreaAtendida_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NrAreaAtendida.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            Variaveis.frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txtAreaAtendida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAreaAtendida.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Function ObterCalculoPorProduto() As Decimal
        ' Formata_Campos runs first so the boxes are parsed in formatted form; the result is the
        ' area covered by the given number of pieces, parsed with the current culture.
        Formata_Campos()
        Return Decimal.Parse(txt_NrAltura.Text) * Decimal.Parse(txt_NrLargura.Text) * Decimal.Parse(txt_NrQuantidade.Text)
    End Function

    ''' <summary>
    ''' Inverse of ObterCalculoPorProduto; callers must make sure height and width are non-zero,
    ''' which the area handler checks.
    ''' </summary>
    Private Function ObterCalculoPorArea() As Decimal
        Formata_Campos()
        ' Quantity is the entered area divided by one piece's height times width. For example,
        ' height 2, width 1.5 and area 9 give 9 / 3 = 3. For whole-number units the result is
        ' rounded up, so 2.5 gives 3, as typed quantities are.
        Dim resultadoArea As Decimal = Decimal.Parse(txt_NrAreaAtendida.Text) / (Decimal.Parse(txt_NrAltura.Text) * Decimal.Parse(txt_NrLargura.Text))
        Return If(xUnidadeInteira, Math.Ceiling(resultadoArea), resultadoArea)
    End Function

    ''' <summary>
    ''' F5 in the area height box opens the same lot-stock lookup as the quantity, height and area
    ''' boxes.
    ''' </summary>
    Private Sub txtAlturaAreaAtendida_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtAlturaAreaAtendida.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            Variaveis.frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub
End Class
