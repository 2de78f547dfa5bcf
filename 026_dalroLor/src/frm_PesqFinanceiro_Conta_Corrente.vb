' Lists current accounts for selection. Pesquisar builds a SQL filter step by step from the
' calling form's name (frm_Chamou, which falls back to frm_Nome), the user's access mode, company
' and branch, the chosen bank and the typed search text. It then queries
' SEL_FINANCEIRO_CONTA_CORRENTE and binds the result to both the grid and the navigator through
' one BindingSource. Carrega_Imagens takes the toolbar icons from frm_Principal's shared image
' list. Both methods send any exception to Trata_Erros, with the method name and this form's name.
Partial Public Class frm_PesqFinanceiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Texto As TextBox
    Friend WithEvents cmb_Metodo As ComboBox
    Friend WithEvents cmb_Campos As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Nav_Bar As BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As ToolStripLabel
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents btn_MultiSelecao As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents sta_Info As StatusStrip
    Friend WithEvents st_Pesquisa As ToolStripStatusLabel
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents CD_CONTA_CORRENTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_AGENCIA As DataGridViewTextBoxColumn
    Friend WithEvents NR_CONTACORRENTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CTB As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents X_CONTA_ADIANTAMENTO_CLIENTE_DESCRICAO As DataGridViewTextBoxColumn
    Friend WithEvents X_CONTA_ADIANTAMENTO_FORNECEDOR_DESCRICAO As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Chooses how Pesquisar limits accounts for a logged-in user. Zero (the Byte default) filters
    ''' by company and branch only. Any other value filters through the group or per-user access
    ''' tables.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte

    ''' <summary>
    ''' Points the navigator at frm_Principal.img_Menus and gives each button a fixed index from
    ''' that list, so the list must hold at least ten images or the Catch reports the error.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch Except_Error As Exception
            Trata_Erros(Except_Error.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Each clause is appended with a leading AND onto the base condition, so the order of the
    ''' blocks changes only the text, not the rows returned.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            ' Later checks compare frm_Chamou against form names, so an empty caller is replaced
            ' by this form's own opener name first.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Sql_Texto As String
            Dim Ds_Pesquisa As New DataSet
            Dim Bs_Persquisa As New BindingSource

            ' When the text check returns False, the method leaves before any query, and the grid
            ' keeps its previous binding.
            If Get_Texto_Pesquisa(txt_Texto, True) = False Then Exit Sub

            ' Always true for stored accounts, so every later clause can simply be appended with
            ' AND.
            Sql_Texto = "(CD_CONTA_CORRENTE > 0)"
            If frm_Nome = "frmAcertoFinanceiroOperacoes" Then
                ' ToLong falls back to 0, so an empty or non-numeric company box yields CD_EMPRESA
                ' = 0 and no rows.
                Sql_Texto &= String.Format(" AND CD_EMPRESA = {0}", ToLong(frmAcertoFinanceiroOperacoes.txtEmpresa.Text, 0))
            End If

            ' Takes the branch typed on frmAcertoFinanceiro for callers containing that name,
            ' except the Operacoes variant, and otherwise uses Codigo_Filial. For example, caller
            ' "frmAcertoFinanceiro" with txtFilial "3" gives 3. IIf evaluates both arguments, so
            ' txtFilial is read in every case.
            Dim codigoFilialChamada = CType(IIf(frm_Chamou.Contains("frmAcertoFinanceiro") And frm_Chamou <> "frmAcertoFinanceiroOperacoes", ToLong(frmAcertoFinanceiro.txtFilial.Text, 0), Codigo_Filial), Long)

            ' Applies access control only when a user is set and the caller is not the
            ' access-rights screen. In all three branches, accounts marked X_EXIBIR_TODAS_FILIAIS
            ' = 1 pass the branch test.
            If Codigo_Usuario <> Nothing And frm_Chamou <> "frm_Usuarios_Acessos" Then
                If Usa_Controle_Conta_Corrente = 0 Then
                    Sql_Texto &= "AND CD_EMPRESA = " & Codigo_Empresa & " AND (CD_FILIAL = " & codigoFilialChamada & " OR X_EXIBIR_TODAS_FILIAIS = 1)"
                ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                    Sql_Texto &= " AND (CD_CONTA_CORRENTE IN (SELECT CD_CONTA_CORRENTE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE WHERE CD_GRUPO = " & Cod_Grupo_Usuario & ")) AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & codigoFilialChamada & " OR X_EXIBIR_TODAS_FILIAIS = 1)"
                Else
                    Sql_Texto &= "AND (CD_CONTA_CORRENTE IN (SELECT CD_CONTA_CORRENTE FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CODUSUARIO = " & Codigo_Usuario & ")) AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & codigoFilialChamada & " OR X_EXIBIR_TODAS_FILIAIS = 1)"
                End If
            Else
                ' With no user, or when called from the access screen, only company and branch
                ' limit the list.
                Sql_Texto = String.Format("{0} AND CD_EMPRESA = {1} AND (CD_FILIAL = {2} OR X_EXIBIR_TODAS_FILIAIS = 1)", Sql_Texto, Codigo_Empresa, codigoFilialChamada)
            End If

            ' The account registration screen sees every account. Other callers get only active
            ' ones, and they lose client-advance accounts unless X_Permitir_Baixar_Adto is set.
            If Not frm_Chamou = "frm_Financeiro_Conta_Corrente" Then
                If Not X_Permitir_Baixar_Adto Then
                    Sql_Texto &= " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 0)"
                End If
                Sql_Texto &= " AND (X_ATIVO = 1)"
            End If
            Select Case frm_Chamou
                Case "frm_Financeiro_Conta_Corrente_Transferencias_Saida",
                     "frm_Financeiro_Conta_Corrente_Transferencias_Entrada"
                    ' Transfers whose operation box holds 7 are limited to client-advance
                    ' accounts. An empty box skips the comparison entirely.
                    If frm_Financeiro_Conta_Corrente_Transferencias.txt_Operacao.Text <> "" Then
                        If frm_Financeiro_Conta_Corrente_Transferencias.txt_Operacao.Text = 7 Then
                            Sql_Texto &= " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                        End If
                    End If
            End Select

            Select Case frm_Chamou
                ' These cheque and TEF callers may pick only accounts flagged X_TRANSITORIA = 1.
                Case "frm_Financeiro_Cheques_Recebidos",
                     "frm_Financeiro_Cheques_Emitidos_Transferencia",
                     "frm_PDV_Impressoras_Conta_Corrente_Adiantamento_TEF",
                     "frm_PDV_Impressoras_Conta_Corrente_Recebimento_TEF",
                     "frmAcertoFinanceiroChequesRecebidosContaCorrenteTransferencia"
                    Sql_Texto &= " AND X_TRANSITORIA = 1"
            End Select

            Select Case frm_Chamou
                Case "frm_Financeiro_Boletos_Convenio",
                     "frm_Financeiro_Boletos_Convenio_Desconto"

                    ' Reads the bank combo on frm_Financeiro_Boletos_Convenio even for the
                    ' _Desconto caller. Indices 2 and 11 share one bank number, as do 9 and 23.
                    ' Indices with no Case (19 to 26, or -1) add no bank filter.
                    Select Case frm_Financeiro_Boletos_Convenio.cmb_Boleto.SelectedIndex
                        Case 0
                            Sql_Texto &= " AND NR_BANCO = '001'"
                        Case 1
                            Sql_Texto &= " AND NR_BANCO = '237'"
                        Case 2, 11
                            Sql_Texto &= " AND NR_BANCO = '104'"
                        Case 3
                            Sql_Texto &= " AND NR_BANCO = '399'"
                        Case 4
                            Sql_Texto &= " AND NR_BANCO = '341'"
                        Case 5
                            Sql_Texto &= " AND NR_BANCO = '033'"
                        Case 6
                            Sql_Texto &= " AND NR_BANCO = '748'"
                        Case 7
                            Sql_Texto &= " AND NR_BANCO = '409'"
                        Case 8
                            Sql_Texto &= " AND NR_BANCO = '041'"
                        Case 9, 23
                            Sql_Texto &= " AND NR_BANCO = '756'"
                        Case 10
                            Sql_Texto &= " AND NR_BANCO = '356'"
                        Case 12
                            Sql_Texto &= " AND NR_BANCO = '389'"
                        Case 13
                            Sql_Texto &= " AND NR_BANCO = '422'"
                        Case 14
                            Sql_Texto &= " AND NR_BANCO = '745'"
                        Case 15
                            Sql_Texto &= " AND NR_BANCO = '254'"
                        Case 16
                            Sql_Texto &= " AND NR_BANCO = '707'"
                        Case 17
                            Sql_Texto &= " AND NR_BANCO = '085'"
                        Case 18
                            Sql_Texto &= " AND NR_BANCO = '637'"
                        Case 27
                            Sql_Texto &= " AND NR_BANCO = '084'"
                        Case 28
                            Sql_Texto &= " AND NR_BANCO = '376'"
                    End Select
            End Select

            ' Blank text adds no field filter. Val keeps only the leading number, so "12a" gives
            ' 12 and "abc" gives 0.
            If Trim(txt_Texto.Text) <> "" Then
                Select Case cmb_Campos.SelectedIndex
                    Case 0
                        Sql_Texto &= " AND (CD_CONTA_CORRENTE = " & Val(txt_Texto.Text) & ")"
                    Case 1
                        ' Method index 0 matches the start of the description, and any other index
                        ' matches anywhere. Quotes are doubled, so "D'Or" becomes 'D''Or%'.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Sql_Texto &= " AND (DS_CONTA_CORRENTE Like '" & txt_Texto.Text.Replace("'", "''") & "%')"
                        Else
                            Sql_Texto &= " AND (DS_CONTA_CORRENTE Like '%" & txt_Texto.Text.Replace("'", "''") & "%')"
                        End If
                    Case 2
                        Sql_Texto &= " AND (NR_AGENCIA = " & Val(txt_Texto.Text) & ")"
                    Case 3
                        Sql_Texto &= " AND (NR_CONTACORRENTE = " & Val(txt_Texto.Text) & ")"
                End Select
            End If

            ' The contains method also passes the finished filter through Monta_Filtro_Like, after
            ' the field clause above.
            If cmb_Metodo.SelectedIndex = 1 Then
                Sql_Texto = Monta_Filtro_Like(Sql_Texto, txt_Texto)
            End If

            Sql_Texto = Filtro_Binding_Source_Pesquisa(Sql_Texto)

            ' Parentheses keep the whole filter as one WHERE condition, and rows are sorted by
            ' branch.
            Dim Sql_Comando_SQL As String = "SELECT * FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (" & Sql_Texto & ") ORDER BY CD_FILIAL"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)
            ' Fills the DataSet table named SEL_FINANCEIRO_CONTA_CORRENTE, which the next lines
            ' bind to by that name.
            Call Set_Data_Pesquisa(Sql_Comando_SQL, Ds_Pesquisa, "SEL_FINANCEIRO_CONTA_CORRENTE", 0)

            Bs_Persquisa.DataSource = Ds_Pesquisa
            Bs_Persquisa.DataMember = Ds_Pesquisa.Tables("SEL_FINANCEIRO_CONTA_CORRENTE").TableName

            ' The user's saved ordering is applied to the BindingSource before the grid and
            ' navigator attach to it.
            Ordenar_Dados_Configuracao_Usuario(Bs_Persquisa)

            ' Grid and navigator share one BindingSource, so moving in either keeps the other on
            ' the same row.
            Nav_Bar.BindingSource = Bs_Persquisa
            dgv_Pesquisa.DataSource = Bs_Persquisa
            ' An empty result shows a message and leaves focus where it was. Otherwise the grid
            ' takes focus for selection.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            Call Loading_Fim(False)

            Sql_Texto = String.Empty
            Sql_Comando_SQL = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch Except_Error As Exception
            ' The reported text names the failing method, so errors from the query or binding can
            ' be told apart from image loading.
            Trata_Erros(Except_Error.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

End Class
