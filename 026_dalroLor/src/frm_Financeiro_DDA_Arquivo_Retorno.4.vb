' Imports the return-file screen for DDA payables: an agreement code is checked against active
' agreements of the current company, the user's temporary return rows are cleared, the linked
' checking account is filled in, and Abrir_Arquivo lets the user pick a .RET file for Ler_Retorno
' before Carrega_Grid reloads the grid. Load must run first, because it builds the repositories
' and filial service that later lookups dereference and sets the shared flags and financial
' defaults the form reads. The other helpers query the supplier CPF/CNPJ, accounting account and
' title value behind an installment, building SQL from normalized numbers or quote-escaped text.
Imports ADODB
Imports Ninject
Imports dalroLor_DDA
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the CPF/CNPJ of the supplier on the payable installment whose CD_ID is
    ''' numeroDocumento, only when that entity is flagged as a supplier. The id passes through
    ''' FormatarCodigoNumerico first, so text that is not a whole number throws before any SQL is
    ''' built, and only plain digits reach the query.
    ''' </summary>
    Private Function BuscarCnpjEntidade(numeroDocumento As String) As String
        Dim sql = New Text.StringBuilder

        sql.AppendLine("SELECT NR_CPFCNPJ FROM SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS ")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_FORNECEDOR")
        sql.AppendLine($"WHERE SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_ID = {FormatarCodigoNumerico(numeroDocumento)}")
        sql.AppendLine($" AND TBL_ENTIDADES.X_FORNECEDOR = 1")

        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(sql.ToString())

    End Function
    ''' <summary>
    ''' Round-trips the value through Long so only canonical integer text is returned, using the
    ''' invariant culture both ways. For example " 0042 " becomes "42" and "-7" stays "-7", while
    ''' "12.5" or letters throw FormatException and numbers beyond the Long range throw
    ''' OverflowException.
    ''' </summary>
    Private Function FormatarCodigoNumerico(valor As Object) As String
        Dim texto As String = Convert.ToString(valor, System.Globalization.CultureInfo.InvariantCulture)
        Return Long.Parse(texto, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Finds the supplier's accounting account for a CPF/CNPJ in the current company from two
    ''' sources: chart-of-accounts rows carrying that document with X_ATRIBUTO = 2, and the supplier
    ''' account stored per entity. UNION merges both lists and drops duplicate codes. Single quotes
    ''' in cpfCnpj are doubled so the value stays inside its SQL string literal.
    ''' </summary>
    Private Function RetornarContaCTB(cpfCnpj As String)
        Dim sql = New Text.StringBuilder

        sql.AppendLine("SELECT CD_CONTA FROM TBL_CONTABIL_PLANO_CONTAS AS TCPC")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES AS TE ON TE.NR_CPFCNPJ = TCPC.NR_CPFCNPJ AND")
        sql.AppendLine("								  TE.X_FORNECEDOR = 1")
        sql.AppendLine($"WHERE TCPC.NR_CPFCNPJ = '{Replace(cpfCnpj, "'", "''")}' AND")
        sql.AppendLine($"	  TCPC.CD_EMPRESA = {Variaveis.Codigo_Empresa} AND ")
        sql.AppendLine("	  TCPC.X_ATRIBUTO = 2")
        sql.AppendLine("UNION")
        sql.AppendLine("SELECT CD_CONTA_CTB_FOR from TBL_ENTIDADES_CONTA_CONTABEIS TECC")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES AS TE ON TE.CD_ENTIDADE = TECC.CD_ENTIDADE AND")
        sql.AppendLine("									 TE.X_FORNECEDOR = 1")
        sql.AppendLine($"WHERE TE.NR_CPFCNPJ = '{Replace(cpfCnpj, "'", "''")}' AND ")
        sql.AppendLine($"	  TECC.CD_EMPRESA = {Variaveis.Codigo_Empresa} AND ")
        sql.AppendLine("	  CD_CONTA_CTB_FOR IS NOT NULL")

        ' First throws InvalidOperationException when neither source has a row; when both return
        ' different codes the query sets no order, so which one comes first is not fixed.
        Return New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarTodosPorQuery(Of Integer)(sql.ToString()).First()

    End Function

    ''' <summary>
    ''' Sets header alignment by column name: text and dates centered, document number left, money
    ''' columns right. A name missing from the grid makes Columns(name) return Nothing, the next
    ''' access throws, and the catch reports it, skipping the remaining lines.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Titulos.Columns("X_LOCALIZADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_CREDITO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Titulos.Columns("NR_NOSSO_NUMERO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("VL_TITULO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_PAGO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_JURO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Turning off AutoGenerateColumns keeps later data binding to the designer columns; it
            ' is set only if every alignment line above succeeded.
            dgv_Titulos.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the installment to its parent title and returns the parent's VL_TITULO, the whole
    ''' title value rather than the installment amount. The query result is read as String and
    ''' converted to Decimal on return, so an empty or non-numeric result throws there.
    ''' </summary>
    Private Function BuscarValorTitulo(CdId) As Decimal
        Dim sql = New Text.StringBuilder
        sql.AppendLine("SELECT VL_TITULO FROM TBL_FINANCEIRO_TITULOS_APAGAR")
        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")
        sql.AppendLine("ON TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO")
        sql.AppendLine($"WHERE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_ID = {FormatarCodigoNumerico(CdId)}")

        Return retornarValorConsulta(Of String)(sql.ToString(), Nothing, False)
    End Function

#Region "Programacao Geral"

    Private Sub Abrir_Arquivo()

        Try

            ' Flags the agreement box when it is not numeric; Verifica_ErrorProvider below then
            ' stops the method.
            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "O Código do Convênio é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Clears any earlier errors on the other four fields so that, of these five, only the
            ' agreement check can block the file dialog.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' Any error still registered on the form aborts before the dialog, after moving focus
            ' to the first field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim openFileDialog1 As New OpenFileDialog()

            openFileDialog1.Title = "Selecione o Arquivo"

            Dim Diretorio_Padrao As String

            frm_Principal.st_Status.Text = "Aguarde... Verificando Caminho Padrão Arquivo Retorno."
            System.Windows.Forms.Application.DoEvents()

            Diretorio_Padrao = "C:\"

            If Trim(Diretorio_Padrao) <> "" Then

                ' The start directory is created when missing so the dialog never opens on a
                ' nonexistent path.
                If Not System.IO.Directory.Exists(Diretorio_Padrao) Then
                    System.IO.Directory.CreateDirectory(Diretorio_Padrao)
                End If

                openFileDialog1.InitialDirectory = Diretorio_Padrao

            Else

                openFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath

            End If

            ' Two filter entries: .RET files first, shown by default, then all files.
            openFileDialog1.Filter = "Arquivo Retorno (*.RET) |*.RET|Arquivo Retorno (*.*) |*.*"

            ' Loading_Fim and Carrega_Grid run whether the dialog was confirmed or cancelled, so
            ' the grid is reloaded even without a new file. If Ler_Retorno throws, both are
            ' skipped and the error goes to Trata_Erros.
            Call Loading_Inicia(False)

            If openFileDialog1.ShowDialog() = DialogResult.OK Then
                Call Ler_Retorno(openFileDialog1.FileName)
            End If

            Call Loading_Fim(False)

            Call Carrega_Grid()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

        Try


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns an entity's accounting account code, or 0 when nothing is found or an error is
    ''' caught, since the function's return value is never set then. With automatic account
    ''' generation on, it searches the chart of accounts by the entity's CPF/CNPJ; otherwise it
    ''' reads CD_CONTA_CTB_CLI from the entity's account view.
    ''' </summary>
    Private Function Busca_Conta_Contabil(ByVal Cd_Entidade As Long, Optional ByVal X_Fornecedor As Boolean = False) As Long

        Try

            Dim Sql As String = ""
            Dim i As Boolean = False

            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                System.Windows.Forms.Application.DoEvents()

                ' Company setting that decides between matching the CPF/CNPJ root across head
                ' office and branches and matching the exact document.
                i = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")

                Dim RsConta_Contabil As New Recordset

                With RsConta_Contabil
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the check
                    ' below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If i = True Then
                    ' Root match: only the first 10 characters of the entity's document are used
                    ' inside LIKE, so a stored value such as "11222333000144" searches
                    ' '%1122233300%' and also finds accounts of other documents sharing that
                    ' prefix.
                    Sql = "SELECT CD_CONTA" & _
                        ", DS_CONTA" & _
                        " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                        " WHERE (NR_CPFCNPJ Like '%" & Mid(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", ""), 1, 10) & "%')" & _
                        " AND (X_ATRIBUTO=1)" & _
                        " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                Else
                    Sql = "SELECT CD_CONTA" & _
                        ", DS_CONTA" & _
                        " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                        " WHERE (NR_CPFCNPJ = '" & Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", "") & "')" & _
                        " AND (X_ATRIBUTO=1)" & _
                        " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsConta_Contabil, Sql)

                Sql = String.Empty

                With RsConta_Contabil
                    If .RecordCount > 0 Then
                        ' Only the first returned row is used when several accounts match.
                        Busca_Conta_Contabil = .Fields("CD_CONTA").Value
                    End If
                    .Close()
                End With

                RsConta_Contabil = Nothing

            Else

                Dim RsContas_Contabeis As New Recordset

                With RsContas_Contabeis
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT *" & _
                    " FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS" & _
                    " WHERE (CD_ENTIDADE = " & Cd_Entidade & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsContas_Contabeis, Sql)

                Sql = String.Empty

                With RsContas_Contabeis
                    If .RecordCount > 0 Then
                        ' In this mode the customer account column is returned.
                        Busca_Conta_Contabil = .Fields("CD_CONTA_CTB_CLI").Value
                    End If
                    .Close()
                End With

                RsContas_Contabeis = Nothing

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

#End Region

#Region "Programacao do Forms"

    Private Sub frm_Financeiro_Boletos_Arquivo_Retorno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Each shortcut acts only without Shift. Search opens the file flow only while the
            ' "Relação de Títulos" tab is selected; InfoTab returns early, so the exit check after
            ' it is not reached for that key.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                Select Case tab_Titulos.SelectedTab.Text

                    Case "Relação de Títulos"
                        Call btn_Abrir_Click(sender, New System.EventArgs)
                End Select

            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_BOLETOS_RETORNO", "SRE_TMP_FINANCEIRO_BOLETOS_RETORNO")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Boletos_Arquivo_Retorno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Boletos_Arquivo_Retorno_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Set before the rest of the setup so the shared row marker starts at this value for
            ' this form.
            Linha_Atual = 999

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()

            ' These services must exist before ValidarInformacoesContaGerencialECentroCusto runs
            ' below, which dereferences two of them; moving them later would make it throw into
            ' the catch.
            _buscaFilialServico = New BuscaFilialServico(IoC.Kernel.Get(Of BancoContexto)())
            _repositorioFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
            _contabilidadeRepositorio = New ContabilidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia())

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            System.Windows.Forms.Application.DoEvents()

            ' A numeric group code means account access is controlled per group, otherwise per
            ' user; the flag becomes 1 when any access row exists for that group or user and 0
            ' when none does.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            ' Defaults come from the first row of the first table only. Each code/description pair
            ' is copied only when the code is numeric, so a missing or blank setting leaves that
            ' field unchanged.
            Ds_Configuracao_Financeira = Get_Configuracoes_Financeiras()

            If Ds_Configuracao_Financeira.Tables.Count > 0 Then
                If Ds_Configuracao_Financeira.Tables(0).Rows.Count > 0 Then

                    If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO_CP").ToString) Then
                        txt_Moeda.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_MOEDA_PADRAO_CP").ToString
                        lbl_Moeda.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_MOEDA_PADRAO_CP").ToString
                    End If

                    If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO_CP").ToString) Then
                        txt_Historico.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_HISTORICO_PADRAO_CP").ToString
                        lbl_Historico.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_HISTORICO_PADRAO_CP").ToString
                    End If

                    If IsNumeric(Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO_CP").ToString) Then
                        txt_Conta_CTB.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("CD_CONTA_CONTABIL_PADRAO_CP").ToString
                        lbl_Conta_CTB.Text = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("DS_CONTA_CONTABIL_PADRAO_CP").ToString
                    End If

                End If
            End If

            ValidarInformacoesContaGerencialECentroCusto()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the management account and cost center panel only when the company/filial
    ''' configuration enables it for multiple settlement and the filial's cost regime number is 2.
    ''' It never hides the panel, and because And evaluates both sides, a filial of Nothing throws
    ''' even when the setting is off; Load's catch reports it.
    ''' </summary>
    Private Sub ValidarInformacoesContaGerencialECentroCusto()
        Dim _configuracao = _repositorioFinanceiro.ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

        Dim _filial = _buscaFilialServico.BuscarFilial(Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

        If _configuracao.ExibirCentroCustoContaGerencialBaixaMultipla And _filial.NumeroRegimeApuracaoCustos = 2 Then
            pnlContaGerencialCentroCusto.Visible = True
        End If

    End Sub

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código do Convênio.", 0)
    End Sub

    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Convenio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Convenio_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Every key typed in the agreement box is replaced by the character Numeros returns for
        ' its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Convenio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            ' An empty box resets the label and bank combo and flags the error without cancelling,
            ' so focus may still leave; Abrir_Arquivo refuses to continue later.
            If txt_Carteira.Text = "" Then
                lbl_Convenio.Text = ""
                cmb_Bancos.SelectedIndex = 0
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código do Convênio é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            Else
                ' The text is checked as numeric before being concatenated into the agreement
                ' query below.
                If IsNumeric(txt_Carteira.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    System.Windows.Forms.Application.DoEvents()

                    Dim RsConvenio As New Recordset
                    Dim Sql As String = ""

                    With RsConvenio
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Sql = "SELECT NR_BANCO" & _
                        ", DS_CONVENIO" & _
                        ", NR_NOSSO_NUMERO_INI" & _
                        ", NR_TIPO_BOLETO" & _
                        ", CD_CONTA_CORRENTE" & _
                        ", DS_CONTA_CORRENTE" & _
                        " FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS" & _
                        " WHERE CD_CONVENIO = " & txt_Carteira.Text & _
                        " AND (CD_EMPRESA_CONTA_CORRENTE = " & Codigo_Empresa & ")" & _
                        " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsConvenio, Sql)

                    Sql = String.Empty

                    With RsConvenio

                        ' No active agreement with this code for the company: the error is flagged
                        ' and e.Cancel keeps focus in the box.
                        If .RecordCount = 0 Then

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
                            System.Windows.Forms.Application.DoEvents()

                            ' Removes only this user's temporary return rows before a new file is
                            ' read, so rows from an earlier file do not mix with the new ones
                            ' while other users' rows stay.
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

                            lbl_Convenio.Text = .Fields("NR_BANCO").Value & "-" & .Fields("DS_CONVENIO").Value
                            txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE").Value
                            lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                            ' NR_TIPO_BOLETO is used directly as the combo index; a value outside
                            ' the item range throws, after the temporary rows are already deleted,
                            ' and Trata_Erros reports it.
                            cmb_Bancos.SelectedIndex = .Fields("NR_TIPO_BOLETO").Value

                            ' The agreement error must be cleared before Abrir_Arquivo, which
                            ' stops on any pending error on the form.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                            Call Abrir_Arquivo()

                        End If

                        .Close()
                    End With

                    RsConvenio = Nothing

                Else
                    lbl_Convenio.Text = ""
                    cmb_Bancos.SelectedIndex = 0
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código do Convênio é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After the agreement search form closes, the file flow starts only if the box now holds a
    ''' number; the F-key handler on the box reaches here too.
    ''' </summary>
    Private Sub btn_Convenio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)

            If IsNumeric(txt_Carteira.Text) Then
                Call Abrir_Arquivo()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
