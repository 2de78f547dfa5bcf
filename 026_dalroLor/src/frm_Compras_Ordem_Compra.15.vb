' Handles the purchase-order form's vehicle, driver and account code fields, plus the links and
' buttons that open related registry, search and detail forms. Each code lookup follows the same
' path. It builds a SELECT from the typed code and opens a client-side ADODB recordset through
' Abrir_RecordSet. It then copies the description into a companion control and sets or clears the
' field's error through Provider_Erro on frm_Principal.ErrorProvider, and Fechar_Recordset runs in
' a Finally. The account lookup sets the form's X_Obriga_AFI and X_Obriga_OT flags, which the
' control-number and work-order validators read later. Those two fields are therefore judged
' against whichever account was looked up last. Searches and linked forms are opened after a
' request key is written to the shared Variaveis module.
Imports System.ComponentModel

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed vehicle code to its DS_VEICULO description, shown in
    ''' txt_Veiculo_Tres_Digitado. An unknown code cancels validation, so focus cannot leave the
    ''' field.
    ''' </summary>
    Private Sub txt_Veiculo_Tres_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veiculo_Tres.Validating
        Try

            ' When the text equals Variaveis.txt_DescCampo, the handler returns before any lookup,
            ' leaving the description and error icon as they were.
            If Me.txt_Veiculo_Tres.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Veiculo_Tres.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                ' With a client-side cursor, ADO fills the whole result locally, so RecordCount
                ' below gives the real row count instead of -1.
                Dim Rst As New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                Dim Txt As String = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS " & _
                                    "WHERE CD_VEICULO = " & Me.txt_Veiculo_Tres.Text

                ' The running method's name and the form name are passed to the helper along with
                ' the recordset and SQL text.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Txt)

                Txt = String.Empty

                ' Any failure while reading fields still reaches Fechar_Recordset in the Finally.
                ' The exception then goes to the outer Catch and Trata_Erros.
                Try
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Veiculo_Tres, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Setting e.Cancel keeps focus on the field until a code that exists is typed
                    ' or the text is cleared.
                    e.Cancel = True
                Else
                    Me.txt_Veiculo_Tres_Digitado.Text = Rst.Fields("DS_VEICULO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Veiculo_Tres, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    Fechar_Recordset(Rst)
                End Try
                Rst = Nothing
                Exit Sub
            Else
                ' Empty or non-numeric text is accepted without a query. For example, clearing the
                ' field to "" blanks the description and removes any earlier error icon.
                Me.txt_Veiculo_Tres_Digitado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Veiculo_Tres, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a request key to Variaveis.frm_Nome before opening the vehicle search. The
    ''' "_Veiculo_Tres" suffix tells this request apart from other searches started by the same
    ''' form, such as the "_Motorista" one.
    ''' </summary>
    Private Sub btn_Veiculo_Tres_Click(sender As Object, e As EventArgs) Handles btn_Veiculo_Tres.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Veiculo_Tres"

            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motorista_GotFocus(sender As Object, e As EventArgs) Handles txt_Motorista.GotFocus
        ComFocus(Me, Me.txt_Motorista, "Código do Motorista.", 1)
    End Sub

    Private Sub txt_Motorista_LostFocus(sender As Object, e As EventArgs) Handles txt_Motorista.LostFocus
        SemFocus(Me, Me.txt_Motorista, 1)
    End Sub

    Private Sub txt_Motorista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Motorista.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key code, so the key's effect depends on that function.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Motorista_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Motorista.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the driver search as if the button were
            ' clicked. KeyEventArgs is passed where the click handler expects EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Motorista_Click(sender, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the vehicle validation, but the query targets entities and also brings
    ''' the driver's CNH number.
    ''' </summary>
    Private Sub txt_Motorista_Validating(sender As Object, e As CancelEventArgs) Handles txt_Motorista.Validating
        Try

            If Me.txt_Motorista.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Motorista.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Motorista."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                ' The X_FUNCIONARIO = 1 filter means an entity code that exists without that flag
                ' still yields no row and is rejected.
                Dim Txt As String = "SELECT DS_ENTIDADE, NR_CNH FROM DBO.TBL_ENTIDADES " & _
                                    "WHERE CD_ENTIDADE = " & Me.txt_Motorista.Text & _
                                    " AND X_FUNCIONARIO = 1"

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Txt)

                Txt = String.Empty

                Try
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motorista, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.txt_Motorista_Digitado.Text = Rst.Fields("DS_ENTIDADE").Value

                    ' CNH is appended only when the column is not null. For example, description D
                    ' with NR_CNH 123 shows "D CNH: 123", and a null CNH shows just "D".
                    If IsDBNull(Rst.Fields("NR_CNH").Value) = False Then Me.txt_Motorista_Digitado.Text = Me.txt_Motorista_Digitado.Text & " CNH: " & Rst.Fields("NR_CNH").Value

                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motorista, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    Fechar_Recordset(Rst)
                End Try
                Rst = Nothing
                Exit Sub
            Else
                Me.txt_Motorista_Digitado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motorista, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Motorista_Click(sender As Object, e As EventArgs) Handles btn_Motorista.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Motorista"

            ' The driver search opens frm_PesqEntidades, passing the "frm_Clientes" name, after
            ' the "_Motorista" key is stored.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' Opens the cost breakdown only when lbl_Cod holds a number. Variaveis.frm_Chamou records
        ' this form as the caller before Centra_Detalhamento runs.
        If IsNumeric(Me.lbl_Cod.Text) = False Then Exit Sub

        Variaveis.frm_Chamou = Me.Name

        Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
    End Sub

    ''' <summary>
    ''' Opens the registry form as an MDI child of frm_Principal, with frm_Nome set to
    ''' "CHAMOU_CADASTRO". Codigo_Pesquisado is written only when the field is numeric, so otherwise
    ''' it keeps whatever value an earlier call left there. The other link handlers below follow the
    ''' same pattern with their own field and form.
    ''' </summary>
    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_Carteira.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_Carteira.Text

        CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Moeda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_Moeda.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_Moeda.Text

        CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_Filial.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_Filial.Text

        CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_FrPagto.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_FrPagto.Text

        CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Fornecedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Fornecedor.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_Fornecedor.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_Fornecedor.Text

        CentraMDIFilho(frm_Principal, frm_Fornecedor, 0)
    End Sub

    Private Sub lkb_Prazo_Entrega_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Prazo_Entrega.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_PrEntrega.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_PrEntrega.Text

        CentraMDIFilho(frm_Principal, frm_Prazo_Entrega, 0)
    End Sub

    Private Sub lkb_Motorista_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Motorista.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_Motorista.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_Motorista.Text

        ' The driver link opens frm_Clientes, the same entity registry the driver search refers
        ' to.
        CentraMDIFilho(frm_Principal, frm_Clientes, 0)
    End Sub

    Private Sub lkb_Cotacao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cotacao.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_Cotacao.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_Cotacao.Text

        CentraMDIFilho(frm_Principal, frm_Compras_Cotacao, 0)
    End Sub

    Private Sub txt_Ordem_Trabalho_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Trabalho.GotFocus
        ComFocus(Me, Me.txt_Ordem_Trabalho, "Ordem Trabalho.", 1)
    End Sub

    Private Sub txt_Ordem_Trabalho_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Trabalho.LostFocus
        SemFocus(Me, Me.txt_Ordem_Trabalho, 1)
    End Sub

    Private Sub txt_Nr_Controle_GotFocus(sender As Object, e As EventArgs) Handles txt_Nr_Controle.GotFocus
        ComFocus(Me, Me.txt_Nr_Controle, "Número de Controle.", 1)
    End Sub

    Private Sub txt_Nr_Controle_LostFocus(sender As Object, e As EventArgs) Handles txt_Nr_Controle.LostFocus
        SemFocus(Me, Me.txt_Nr_Controle, 1)
    End Sub

    ''' <summary>
    ''' Opens the account search first, then looks up whatever txt_Conta_Contabil holds once
    ''' Centra_Pesquisa returns. frm_Nome here is the bare form name with no suffix.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil.Click
        Try

            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_Pesq_Plano_Contas_AFI_OT, "", False, False)

            If IsNumeric(Me.txt_Conta_Contabil.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                Dim Txt As String = "SELECT X_OBRIGA_OT, X_OBRIGA_AFI, CD_CONTA_CONTABIL , DS_CONTA " & _
                                    "FROM DBO.SEL_PLANO_CONTAS_AFI_OT " & _
                                    "WHERE CD_CONTA_CONTABIL = " & Me.txt_Conta_Contabil.Text & _
                                    " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Txt)

                Txt = String.Empty

                Try
                ' A click cannot cancel validation, so an unknown account only shows the error
                ' icon, and the flags keep their previous values.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    Me.lbl_Conta_Contabil.Text = Rst.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    ' These two flags decide whether txt_Nr_Controle and txt_Ordem_Trabalho are
                    ' treated as required. When a flag is False, any stale "required" icon on its
                    ' field is cleared right away.
                    Me.X_Obriga_AFI = Rst.Fields("X_OBRIGA_AFI").Value
                    Me.X_Obriga_OT = Rst.Fields("X_OBRIGA_OT").Value
                    If Me.X_Obriga_AFI = False Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                    If Me.X_Obriga_OT = False Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    Fechar_Recordset(Rst)
                End Try
                Rst = Nothing
                Exit Sub
            Else
                ' No numeric account means neither field is required. All three error icons and
                ' the account description are cleared.
                Me.lbl_Conta_Contabil.Text = ""
                Me.X_Obriga_OT = False
                Me.X_Obriga_AFI = False
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.GotFocus
        ComFocus(Me, Me.txt_Conta_Contabil, "Código da Conta Contabil.", 1)
    End Sub

    Private Sub txt_Conta_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.LostFocus
        SemFocus(Me, Me.txt_Conta_Contabil, 1)
    End Sub

    Private Sub txt_Conta_Contabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            ' The inner Catch handles any failure from the search. The outer Catch is reached only
            ' if Trata_Erros itself throws.
            Try
                If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_Click(sender, e)

            Catch Ex As Exception
                Trata_Erros(Ex.Message & vbNewLine & _
                                "Natureza do Evento: " & _
                                Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                            "Natureza do Evento: " & _
                            Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup as the button, but an unknown account sets e.Cancel and holds focus. Unlike the
    ''' vehicle and driver fields, there is no early return for Variaveis.txt_DescCampo.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try

            If IsNumeric(Me.txt_Conta_Contabil.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                Dim Txt As String = "SELECT X_OBRIGA_OT, X_OBRIGA_AFI, CD_CONTA_CONTABIL , DS_CONTA " & _
                                    "FROM DBO.SEL_PLANO_CONTAS_AFI_OT " & _
                                    "WHERE CD_CONTA_CONTABIL = " & Me.txt_Conta_Contabil.Text & _
                                    " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Txt)

                Txt = String.Empty

                Try
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Conta_Contabil.Text = Rst.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    Me.X_Obriga_AFI = Rst.Fields("X_OBRIGA_AFI").Value
                    Me.X_Obriga_OT = Rst.Fields("X_OBRIGA_OT").Value
                    If Me.X_Obriga_AFI = False Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                    If Me.X_Obriga_OT = False Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    Fechar_Recordset(Rst)
                End Try
                Rst = Nothing
            Else
                ' Empty or non-numeric account text resets both flags to False, so the work-order
                ' and control-number validators stop requiring their fields.
                Me.X_Obriga_OT = False
                Me.X_Obriga_AFI = False
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Conta_Contabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Depends on X_Obriga_OT from the last account lookup. When it is False, any text, including
    ''' empty, is accepted and the icon is cleared.
    ''' </summary>
    Private Sub txt_Ordem_Trabalho_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ordem_Trabalho.Validating
        If Me.X_Obriga_OT = False Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else
            ' A required but empty work order only shows the error icon. e.Cancel is not set, so
            ' focus can still leave the field. Any non-empty text clears the icon.
            If Me.txt_Ordem_Trabalho.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "Ordem de Trabalho é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the work-order rule using X_Obriga_AFI. An empty value shows "Número de Controle é
    ''' Obrigatório." without cancelling, and any non-empty text passes.
    ''' </summary>
    Private Sub txt_Nr_Controle_Validating(sender As Object, e As CancelEventArgs) Handles txt_Nr_Controle.Validating
        If Me.X_Obriga_AFI = False Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
        Else
            If Me.txt_Nr_Controle.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "Número de Controle é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like the cost button, this requires a numeric lbl_Cod and records this form in frm_Chamou
    ''' before opening the file import detail.
    ''' </summary>
    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        If IsNumeric(Me.lbl_Cod.Text) = False Then Exit Sub

        Variaveis.frm_Chamou = Me.Name

        Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub

    ''' <summary>
    ''' Uses the "CHAMOU_CADASTRO" link pattern for the department registry. Its event-args
    ''' parameter is named clickEvent instead of e.
    ''' </summary>
    Private Sub LinkLblDepartamento_LinkClicked(ByVal sender As System.Object, ByVal clickEvent As LinkLabelLinkClickedEventArgs) Handles LinkLblDepartamento.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(Me.txt_Departamento.Text) = True Then Variaveis.Codigo_Pesquisado = Me.txt_Departamento.Text

        CentraMDIFilho(frm_Principal, frm_Departamentos, 0)
    End Sub

End Class
