' Backs the management dashboard form: company and branch code boxes are looked up through the
' service layer as the user leaves them, and a search validates every input, rebuilds a panel on
' the selected tab and fills it for whichever area that tab's text matches. For billing, a SQL
' filter built from the form fields is stored in the shared Filtro; then this user's rows in a
' temporary table are deleted and reloaded from four billing sources plus returns fetched through
' a service, and only then are the group boxes created. Codigo_Empresa, Codigo_Usuario, Filtro and
' frm_Principal's ErrorProvider are shared state read or written here.
Imports System.Reflection.MethodBase
Imports System.Text.RegularExpressions

Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Dominio.Entidades

Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when focus leaves the company box. An empty box shows an error icon but does not
    ''' cancel, so focus can still move. If the text equals the current Codigo_Empresa, the lookup
    ''' is skipped. A numeric code that finds no record sets e.Cancel and keeps focus in the box.
    ''' Non-numeric text clears the description label and flags the box without cancelling.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try
            If txt_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                If txt_Empresa.Text = Codigo_Empresa Then Exit Sub
            End If

            'Empresa

            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."

                ' Lets the status bar repaint before the lookup blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim servico As New Mivorio.Empresarial.Servico.Empresa(GetConnectionString())
                ' CType turns the text into an Integer. IsNumeric has already accepted the text,
                ' but a value too large for Integer would throw here and be reported by the Catch
                ' below.
                Dim empresa_ = servico.Buscar(Of Mivorio.Empresarial.Dominio.Entidades.Empresa)(CType(txt_Empresa.Text, Integer))

                If empresa_ IsNot Nothing AndAlso Not IsDBNull(empresa_) Then
                    lbl_Empresa.Text = empresa_.dsEmpresa
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True : Exit Sub
                End If

                ' An empty message clears the error icon once the company has been found.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Stores this form's name in the shared frm_Nome and opens the company search form through
    ''' Centra_Pesquisa, passing the same name as text.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqEmpresa, "frm_Painel_Gerencial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same steps as the company check, but the branch is looked up under the stored
    ''' Codigo_Empresa rather than under the company box's current text. Unlike the company check, a
    ''' value equal to a stored code is not skipped, so every numeric entry triggers a lookup.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            End If

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                System.Windows.Forms.Application.DoEvents()

                Dim servico As New Mivorio.Empresarial.Servico.Empresa(GetConnectionString())
                Dim empresafilial = servico.BuscarEmpresaFilial(Of Mivorio.Empresarial.Dominio.Entidades.EmpresaFilial)(Codigo_Empresa, CType(txt_Filial.Text, Integer))

                If empresafilial IsNot Nothing AndAlso Not IsDBNull(empresafilial) Then
                    lbl_Filial.Text = empresafilial.dsFilial
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the branch box until a code that exists is typed.
                    e.Cancel = True : Exit Sub
                End If

                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the company search button, but opens the branch search form.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Painel_Gerencial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Steps of a search: validate, start the loading indicator, clear earlier panels, create a new
    ''' panel named after the selected tab, load the data for each matching area, attach the panel,
    ''' stop the indicator. Loading_Fim is also called in the Catch so the indicator stops when any
    ''' step throws.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            If Not X_Dados_Validos() Then
                Exit Sub
            End If

            Loading_Inicia(False)

            If X_Tem_Panels_Pesquisa() Then
                ' Removes earlier results from every tab, not just the selected one.
                Remover_Panels()
            End If

            Dim page = Me.tab_Principal.SelectedTab
            Dim nome = page.Name

            ' Only the local copy of the tab name is passed to Criar_Panel, and page.Name is then
            ' set from it.
            Call Criar_Panel(nome)

            page.Name = nome

            If X_Aba_Faturamento() Then
                Call Carregar_Painel_Faturamento()
            End If

            If X_Aba_Financeiro() Then
                Call Carregar_Painel_Financeiro()
            End If

            If X_Aba_Compras() Then
                Call Carregar_Painel_Compras()
            End If

            If X_Aba_Estoque() Then
                Call Carregar_Painel_Estoque()
            End If

            ' The panel is attached only after the area loaders have run.
            Adicionar_Panel_A_Tab()

            Loading_Fim(False)
        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function X_Tem_Panels_Pesquisa() As Boolean
        ' Any control on the selected tab page counts as an earlier search panel.
        Return tab_Principal.TabPages()(tab_Principal.SelectedIndex).Controls.Count > 0
    End Function

    Private Sub Remover_Panels()
        For i = 0 To Me.tab_Principal.TabPages.Count - 1
            ' Only the first control of each tab is removed, so each tab is expected to hold at
            ' most one panel.
            If Me.tab_Principal.TabPages(i).Controls.Count > 0 Then Me.tab_Principal.TabPages(i).Controls.RemoveAt(0)
        Next
    End Sub

    Private Function X_Aba_Faturamento() As Boolean
        ' The area is chosen by comparing the tab's caption, not its Name, with the constants.
        Return Me.tab_Principal.SelectedTab.Text = DS_ABA_FATURAMENTO
    End Function

    Private Function X_Aba_Financeiro() As Boolean
        Return Me.tab_Principal.SelectedTab.Text = DS_ABA_FINANCEIRO
    End Function

    Private Function X_Aba_Compras() As Boolean
        Return Me.tab_Principal.SelectedTab.Text = DS_ABA_COMPRAS
    End Function

    Private Function X_Aba_Estoque() As Boolean
        Return Me.tab_Principal.SelectedTab.Text = DS_ABA_ESTOQUE
    End Function

    ''' <summary>
    ''' Clears all error icons and then checks every field without stopping at the first failure, so
    ''' several icons can show together. Verifica_ErrorProvider then decides whether any error
    ''' remains. If one does, a message box is shown, Seta_Foco_Erro moves focus to a flagged
    ''' control, and False is returned.
    ''' </summary>
    Private Function X_Dados_Validos() As Boolean
        frm_Principal.ErrorProvider.Clear()

        If txt_Empresa.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Informe Empresa.", ErrorIconAlignment.MiddleLeft)
        If txt_Filial.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Informe Filial.", ErrorIconAlignment.MiddleLeft)
        ' Only non-empty text is checked for code format, so an empty box gets just the "Informe"
        ' message.
        If txt_Empresa.Text <> "" AndAlso Not X_Codigos_Validos(txt_Empresa.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa inválido.", ErrorIconAlignment.MiddleLeft)
        If txt_Filial.Text <> "" AndAlso Not X_Codigos_Validos(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial inválido.", ErrorIconAlignment.MiddleLeft)
        If Not IsDate(txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        If Not IsDate(txt_DtFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

        ' The order check runs only when both dates parse. If the final date is before the initial
        ' date, the error is placed on the initial date box.
        If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
            If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Keeps only digits, semicolons and commas and returns "" for Nothing. For example, "1; 2,a3"
    ''' becomes "1;2,3".
    ''' </summary>
    Private Function Somente_Codigos(texto As String) As String
        Dim resultado As String = ""
        If texto Is Nothing Then Return resultado
        For Each caractere As Char In texto
            If (caractere >= "0"c AndAlso caractere <= "9"c) OrElse caractere = ";"c OrElse caractere = ","c Then resultado &= caractere
        Next
        Return resultado
    End Function

    Private Function X_Codigos_Validos(texto As String) As Boolean
        ' After filtering, only digit groups separated by single semicolons pass: "1;2" passes,
        ' while "1,2", ";1", "1;" and "" fail. Text with no digits therefore fails.
        Return Regex.IsMatch(Somente_Codigos(texto), "^[0-9]+(;[0-9]+)*$")
    End Function


#Region " Painel Faturamento "

    ''' <summary>
    ''' Order matters: the filter must be built before the temporary table is loaded, because the
    ''' INSERT statements read Filtro. Inserir_Dados_Faturamento_Temporaria catches its own errors,
    ''' so the group boxes are created even when loading fails.
    ''' </summary>
    Private Sub Carregar_Painel_Faturamento()

        ' Filtro is rebuilt from scratch on each call.
        Monta_Filtro_Faturamento()

        Inserir_Dados_Faturamento_Temporaria()

        Dim page = tab_Principal.SelectedTab
        Dim title As String = page.Text
        Criar_Groups_Box_Faturamento(title)
        page.Text = title

    End Sub

    Private Sub Monta_Filtro_Faturamento()

        Filtro = String.Empty

        Filtro = "(CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FATURAMENTO = 1)"
        Filtro = Filtro & " AND (CD_STATUS = 2)" 'COMO REGRA, SÓ AS NOTAS EMITIDAS ENTRARÃO NO PAINEL DE FATURAMENTO - TKT 2152

        ' The end date gets the time 23:59:59.000, so notes issued at any time on the final day
        ' fall within BETWEEN.
        Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CType(txt_DtInicial.Text, Date), "yyyy-MM-dd") &
                                             "', 102) AND CONVERT(DATETIME, '" & Format(CType(txt_DtFinal.Text, Date), "yyyy-MM-dd 23:59:59.000") & "', 102))"

        ' Each semicolon in the filtered text becomes an OR. For example, "1;2" gives "(CD_EMPRESA
        ' = 1 OR CD_EMPRESA = 2)".
        Filtro = Filtro & " AND (CD_EMPRESA = " & Replace(Somente_Codigos(txt_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
        Filtro = Filtro & " AND (CD_FILIAL = " & Replace(Somente_Codigos(txt_Filial.Text), ";", " OR CD_FILIAL = ") & ")"

        ' Optional filters are added only when their box has text. Semicolons become commas inside
        ' IN, so "3;4" gives "CD_TIPO_ITEM IN (3,4)". Commas the user typed are kept as they are.
        If txt_TipoItem.Text <> "" Then Filtro = Filtro & String.Format(" AND CD_TIPO_ITEM IN ({0}) ", Somente_Codigos(txt_TipoItem.Text).Replace(";", ","))
        If txt_Serie.Text <> "" Then Filtro = Filtro & String.Format(" AND CD_SERIE IN ({0}) ", Somente_Codigos(txt_Serie.Text).Replace(";", ","))
        If txt_Vendedor.Text <> "" Then Filtro = Filtro & String.Format(" AND CD_VENDEDOR IN ({0}) ", Somente_Codigos(txt_Vendedor.Text).Replace(";", ","))

    End Sub

    Private Sub Inserir_Dados_Faturamento_Temporaria()
        Try
            Dim x_filtro_dev As String, x_filtro_empresa As String, x_filtro_fillial As String

            Dim msg_aguarde_tabelas As String = "Aguarde... Carregando dados de faturamento."

            Atualizar_Menu_Status(msg_aguarde_tabelas)

            ' This user's earlier rows are deleted first, so repeated searches do not add up, and
            ' rows belonging to other users are left alone.
            CnBanco.Execute("DELETE FROM DBO.TMP_PAINEL_GERENCIAL_FATURAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")", Options:=-1)

            'NOTAS
            CnBanco.Execute("INSERT INTO DBO.TMP_PAINEL_GERENCIAL_FATURAMENTO(CD_USUARIO,         CD_ENTIDADE, CD_MATERIAL, CD_UF,              CD_CIDADE, CD_TIPO_PGTO,      DT_EMISSAO, VL_TOTAL_FATURAMENTO,   CD_FORMA_PGTO,      VL_TOTAL_DEVOLUCAO, NR_QUANTIDADE) " &
                            "SELECT 			                                          " & Codigo_Usuario & ", CD_CLIENTE,  CD_MATERIAL, CD_ESTADO_ENTIDADE, CD_CIDADE, CD_TIPO_PAGAMENTO, DT_EMISSAO, ISNULL(VL_TOTAL_NF, 0), CD_FORMA_PAGAMENTO, 0.00, NR_QUANTIDADE " &
                            "FROM DBO.SRE_REL_FATURAMENTO WHERE (" & Filtro & ") ", Options:=-1)

            ' The same column mapping and filter are applied to each billing source. Every sale
            ' row gets 0.00 as its return value.
            CnBanco.Execute("INSERT INTO DBO.TMP_PAINEL_GERENCIAL_FATURAMENTO(CD_USUARIO,         CD_ENTIDADE, CD_MATERIAL, CD_UF,              CD_CIDADE, CD_TIPO_PGTO,      DT_EMISSAO, VL_TOTAL_FATURAMENTO,   CD_FORMA_PGTO,      VL_TOTAL_DEVOLUCAO, NR_QUANTIDADE) " &
                            "SELECT 				                                      " & Codigo_Usuario & ", CD_CLIENTE,  CD_MATERIAL, CD_ESTADO_ENTIDADE, CD_CIDADE, CD_TIPO_PAGAMENTO, DT_EMISSAO, ISNULL(VL_TOTAL_NF, 0), CD_FORMA_PAGAMENTO, 0.00, NR_QUANTIDADE " &
                            "FROM DBO.SRE_REL_FATURAMENTO_PDV WHERE (" & Filtro & ") ", Options:=-1)

            CnBanco.Execute("INSERT INTO DBO.TMP_PAINEL_GERENCIAL_FATURAMENTO(CD_USUARIO,         CD_ENTIDADE, CD_MATERIAL, CD_UF,              CD_CIDADE, CD_TIPO_PGTO,      DT_EMISSAO, VL_TOTAL_FATURAMENTO,   CD_FORMA_PGTO,      VL_TOTAL_DEVOLUCAO, NR_QUANTIDADE) " &
                            "SELECT 				                                      " & Codigo_Usuario & ", CD_CLIENTE,  CD_MATERIAL, CD_ESTADO_ENTIDADE, CD_CIDADE, CD_TIPO_PAGAMENTO, DT_EMISSAO, ISNULL(VL_TOTAL_NF, 0), CD_FORMA_PAGAMENTO, 0.00, NR_QUANTIDADE " &
                            "FROM DBO.SRE_REL_FATURAMENTO_PDV_SERVICOS WHERE (" & Filtro & ") ", Options:=-1)

            ' For the services source, CD_SERVICO is stored in the CD_MATERIAL column.
            CnBanco.Execute("INSERT INTO DBO.TMP_PAINEL_GERENCIAL_FATURAMENTO(CD_USUARIO,         CD_ENTIDADE, CD_MATERIAL, CD_UF,              CD_CIDADE, CD_TIPO_PGTO,      DT_EMISSAO, VL_TOTAL_FATURAMENTO,   CD_FORMA_PGTO,      VL_TOTAL_DEVOLUCAO, NR_QUANTIDADE) " &
                            "SELECT 				                                      " & Codigo_Usuario & ", CD_CLIENTE,  CD_SERVICO, CD_ESTADO_ENTIDADE, CD_CIDADE, CD_TIPO_PAGAMENTO, DT_EMISSAO, ISNULL(VL_TOTAL_NF, 0), CD_FORMA_PAGAMENTO, 0.00, NR_QUANTIDADE " &
                            "FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE (" & Filtro & ") ", Options:=-1)

            ' The return filters repeat the date, company and branch rules with columns prefixed
            ' by NOTAS., and are passed as separate strings to BuscarDevolucoes.
            x_filtro_dev = String.Format(" AND (NOTAS.DT_EMISSAO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", Format(CType(txt_DtInicial.Text, Date), "yyyy-MM-dd"), Format(CType(txt_DtFinal.Text, Date), "yyyy-MM-dd 23:59:59.000"))
            x_filtro_empresa = String.Format(" AND (NOTAS.CD_EMPRESA = {0} )", Replace(Somente_Codigos(txt_Empresa.Text), ";", " OR NOTAS.CD_EMPRESA = "))
            x_filtro_fillial = String.Format(" AND (NOTAS.CD_FILIAL = {0} )", Replace(Somente_Codigos(txt_Filial.Text), ";", " OR NOTAS.CD_FILIAL = "))

            ' DEVOLUCOES
            Dim devolucoes As New List(Of Mivorio.Empresarial.Dominio.ObjetosDeValor.DevolucaoFaturamentoPainelGerencial)
            devolucoes = New Mivorio.Empresarial.Servico.PainelGerencialFaturamento(ConexaoBd.ConexaoEmpresarial).
                                                                        BuscarDevolucoes(x_filtro_dev, x_filtro_empresa, x_filtro_fillial)

            If devolucoes.Count > 0 Then
                For Each devolucao In devolucoes
                    ' Each return is inserted as its own row with 0.00 as billing value and the
                    ' return amount in VL_TOTAL_DEVOLUCAO, so sales and returns sit side by side
                    ' in one table. CStr follows the current culture, so a decimal comma is turned
                    ' into a dot for SQL: 12,5 is written as 12.5.
                    CnBanco.Execute(
                                    "INSERT INTO DBO.TMP_PAINEL_GERENCIAL_FATURAMENTO(CD_USUARIO,       CD_ENTIDADE,    CD_MATERIAL,    CD_UF,        CD_CIDADE,    CD_TIPO_PGTO,         DT_EMISSAO,                                  VL_TOTAL_FATURAMENTO,  CD_FORMA_PGTO,              VL_TOTAL_DEVOLUCAO, NR_QUANTIDADE) " &
                                    String.Format("VALUES ({0}, {1}, {2}, {3}, {4}, {5}, '{6}', 0.00,                 {7},  {8}, {9} )",
                                                    Codigo_Usuario,
                                                    devolucao.cdEntidade,
                                                    devolucao.cdMaterial,
                                                    devolucao.cdEstado,
                                                    devolucao.cdCidade,
                                                    devolucao.cdTipoPagamento,
                                                    devolucao.dtEmissao.ToString("yyyyMMdd HH:mm:ss"),
                                                    devolucao.cdFormaPagamento,
                                                    Replace(CStr(devolucao.vlDevolucao), ",", "."),
                                                    Replace(CStr(devolucao.quantidade), ",", ".")), Options:=-1
                                )
                Next
            End If

            Dim msg_processamento_finalizado_tabelas As String = "Dados faturamento carregados."

            Atualizar_Menu_Status(msg_processamento_finalizado_tabelas)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub BuscarDadosDevolucoesFinanceiro()

    End Sub


#End Region


#Region " Painel Financeiro "

    ''' <summary>
    ''' Builds the financial filter and creates the financial group boxes. Unlike billing, no
    ''' temporary table is loaded in between.
    ''' </summary>
    Private Sub Carregar_Painel_Financeiro()

        Monta_Filtro_Financeiro()

        Dim page = tab_Principal.SelectedTab
        Dim title As String = page.Text
        Criar_Groups_Box_Financeiro(title)
        page.Text = title

    End Sub

#End Region

End Class
