' Event handlers and helpers for the pre-sale form: they validate and look up the customer, status
' and pre-sale code fields, and check the header discount against the limits set on the chosen
' payment form. Lookups build SQL text and open a client-side ADODB recordset on CnBanco through
' Abrir_RecordSet. Each lookup shows progress in frm_Principal's status bar and flags field errors
' with its ErrorProvider. Search and registration forms are opened after the caller's name is
' placed in frm_Nome or frm_Chamou and an optional code in Codigo_Pesquisado, so those shared
' globals must be set before each call. Errors in the handlers are caught and passed to
' Trata_Erros with the method name.
Imports System.ComponentModel

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Cliente.Validating
        Try
            ' An empty code shows the error icon but does not set e.Cancel, so focus can still
            ' leave the field.
            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' When the text equals txt_DescCampo, the handler returns without querying or changing
            ' anything.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()
                Dim sSELECT As String
                Dim Rst As New ADODB.Recordset()
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' A numeric entry matches either the entity code or the unformatted CPF/CNPJ
                    ' column, so typing 123 finds code 123 or a document stored as "123". Single
                    ' quotes are doubled so the text stays inside its SQL string literal. The
                    ' branch filter from Get_Filtro_Entidade_Filial is appended as returned, and
                    ' only active customer rows are accepted.
                    Dim X_Filtro As String = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & Numero_Sql(txt_Cliente.Text) & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text.Replace("'", "''") & "')" & Get_Filtro_Entidade_Filial(Me)
                    ' A logged-in seller (code above zero) gets an extra clause from
                    ' Verifica_Vendedores_Entidade added to the filter.
                    If Codigo_Usuario_Vendedor > 0 Then
                        X_Filtro &= Verifica_Vendedores_Entidade()
                    End If
                    sSELECT = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, " _
                       & "ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, " _
                       & "DS_OBS " _
                       & "FROM DBO.SEL_ENTIDADES " _
                       & "WHERE " & X_Filtro
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sSELECT)
                    ' The SQL text is cleared once the recordset is open.
                    sSELECT = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the validation keeps focus in the field until a code that
                        ' exists is entered.
                        e.Cancel = True
                    Else
                        ' The field is overwritten with the entity code, so a document number
                        ' typed by the user is replaced by the code that matched.
                        txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        ' The credit-limit text is appended after the fixed customer description.
                        lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                        ' An empty message clears any earlier error icon on the field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        Get_Dados_Padrao_Cliente()
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                If txt_Cliente.Text <> "" Then
                    frm_Nome = Me.Name
                    ' Non-numeric text opens the entity search; frm_Nome tells that search which
                    ' form called it, and on return txt_Cliente holds whatever it left there.
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    ' If the search left no numeric code, the field and label are cleared and the
                    ' required-field error is shown, without cancelling.
                    If Not IsNumeric(txt_Cliente.Text) Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Get_Dados_Padrao_Cliente()
                        lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                    End If
                Else
                    lbl_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            Dim X_Lbl_Anterior As String = lbl_Cliente.Text
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' Comparing the label before and after the search tells whether a customer was picked.
            ' The credit-limit text is appended only in that case, so closing the search without a
            ' choice does not add it a second time to an unchanged label.
            Dim X_Escolheu As Boolean = (lbl_Cliente.Text <> X_Lbl_Anterior)
            If IsNumeric(txt_Cliente.Text) Then
                ' Default customer data is reloaded whenever the field holds a number, whether or
                ' not the label changed.
                Get_Dados_Padrao_Cliente()
                If X_Escolheu Then lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        ' Codigo_Pesquisado is set only when the field is numeric; otherwise it keeps whatever
        ' value it held before the registration form is opened.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = txt_FrPagto.Text
        CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Status_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Status.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(ed_Status.Text) Then Codigo_Pesquisado = ed_Status.Text
        CentraMDIFilho(frm_Principal, frm_Status_Global, 0)
    End Sub

    Private Sub ed_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus
        ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus
        SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        ' Numeros receives the typed character's code, and the character code it returns replaces
        ' the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            ' Non-numeric text, including empty, clears the description and the error without
            ' cancelling, so the status field may be left blank.
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                Dim ssql As String
                Dim Rst As New ADODB.Recordset()
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ssql = "SELECT CD_STATUS, DS_STATUS " _
                        & "FROM DBO.TBL_STATUS " _
                        & "WHERE CD_STATUS = " & Numero_Sql(ed_Status.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, ssql)
                    ssql = String.Empty
                    If .RecordCount = 0 Then
                        lbl_Status.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown status code clears the label and keeps focus in the field.
                        e.Cancel = True
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Carteira_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = txt_Carteira.Text
        CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing runs by sending the key configured for Cd_Imprimir, wrapped in braces as
            ' SendKeys expects, so it goes through the same path as pressing that key on the form.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' The same txt_DescCampo check as in the customer field skips the lookup.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim sSQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sSQL = "SELECT CD_PRE_VENDA FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & Numero_Sql(txt_Codigo.Text) & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sSQL)
                    sSQL = String.Empty
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_PRE_VENDA").Value
                        ' A pre-sale that exists becomes Codigo_Pesquisado and is loaded by
                        ' Localizar.
                        Localizar()
                    Else
                        ' The code field is only for searching: an unknown code is rejected, the
                        ' field is emptied and Novo(0) resets the form for a new entry.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Novo(0)
                    End If
                    .Close()
                End With
                Rst = Nothing
            End If
            ' The status bar returns to ready on every path that does not raise, including
            ' non-numeric input.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when a pre-sale code is present.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

    Private Sub txt_VlDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' If Verifica_Itens returns True the key is marked handled and discarded. Otherwise
        ' Validar_Desconto_Cabecalho_Item, given the item discount total, decides the same.
        e.Handled = Verifica_Itens()
        If Not e.Handled Then e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        ' NumerosD is given the typed code and the active control's current text, and its result
        ' replaces the character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            If txt_VlDesconto.Text = txt_DescCampo Then Exit Sub
            ' The typed header discount, the item discount total and the pre-sale code are passed
            ' with mode 3 before any limit is checked.
            Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 3)
            Dim X_Vl_Max_Desconto As String = ""
            If IsNumeric(txt_FrPagto.Text) Then X_Vl_Max_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Numero_Sql(txt_FrPagto.Text), "", "")
            ' A missing payment form or a non-numeric stored limit turns into 0, and both checks
            ' below only apply when the limit is above 0, so 0 means no limit.
            If Not IsNumeric(X_Vl_Max_Desconto) Then X_Vl_Max_Desconto = 0
            Dim X_Pr_Max_Desconto As String = ""
            If IsNumeric(txt_FrPagto.Text) Then X_Pr_Max_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Numero_Sql(txt_FrPagto.Text), "", "")
            If Not IsNumeric(X_Pr_Max_Desconto) Then X_Pr_Max_Desconto = 0
            ' Value check: with a stored maximum of 50, a discount of 60 shows the warning and
            ' opens the credit authorization form.
            If X_Vl_Max_Desconto > 0 AndAlso CDbl(txt_VlDesconto.Text) > CDbl(X_Vl_Max_Desconto) Then
                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & X_Vl_Max_Desconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                ' X_Autorizou_Credito, set by the authorization form, decides the result. Without
                ' authorization the discount is reset to 0, fields are reformatted and the method
                ' returns before the percentage is stored.
                If Not X_Autorizou_Credito Then
                    txt_VlDesconto.Text = 0
                    txt_VlDesconto.Focus()
                    Formata_Campos()
                    Exit Sub
                End If
            End If
            ' Percentage check against the products total: a discount of 15 on products of 200
            ' gives 7.5%, which exceeds a stored maximum of 5.
            If X_Pr_Max_Desconto > 0 AndAlso CDbl(CStr(100 * txt_VlDesconto.Text / ed_VlProdutos.Text)) > CDbl(X_Pr_Max_Desconto) Then
                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & CDbl(X_Pr_Max_Desconto) & "%", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If Not X_Autorizou_Credito Then
                    txt_VlDesconto.Text = 0
                    txt_VlDesconto.Focus()
                    Formata_Campos()
                    Exit Sub
                End If
            End If
            Formata_Campos()
            ' The stored percentage uses the invoice total, not the products total used above. A
            ' discount of 15 on a total of 300 stores 5.
            Pr_Desconto = txt_VlDesconto.Text / ed_VlTotalNF.Text * 100
            ' Called only after the discount passes both checks or is authorized.
            Get_Verifica_Percentual_Desconto_FrPagto(True)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Importar_Doc.Click
        ' Documents can be imported only once the record has a numeric code.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)
        End If
    End Sub

    Private Sub btn_Nota_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Nota.Click
        Gera_Nota_Venda()
    End Sub

    Private Function Numero_Sql(ByVal Texto As String) As String
        ' Parses the text with the current culture and writes it back with the invariant culture,
        ' so a decimal typed as "1,5" reaches the SQL text as 1.5. Every caller checks IsNumeric
        ' first, since text that cannot be parsed makes Convert.ToDecimal throw.
        Return Convert.ToDecimal(Texto).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Ajusta_NrItens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()
            Dim sSQL As String
            Dim Rst As New ADODB.Recordset()
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Reads the current user's rows in the temporary import table.
                sSQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS " _
              & "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                ' Codigo_Pesquisado is reset to 0 here, whether or not any rows are found.
                Codigo_Pesquisado = 0
                sSQL = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' Items are numbered 1, 2, 3… in the order the recordset returns the rows.
                    ' Each row is written back with its own UPDATE keyed by CD_ID, so three rows
                    ' get CD_ITEM 1, 2 and 3.
                    Dim Item As Long = 1
                    While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & Item & " WHERE CD_ID = " & .Fields("CD_ID").Value)
                        Item = Item + 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Rst = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
