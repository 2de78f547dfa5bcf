' Event handlers and helpers for the receivables-title form. Typed codes for guarantor and
' accounting table are checked against the database, and their descriptions are shown. Link labels
' and search buttons open other registers or search forms. Other routines check payment forms,
' cost splits and existing installments. Queries run on the shared CnBanco connection with
' client-side ADODB recordsets opened through Abrir_RecordSet, and most handlers send exceptions
' to Trata_Erros with the method name. Documento_Gera_Parcelas is the main path: it reads the
' payment form's surcharges and day list, splits the title value into cent-truncated parts, and
' inserts one installment row per day entry.
Imports ADODB

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq inside the guarantor box runs the same search as the
    ''' button beside it; any other key is ignored here.
    ''' </summary>
    Private Sub txt_Avalista_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Avalista.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Avalista_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Avalista_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Avalista.Validating
        Try
            ' When the box still holds the placeholder text kept in txt_DescCampo, no lookup is
            ' done and validation passes.
            If txt_Avalista.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Only numeric codes reach the database. Anything else, including an empty box, clears
            ' the description and any error icon without cancelling, so the field may be left
            ' blank.
            If IsNumeric(txt_Avalista.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Avalista."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim RdoSql As New ADODB.Recordset
                With RdoSql
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim vSql As String = "SELECT DS_ENTIDADE " & _
                                         "FROM DBO.TBL_ENTIDADES " & _
                                         "WHERE CD_ENTIDADE = " & txt_Avalista.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoSql, vSql)

                    vSql = String.Empty

                    ' An unknown code shows the error icon and sets e.Cancel, which keeps focus in
                    ' the box until a valid code or non-numeric text is entered. For example,
                    ' typing 999 when entity 999 does not exist holds the user here with "Nenhum
                    ' Registro com este Código.".
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Avalista, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Avalista.Text = .Fields("DS_ENTIDADE").Value
                        ' An empty message clears any icon left by an earlier failed attempt.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Avalista, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    RdoSql = Nothing
                End With
            Else
                lbl_Avalista.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Avalista, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Avalista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Avalista.Click
        Try
            ' The shared frm_Nome marker is set to this form's name plus "_Avalista" before
            ' Centra_Pesquisa runs, so it already holds this field's tag when the search form is
            ' shown.
            frm_Nome = Me.Name & "_Avalista"
            frm_PesqEntidades.Text = "Pesquisa Entidades"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copying the current record is handed entirely to Copiar_Registro, with no error trap here.
    ''' </summary>
    Private Sub btn_Copiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub
    ''' <summary>
    ''' Returns True only when a cost-split row exists for the launch code, its VL_CUSTO is numeric,
    ''' and it differs from txt_VlTitulo; only the first returned row is compared. For example, a
    ''' split of 900 against a title of 1000 gives True, and 1000 against 1000 gives False. A
    ''' non-numeric code, no row, or a caught error such as a non-numeric title value all give
    ''' False, because the Catch falls through to the Boolean default.
    ''' </summary>
    Private Function Verifica_Desdobramento_Custo() As Boolean
        Try
            Dim vRet As Boolean = False

            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    With Rst
                        If .State = 1 Then .Close()
                        Dim vSql As String = "SELECT VL_CUSTO " & _
                                             "FROM DBO.SEL_CUSTOS_DESDOBRADOS " & _
                                             "WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, vSql)

                        vSql = String.Empty

                        If .RecordCount > 0 Then
                            If IsNumeric(.Fields("VL_CUSTO").Value) Then
                                If .Fields("VL_CUSTO").Value <> CDbl(txt_VlTitulo.Text) Then vRet = True
                            End If
                        End If
                        .Close()
                    End With ' ================>> Rst
                End With
            End If
            Return vRet
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the payment form's CD_TIPO_PAGAMENTO is 0 and False for any other type.
    ''' The field is read without checking for a row, so an unknown code raises and the Catch
    ''' returns False. On that path the status text stays at "Verificando Parcelas." instead of
    ''' being reset to "Pronto.".
    ''' </summary>
    Public Function Verifica_Forma_Pagamento(ByVal Cd_Forma_Pagamento As Long) As Boolean
        Dim vRet As Boolean = False
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            System.Windows.Forms.Application.DoEvents()

            Dim RdoSql As New ADODB.Recordset
            With RdoSql
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim vSql As String
                vSql = "SELECT CD_TIPO_PAGAMENTO " & _
                       "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                       "WHERE CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoSql, vSql)

                vSql = String.Empty

                If .Fields("CD_TIPO_PAGAMENTO").Value = 0 Then
                    vRet = True
                Else
                    vRet = False
                End If

                .Close()
                RdoSql = Nothing

                frm_Principal.st_Status.Text = "Pronto."

                Return vRet
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return vRet
        End Try
    End Function
    ''' <summary>
    ''' Returns the launch code from lbl_Cod when at least one installment row already carries it,
    ''' otherwise 0. Because the WHERE clause matches that same code, callers only learn whether
    ''' installments exist. The Catch has no Return, so an error also yields 0.
    ''' </summary>
    Private Function Documento_Verifica_Parcela() As Long
        Dim vRet As Long = 0

        Try
            Dim RdoSql As New ADODB.Recordset
            Dim vSql As String = ""
            With RdoSql
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                vSql = "SELECT CD_LANCAMENTO " & _
                       "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                       "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoSql, vSql)

                vSql = String.Empty

                If .RecordCount = 0 Then
                    vRet = 0
                Else
                    vRet = .Fields("CD_LANCAMENTO").Value
                End If

                .Close()
                RdoSql = Nothing
            End With
            Return vRet

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Documento_Gera_Parcelas()

        Try
            ' Both codes are concatenated into the SQL below, so each must be numeric; otherwise
            ' the method quietly does nothing.
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            ' CDbl raises on a blank or non-numeric title value, which lands in the Catch before
            ' any row is written.
            Dim vValor As Double = CDbl(txt_VlTitulo.Text)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Adicional."
            System.Windows.Forms.Application.DoEvents()

            ' VL_ADICIONAL_PARCELAS is a fixed amount added to every installment rather than split
            ' among them; a missing or non-numeric value becomes "0".
            Dim vVlAdicional = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, _
                                                  "VL_ADICIONAL_PARCELAS", _
                                                  "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                                  "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

            If Not IsNumeric(vVlAdicional) Then vVlAdicional = "0"

            frm_Principal.st_Status.Text = "Aguarde... Verificando % Adicional."
            System.Windows.Forms.Application.DoEvents()

            ' PR_ADICIONAL_PARCELAS is a percentage applied once to the whole total before the
            ' split; a non-numeric value falls back to "0".
            Dim vPrAdicional = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                  "PR_ADICIONAL_PARCELAS",
                                                  "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                                  "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

            If Not IsNumeric(vPrAdicional) Then vPrAdicional = "0"

            If CDbl(vValor) = 0 Then
                MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' Example: a total of 1000 with 2 percent becomes 1000 + 1000 * 2 / 100 = 1020.
            If vPrAdicional > 0 Then
                vValor += vValor * vPrAdicional / 100
            End If

            Dim vValParcela As Double
            Dim vDifCentavos As Double

            Dim r_Rec As ADODB.Recordset
            Dim vSql As String

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            System.Windows.Forms.Application.DoEvents()

            r_Rec = New ADODB.Recordset
            With r_Rec
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                vSql = "SELECT CD_ITEM, NR_DIAS " & _
                       "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " & _
                       "WHERE (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, r_Rec, vSql)

                vSql = String.Empty

                ' Each day row of the payment form becomes one installment, so the row count is
                ' the number of parts. A payment form without day rows inserts nothing and shows
                ' no message.
                If .RecordCount > 0 Then

                    Dim valorAjuste As Double

                    ' The flag read here is passed on to CalcularValorAjusteParcela, together with
                    ' the leftover cents and each row's position. That call returns the adjustment
                    ' added to the installment; if no value is found the flag defaults to False.
                    Dim gerarDiferencaPrimeiraParcela As Boolean =
                            retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {txt_FrPagto.Text}", False, False)

                    If vValor > 0 Then
                        ' Worked example: 1020 over 3 rows gives 340.00 each with no remainder.
                        ' 100 over 3 gives 33.333..., cut to 33.33, and 100 - 33.33 * 3 = 0.01 is
                        ' kept in vDifCentavos so the parts can still add up to the total.
                        vValParcela = Truncate(vValor / .RecordCount, 2)
                        ' The position of the comma in the Standard-formatted value decides how
                        ' many characters of the plain value are kept, two past the comma, so the
                        ' amount ends at cents instead of being rounded.
                        vValParcela = CDbl(Strings.Left(vValParcela, InStr(1, Format(vValParcela, "Standard"), ",", CompareMethod.Binary) + 2))
                        vDifCentavos = CDbl(Format(vValor - (vValParcela * .RecordCount), "0.00"))
                    End If

                    ' vValParcela stays 0 when the total is negative or cuts to zero cents per
                    ' part, and then the warning below is shown instead of any insert. For
                    ' example, 0.02 over 3 rows gives 0.0066..., which truncates to 0.00.
                    If vValParcela > 0 Then

                        ' The due-date calculator is built once from client, payment form and
                        ' issue date. It is then asked once per day row in recordset order, so
                        ' installment dates follow that order.
                        Dim dto As New Mivorio.Empresarial.Dominio.Entidades.CalculoDataVencimentoOpcoes
                        dto.CodigoCliente = CType(ToLong(txt_Cliente.Text, 0), Integer)
                        dto.CodigoFormaPagamento = CType(ToLong(txt_FrPagto.Text, 0), Integer)
                        dto.DataBaseVencimento = txt_DtEmissao.Text
                        Dim calculoVencimento As Mivorio.Empresarial.Servico.CalculoDataVencimento = New Mivorio.Empresarial.Servico.CalculoDataVencimento(dto)

                        Dim dataVencimento As String

                        While Not .EOF

                            ' Nr_Dias of the current row is passed to the calculator, and the
                            ' returned date string is placed inside quotes in the INSERT.
                            dataVencimento = calculoVencimento.ObterProximaDataVencimento(r_Rec.Fields("Nr_Dias").Value)

                            ' AbsolutePosition is the 1-based position of the current row in the
                            ' client-side recordset, so the first installment passes 1.
                            valorAjuste = CalcularValorAjusteParcela(vDifCentavos, r_Rec.AbsolutePosition, gerarDiferencaPrimeiraParcela)

                            ' AndAlso means CDbl on the exchange rate only runs when the currency
                            ' code is numeric. A positive rate also stores the foreign-currency
                            ' value; for example, 340 at a rate of 5 writes VL_PARCELA_MOEDA = 68.
                            If IsNumeric(txt_Moeda.Text) AndAlso CDbl(txt_VlCotacao.Text) > 0 Then

                                ' CStr may produce decimal commas, which are swapped for dots so
                                ' the SQL literal reads as a number. Cd_Item is stored as the
                                ' installment number, and the same user code fills both the
                                ' creating and updating user columns.
                                CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (    CD_LANCAMENTO, " & _
                                                "              CD_CARTEIRA, " & _
                                                "                  CD_USUARIO, " & _
                                                "             CD_USUARIOAT, " & _
                                                "            NR_PARCELA, " & _
                                                "                  DT_VENCIMENTO, " & _
                                                "            VL_PARCELA, " & _
                                                "                                                                    VL_PARCELA_MOEDA) " & _
                                                "VALUES " & _
                                                "                                              (" & txt_Codigo.Text & ", " &
                                                     CLng(txt_Carteira.Text) & ", " &
                                                     Codigo_Usuario & ", " &
                                                     Codigo_Usuario & ", " &
                                                     .Fields("Cd_Item").Value & ", '" &
                                                     dataVencimento & "', " &
                                                     Replace(CStr(vValParcela + valorAjuste + vVlAdicional), ",", ".") & ", " &
                                                     Replace(CStr((vValParcela + valorAjuste + vVlAdicional) / CDbl(txt_VlCotacao.Text)), ",", ".") & ")")
                            Else
                                ' Same insert without the currency column, used when no currency
                                ' is set or the rate is not positive.
                                CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (    CD_LANCAMENTO, " & _
                                                "              CD_CARTEIRA, " & _
                                                "                  CD_USUARIO, " & _
                                                "             CD_USUARIOAT, " & _
                                                "            NR_PARCELA, " & _
                                                "                  DT_VENCIMENTO, " & _
                                                "            VL_PARCELA) " & _
                                                "VALUES " & _
                                                "                                              (" & txt_Codigo.Text & ", " &
                                                      CLng(txt_Carteira.Text) & ", " &
                                                      Codigo_Usuario & ", " &
                                                      Codigo_Usuario & ", " &
                                                      .Fields("Cd_Item").Value & ", '" &
                                                      dataVencimento & "', " &
                                                      Replace(CStr(vValParcela + valorAjuste + vVlAdicional), ",", ".") & ")")
                            End If

                            ' Without MoveNext the While loop would never reach EOF.
                            .MoveNext()

                        End While

                    Else
                        MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If

                    vValParcela = 0
                    vDifCentavos = 0
                    valorAjuste = 0

                End If

                .Close()
                r_Rec = Nothing

            End With

            ' "Pronto." is set only when no exception occurred; the error path leaves the last
            ' progress text on the status bar.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome and Codigo_Pesquisado are filled before the client register opens. A non-numeric
    ''' client box leaves Codigo_Pesquisado with whatever it held before. Only this link also
    ''' records the calling form in frm_Chamou.
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Cliente.Text) Then
            Codigo_Pesquisado = CLng(txt_Cliente.Text)
        End If

        Call Get_Tela_Padrao(0)
    End Sub

    ''' <summary>
    ''' Same pattern as the client link, but frm_Carteira opens as an MDI child of frm_Principal and
    ''' frm_Chamou is not set.
    ''' </summary>
    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = CLng(txt_Carteira.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    ''' <summary>
    ''' Passes the payment-form code, when numeric, to frm_Forma_Pagamento through the same shared
    ''' globals.
    ''' </summary>
    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    ''' <summary>
    ''' Passes the salesperson code, when numeric, to frm_Vendedor through the same shared globals.
    ''' </summary>
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = CLng(txt_Vendedor.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    ''' <summary>
    ''' Passes the branch code, when numeric, to frm_Filial through the same shared globals.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Filial.Text) Then
            Codigo_Pesquisado = CLng(txt_Filial.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    ''' <summary>
    ''' ComFocus receives the hint text for this box. The last argument is passed through as is and
    ''' differs between boxes: 0 here, 1 for the accounting table.
    ''' </summary>
    Private Sub txt_NrContrato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrContrato.GotFocus
        Call ComFocus(Me, txt_NrContrato, "Código do Contrato.", 0)
    End Sub
    Private Sub txt_NrContrato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrContrato.LostFocus
        Call SemFocus(Me, txt_NrContrato, 1)
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by the character whose code Numeros returns for it.
    ''' </summary>
    Private Sub txt_NrContrato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrContrato.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Tags frm_Nome with this form's name plus "_Tabela_Contabil" before opening the
    ''' accounting-table search.
    ''' </summary>
    Private Sub btn_TabelaContabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TabelaContabil.Click
        Try
            frm_Nome = Me.Name & "_Tabela_Contabil"
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Financeiro_Titulos_AReceber", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub
    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        Call SemFocus(Me, txt_TabelaContabil, 1)
    End Sub
    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The search key triggers the accounting-table search, just as it does in the guarantor box.
    ''' </summary>
    Private Sub txt_TabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TabelaContabil_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the guarantor validation flow, but the query also requires
    ''' NR_METODO_USO_MULTIPLA_CONTABILIZACAO to be 0 or 2. A table with any other value is rejected
    ''' as "Nenhum Registro com este Código." and focus is held in the box.
    ''' </summary>
    Private Sub txt_TabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating
        Try
            If txt_TabelaContabil.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TabelaContabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                System.Windows.Forms.Application.DoEvents()

                Dim RdoSql As New ADODB.Recordset
                With RdoSql
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim vSql As String = "SELECT DS_TABELA_CONTABIL " & _
                                         "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " & _
                                         "WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " AND " & _
                                               "(NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR " & _
                                                "NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 2) "

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoSql, vSql)

                    vSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    RdoSql = Nothing
                End With

            Else
                lbl_TabelaContabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The competence box uses the same hint and character-filter pattern, with its own hint text
    ''' and a 0 passed to ComFocus.
    ''' </summary>
    Private Sub txt_DtCompetencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtCompetencia.GotFocus
        Call ComFocus(Me, txt_DtCompetencia, "Mês/Ano de Competência.", 0)
    End Sub
    Private Sub txt_DtCompetencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtCompetencia.LostFocus
        Call SemFocus(Me, txt_DtCompetencia, 1)
    End Sub
    Private Sub txt_DtCompetencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtCompetencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
