' Event handlers for the supplier, wallet (carteira) and payment-form fields of the payable-titles
' form. A numeric supplier entry is looked up in SEL_ENTIDADES, which fills the supplier label.
' The supplier's credit accounting account is then resolved and pushed into txt_Conta_Credito by
' calling that field's own Validating handler. Non-numeric entries and the lookup buttons set
' frm_Nome before Centra_Pesquisa opens a search form, and the field is re-read once it returns.
' Status-bar text and the ErrorProvider on frm_Principal are shared by every handler. Exceptions
' all go to Trata_Erros with the method name.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the supplier in one of three ways: numeric text goes straight to the database,
    ''' non-empty text goes through the search form, and empty text only raises an error. In the two
    ''' lookup paths the credit account is resolved as well.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating

        Try
            ' A field holding Variaveis.txt_DescCampo is not validated at all, so no lookup runs
            ' and no error icon is set.
            If txt_Fornecedor.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Holds the account code found. If it never receives a numeric value, the credit
            ' account fields are cleared further down.
            Dim Cta_Cadastro_Entidade As String = ""

            ' Empty text is not numeric, so it falls through to the else branch and never reaches
            ' the query.
            If IsNumeric(txt_Fornecedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim Rst_Cliente As ADODB.Recordset = New ADODB.Recordset
                Dim SQL As String

                With Rst_Cliente
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount, tested below, holds the
                    ' real row count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Inicio bloco 1'---------------------------------------------------------------------------------------------------------------
                    SQL = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, " &
                                        "ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, " &
                                        "DS_OBS, X_FORNECEDOR_DESPESA, NR_REGISTRO_INTERNACIONAL FROM DBO.SEL_ENTIDADES " &
                                        "WHERE (CD_ENTIDADE = {0} OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '{1}') " &
                                        "AND X_FORNECEDOR = 1 {2} " &
                                        "AND X_ATIVO = 1", txt_Fornecedor.Text, txt_Fornecedor.Text,
                                        Get_Filtro_Entidade_Filial(Me))

                    ' The query matches either CD_ENTIDADE or the CPF/CNPJ cleaned by
                    ' DBO.LIMPAR_CNPJ_ALFANUMERICO, limited to active suppliers and the branch
                    ' filter from Get_Filtro_Entidade_Filial. The same text is placed unquoted in
                    ' the code test and quoted in the document test, so 12345678000190 can match
                    ' either column.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Cliente, SQL)
                    SQL = String.Empty
                    'Fim bloco 1'------------------------------------------------------------------------------------------------------------------

                    If .RecordCount = 0 Then

                        ' No match: e.Cancel keeps focus in the field, and the recordset is closed
                        ' before the early exit.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        .Close()
                        Exit Sub

                    Else

                        ' The typed text is replaced by the code of the first row returned. Every
                        ' later lookup in this branch uses txt_Fornecedor.Text as CD_ENTIDADE, so
                        ' a typed document number must be turned into the code first.
                        txt_Fornecedor.Text = .Fields("CD_ENTIDADE").Value

                        lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value & _
                                              "  CNPJ: " & _
                                              .Fields("NR_CPFCNPJ").Value & _
                                              "  INSC. ESTADUAL: " & _
                                              .Fields("NR_IE").Value & _
                                              "  -  " & _
                                              .Fields("DS_CIDADE").Value & "/" & _
                                              .Fields("DS_UF").Value

                        ' An empty message clears the error icon.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' In this branch the supplier defaults load before the account is
                        ' resolved. The search branch loads them afterwards.
                        Get_Dados_Padrao_Fornecedor()
                        ' IsDBNull is tested first, and AndAlso short-circuits, so a null flag
                        ' never reaches the comparison with True. Only a true flag hides Panel17
                        ' and Panel16.
                        If Not IsDBNull(.Fields("X_FORNECEDOR_DESPESA").Value) AndAlso .Fields("X_FORNECEDOR_DESPESA").Value = True Then
                            Panel17.Visible = False
                            Panel16.Visible = False
                        Else
                            Panel17.Visible = True
                            Panel16.Visible = True
                        End If

                        ' Kept as Object and may be DBNull. It is read before the recordset is
                        ' closed.
                        Dim nrregistrointernacional = .Fields("NR_REGISTRO_INTERNACIONAL").Value

                        'Inicio bloco 2'-------------------------------------------------------------------------------------------------------------------------
                        If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                            ' For an international registry with no dot, the filter becomes
                            ' "NR_CPFCNPJ = '<Formata_RegistroInternacional(value)>' OR NR_CPFCNPJ
                            ' = '<value>'". With a dot, only the raw value is compared. Single
                            ' quotes are doubled in both forms.
                            Dim filtrocpfcnpj As New StringBuilder

                            If Not IsDBNull(nrregistrointernacional) Then

                                ' Contains is called late-bound on the Object value.
                                If nrregistrointernacional.Contains(".") Then
                                    filtrocpfcnpj.Append($"NR_CPFCNPJ = '{CStr(nrregistrointernacional).Replace("'", "''")}'")
                                Else
                                    filtrocpfcnpj.Append($"NR_CPFCNPJ = '{Formata_RegistroInternacional(CStr(nrregistrointernacional)).Replace("'", "''")}' OR ")
                                    filtrocpfcnpj.Append($"NR_CPFCNPJ = '{CStr(nrregistrointernacional).Replace("'", "''")}'")
                                End If

                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                            Application.DoEvents()

                            ' The X_USA_CONTA_CTB_MATRIZ_FILIAL value of the current company
                            ' decides how domestic suppliers are matched: by prefix LIKE when it
                            ' is true, by exact equality when it is false.
                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "") Then

                                ' Foreign suppliers are matched through the registry filter built
                                ' above. Every account lookup here also requires X_ATRIBUTO = 2
                                ' and the current CD_EMPRESA.
                                If verificaEntidadeEstrangeira(txt_Fornecedor.Text) Then
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(" & filtrocpfcnpj.ToString & ") AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                Else
                                    ' The first 10 characters of the stored document are used
                                    ' inside LIKE. For example, "12345678000190" gives
                                    ' "1234567800", which becomes LIKE '%1234567800%', so any
                                    ' account whose document contains that prefix matches.
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(NR_CPFCNPJ Like '%" & Mid(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & txt_Fornecedor.Text & ")", "", ""), 1, 10) & "%') AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                End If
                            Else
                                If verificaEntidadeEstrangeira(txt_Fornecedor.Text) Then
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(" & filtrocpfcnpj.ToString & ") AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                Else
                                    ' Exact match on the supplier's full NR_CPFCNPJ from
                                    ' TBL_ENTIDADES.
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(NR_CPFCNPJ = '" & Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & txt_Fornecedor.Text & ")", "", "") & "') AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                End If
                            End If

                        Else
                            ' When the company does not generate accounts automatically, the
                            ' account is read from CD_CONTA_CTB_FOR of the entity/company pair.
                            Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CTB_FOR", "SEL_ENTIDADES_CONTA_CONTABEIS", "CD_ENTIDADE = " & txt_Fornecedor.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                        End If

                        'Quando não for informado o código da conta no cadastro do fornecedor
                        If IsNumeric(Cta_Cadastro_Entidade) Then

                            ' A fresh CancelEventArgs is passed so the credit-account check cannot
                            ' cancel this supplier validation. Its Cancel result is not read.
                            Dim cancelar As New CancelEventArgs()

                            txt_Conta_Credito.Text = Cta_Cadastro_Entidade
                            ' Calling the Validating handler directly runs that field's own lookup
                            ' on the value just written.
                            txt_Conta_Credito_Validating(Me, cancelar)

                            ' Only the Validating path records the account here.
                            ' btn_Fornecedor_Click does not.
                            Conta_Gerencial.Cd_Cta_Credito_Cadastro = Cta_Cadastro_Entidade

                        Else

                            ' A non-numeric result, such as an empty string when no row is found,
                            ' clears both credit-account fields.
                            txt_Conta_Credito.Text = String.Empty
                            lbl_Conta_Credito.Text = String.Empty

                        End If
                        'Fim bloco 2'----------------------------------------------------------------------------------------------------------------------

                    End If

                    .Close()
                End With

                ' The recordset reference is dropped once it has been closed.
                Rst_Cliente = Nothing

            Else

                If txt_Fornecedor.Text <> "" Then
                    frm_Nome = Me.Name
                    ' The search form is opened for this form's name. txt_Fornecedor.Text is then
                    ' tested again to see whether a numeric code came back.
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                    If Not IsNumeric(txt_Fornecedor.Text) Then

                        ' No code was chosen, so the field and label are cleared. No Cancel is
                        ' set, so focus can still leave the field.
                        txt_Fornecedor.Text = ""
                        lbl_Fornecedor.Text = ""

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Cliente é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    Else

                        'Inicio bloco 3'-------------------------------------------------------------------------------------------------------------------------
                        If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                            ' The registry is read by code here because this path has no
                            ' SEL_ENTIDADES recordset. A null or blank value leaves the filter
                            ' empty.
                            Dim registroInternacional As String = retornarValorConsulta(Of String)($"SELECT NR_REGISTRO_INTERNACIONAL FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {txt_Fornecedor.Text}", Nothing, False)

                            Dim filtrocpfcnpj As New StringBuilder

                            If Not String.IsNullOrWhiteSpace(registroInternacional) Then

                                If registroInternacional.Contains(".") Then
                                    filtrocpfcnpj.Append($"NR_CPFCNPJ = '{registroInternacional.Replace("'", "''")}'")
                                Else
                                    filtrocpfcnpj.Append($"NR_CPFCNPJ = '{Formata_RegistroInternacional(CStr(registroInternacional)).Replace("'", "''")}' OR ")
                                    filtrocpfcnpj.Append($"NR_CPFCNPJ = '{registroInternacional.Replace("'", "''")}'")
                                End If

                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                            Application.DoEvents()

                            ' The account resolution matches the numeric branch, but here the
                            ' registry comes from the query above. This path does not rebuild
                            ' lbl_Fornecedor or toggle Panel16 and Panel17.
                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "") Then

                                If verificaEntidadeEstrangeira(txt_Fornecedor.Text) Then
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(" & filtrocpfcnpj.ToString & ") AND (X_ATRIBUTO =2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                Else
                                    ' Same 10-character LIKE prefix rule as in the numeric branch.
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(NR_CPFCNPJ Like '%" & Mid(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & txt_Fornecedor.Text & ")", "", ""), 1, 10) & "%') AND (X_ATRIBUTO =2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                End If
                            Else
                                If verificaEntidadeEstrangeira(txt_Fornecedor.Text) Then
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(" & filtrocpfcnpj.ToString & ") AND (X_ATRIBUTO =2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                Else
                                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(NR_CPFCNPJ = '" & Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & txt_Fornecedor.Text & ")", "", "") & "') AND (X_ATRIBUTO =2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                                End If
                            End If

                        Else
                            ' Same per-company account view as in the numeric branch.
                            Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CTB_FOR", "SEL_ENTIDADES_CONTA_CONTABEIS", "CD_ENTIDADE = " & txt_Fornecedor.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                        End If

                        'Quando não for informado o código da conta no cadastro do fornecedor
                        If IsNumeric(Cta_Cadastro_Entidade) Then

                            ' The credit-account validation result is again isolated from this
                            ' event.
                            Dim cancelar As New CancelEventArgs()

                            txt_Conta_Credito.Text = Cta_Cadastro_Entidade
                            txt_Conta_Credito_Validating(Me, cancelar)

                            ' Records the account for later use, as the numeric branch does.
                            Conta_Gerencial.Cd_Cta_Credito_Cadastro = Cta_Cadastro_Entidade

                        Else

                            ' No numeric account was found, so the credit fields are emptied.
                            txt_Conta_Credito.Text = String.Empty
                            lbl_Conta_Credito.Text = String.Empty

                        End If
                        'Fim bloco 3'-----------------------------------------------------------------------------------------------------------------------

                        Get_Dados_Padrao_Fornecedor()

                    End If

                Else
                    ' Empty input clears the label and shows an error. No Cancel is set here
                    ' either.
                    lbl_Fornecedor.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception

            ' Any exception is reported together with the handler name, and validation is not
            ' cancelled.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the supplier search and, if a numeric code comes back, resolves the credit account. It
    ''' has no foreign-registry path, does not set Conta_Gerencial, and leaves the credit fields
    ''' untouched when no numeric account is found.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

            If IsNumeric(txt_Fornecedor.Text) Then

                Dim Cta_Cadastro_Entidade As String = ""

                'Inicio bloco 1'-------------------------------------------------------------------------------------------------------------------------
                If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                    Application.DoEvents()

                    ' With X_USA_CONTA_CTB_MATRIZ_FILIAL true, the 10-character LIKE prefix is
                    ' used. Otherwise the full document must match exactly.
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "") Then
                        Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(NR_CPFCNPJ Like '%" & Mid(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & txt_Fornecedor.Text & ")", "", ""), 1, 10) & "%') AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                    Else
                        Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(NR_CPFCNPJ = '" & Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & txt_Fornecedor.Text & ")", "", "") & "') AND (X_ATRIBUTO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")", "", "")
                    End If

                Else
                    ' Non-automatic companies read the account from SEL_ENTIDADES_CONTA_CONTABEIS.
                    Cta_Cadastro_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CTB_FOR", "SEL_ENTIDADES_CONTA_CONTABEIS", "CD_ENTIDADE = " & txt_Fornecedor.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
                'Fim bloco 1'----------------------------------------------------------------------------------------------------------------------------

                'Quando não for informado o código da conta no cadastro do fornecedor
                If IsNumeric(Cta_Cadastro_Entidade) Then
                    ' A fresh CancelEventArgs is passed. Its outcome is ignored because there is
                    ' no validation to cancel here.
                    Dim cancelar As New CancelEventArgs()
                    txt_Conta_Credito.Text = Cta_Cadastro_Entidade
                    txt_Conta_Credito_Validating(Me, cancelar)
                End If

                ' Supplier defaults load only when a numeric code came back from the search.
                Get_Dados_Padrao_Fornecedor()

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Shows the hint text when the field is entered, using mode 1, which is mirrored by
        ' SemFocus on leave.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each keystroke is replaced by the character whose code Numeros returns. The change flag
        ' is set on every keypress, whatever character results.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        X_Alterou_Valores = True
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            ' The key held in Cd_Campo_Pesq opens the wallet search, exactly as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Empty text raises an error without cancelling, and the placeholder text is skipped. Only
    ''' numeric text is looked up.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            ElseIf txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rst_Carteira As ADODB.Recordset = New ADODB.Recordset
                Dim SQL As String

                With rst_Carteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' When validarFiliaisCarteiraPagamento is set, the SQL comes from
                    ' ValidarFiliaisCarteira. That query must return DS_CARTEIRA, because the
                    ' field is read below. Otherwise only active, purchase-only wallets match.
                    If validarFiliaisCarteiraPagamento Then
                        SQL = ValidarFiliaisCarteira(txt_Carteira.Text, True, False)
                    Else
                        SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Carteira, SQL)
                    SQL = String.Empty

                    ' An unknown code keeps focus in the field through e.Cancel.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        ' The description of the first returned row fills the label, and the error
                        ' icon is cleared.
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst_Carteira = Nothing

            Else
                ' Non-numeric text clears the label and shows the required-field error, without
                ' cancelling.
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click

        Try
            ' The "_Carteira" suffix on frm_Nome sets this search apart from the supplier search,
            ' which passes Me.Name alone.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.GotFocus

        ' Same focus-hint pattern as the wallet field.
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            ' The same search key opens the payment-form lookup.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' Same keystroke mapping as the wallet field. The change flag is set on every keypress.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        X_Alterou_Valores = True

    End Sub

End Class
