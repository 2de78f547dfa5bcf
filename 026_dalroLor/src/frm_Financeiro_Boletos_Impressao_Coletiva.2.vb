' Searches open receivable parcels and lists them for collective bank slip printing. Carrega_Grid
' turns the filter controls into one SQL WHERE clause, loads the matching rows into Ds_Boletos,
' and binds them through Bs_Boletos to the grid and the navigation bar. When the advances option
' is chosen, it also queries and sums each customer's advance balance per grid row. Smaller
' routines set button images, header alignment, value formatting and keyboard shortcuts. They
' share the status bar on frm_Principal and report exceptions to Trata_Erros with the failing
' method's name.
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.EnumGeral

Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every button takes a fixed position from the main form's shared image list, and the
    ''' navigation bar receives the whole list. An index beyond the list's size raises an exception,
    ''' which the handler below reports.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Gerar_Boletos.Image = frm_Principal.img_Menus.Images(20)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(78)
            btn_Email.Image = frm_Principal.img_Menus.Images(153)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Function Get_Permissao_User_OLD() As Byte
        'BUSCA A PERMISSAO DO USUARIO NO BANCO   
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the database call blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Rows are looked up by this form's Name and the logged-in user's code. The read-only
            ' suffix is added only when the include, delete and change flags are all False.
            Dim Sql_Selec As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql_Selec)
            Sql_Selec = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Splits a semicolon list, and writes every piece that parses as a Long back in canonical
    ''' form. Any other piece becomes the literal NULL. For example, "12; abc;7" returns
    ''' "12;NULL;7". The callers then replace each semicolon with an OR on the same column.
    ''' </summary>
    Private Function Codigos_Filtro(ByVal Texto As String) As String
        Dim Codigos() As String = Split(Texto, ";")
        For J As Integer = 0 To UBound(Codigos)
            Dim Codigo As Long
            If Long.TryParse(Trim(Codigos(J)), Codigo) Then
                Codigos(J) = Codigo.ToString()
            Else
                Codigos(J) = "NULL"
            End If
        Next
        Return Join(Codigos, ";")
    End Function
    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Dados."
            System.Windows.Forms.Application.DoEvents()

            Dim Sql_var As String = ""
            Dim Filtro As String = ""

            ' Every search is limited to real entries that still have an open balance. Each block
            ' below adds its condition with AND.
            Filtro = "(CD_LANCAMENTO > 0) AND (VL_SALDO > 0)"

            If Filtro_Renegociacao <> "" Then
                Filtro = Filtro & " AND (" & Filtro_Renegociacao & ")"
            End If

            ' Only the final date is tested. A blank initial date leaves only the upper bound.
            If IsDate(txt_DtFinal.Text) Then
                ' Both dates go into SQL as yyyy-MM-dd inside CONVERT style 102, so the text does
                ' not depend on the user's date culture.
                Filtro = Filtro & " AND (DT_VENCIMENTO " & If(IsDate(txt_DtInicial.Text), "BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND ", "<= ") & _
                                                                   "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_DtFinal_Emissao.Text) Then
                Filtro = Filtro & " AND (DT_EMISSAO " & If(IsDate(txt_DtInicial_Emissao.Text), "BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102)" & " AND ", "<= ") & _
                                                                   "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The value range is applied only when the final value is above zero. CDbl reads the
            ' culture-formatted text, and Replace swaps the decimal comma for a dot. For example,
            ' "1.234,50" becomes 1234.5, which is written as "1234.5" in the SQL.
            If CDbl(txt_VlFinal.Text) > 0 Then
                Filtro = Filtro & " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If

            ' This condition needs the whole text to be numeric. A semicolon list such as "1;2"
            ' fails IsNumeric and adds no branch condition, unlike the fields below, which only
            ' need to be non-blank.
            If IsNumeric(txt_Filial.Text) Then
                Filtro = Filtro & " AND (CD_CEDENTE = " & Replace(Codigos_Filtro(txt_Filial.Text), ";", " OR CD_CEDENTE = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ' A customer list "5;9" produces "(CD_SACADO = 5 OR CD_SACADO = 9)". The outer
                ' parentheses keep the OR chain from mixing with the surrounding ANDs.
                Filtro = Filtro & " AND (CD_SACADO = " & Replace(Codigos_Filtro(txt_Entidade.Text), ";", " OR CD_SACADO = ") & ")"
            End If

            'FILTRO DE GRUPO
            If Trim(txt_Grupo.Text) <> "" Then
                Filtro = Filtro & " AND (CD_GRUPO_ENTIDADE = " & Replace(Codigos_Filtro(txt_Grupo.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FORMA_PAGAMENTO = " & Replace(Codigos_Filtro(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Filtro = Filtro & " AND (CD_CARTEIRA = " & Replace(Codigos_Filtro(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If

            ' The range applies only when the final number is filled. An empty initial number
            ' leaves only the upper bound.
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                Filtro = Filtro & " AND (NR_DOCUMENTO " & If(Trim(txt_NrDocumento_Inicial.Text) = "", "<= ", "BETWEEN " & Codigos_Filtro(txt_NrDocumento_Inicial.Text) & " AND ") & Codigos_Filtro(txt_NrDocumento_Final.Text) & ")"
            End If

            ' Index 0 adds no condition, so titles are shown whether or not a remittance was
            ' generated. Index 1 keeps only titles with a remittance, and index 2 only titles
            ' without one.
            Select Case cmb_Exibir_Titulos_Remessa_Gerada.SelectedIndex
                Case 1 : Filtro = Filtro & " AND (X_GEROU_REMESSA = 1)"
                Case 2 : Filtro = Filtro & " AND (X_GEROU_REMESSA = 0)"
            End Select

            If X_Nao_Exibir_Boletos_Gerados.Checked Then
                ' When checked, the search keeps only rows where at least one of the agreement
                ' code or description is null. Rows that have both filled are hidden.
                Filtro = Filtro & " AND ((CD_CONVENIO IS NULL) OR (DS_CONVENIO IS NULL))"
            End If

            Call Loading_Inicia(False)

            ' The dataset is emptied so that results from an earlier search do not remain
            ' alongside the new ones.
            Ds_Boletos.Clear()
            ' X_GERAR starts at 0 on every row, so nothing is marked for generation after a
            ' search. Because the filter already requires VL_SALDO > 0, the CASE always takes the
            ' GETDATE branch. NR_ATRASO is therefore the number of days from the due date to
            ' today, and it is negative for parcels not yet due.
            Sql_var = "SELECT " & _
                      " DS_EMAIL_BOLETO, CD_LANCAMENTO, CD_NOTA_FATURAMENTO, CD_USUARIO, CD_CEDENTE, DS_CEDENTE, CD_SACADO, DS_SACADO, DS_ENDERECO, DS_BAIRRO, DS_LETRA, " & _
                      "NR_CEP, NR_NUMERO, DS_COMPLEMENTO, NR_DDD_SACADO, NR_TELEFONE_SACADO, NR_CPFCNPJ_SACADO, DS_CIDADE, DS_UF, DS_ENDERECO_SACADO, DS_BAIRRO_SACADO, " & _
                      "DS_LETRA_SACADO, NR_CEP_SACADO, NR_NUMERO_SACADO, DS_COMPLEMENTO_SACADO, DS_CIDADE_SACADO, DS_UF_SACADO, NR_PARCELA, NR_DOCUMENTO, VL_PARCELA, " & _
                      "DT_VENCIMENTO, DT_EMISSAO, VL_SALDO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_EMPRESA, CD_CONVENIO, DS_CONVENIO, NR_NOSSO_NUMERO, DS_OBS, " & _
                      "DS_REFERENTE, PR_MULTA_BOLETO, PR_JUROS_BOLETO, X_REMESSA_BOLETOS, CD_CARTEIRA_PARCELA, NR_TIPO_DOCUMENTO, PR_DESC_BOLETO, NR_DIAS_DESCONTO_BOLETO, CD_AVALISTA, DS_AVALISTA, " & _
                      "NR_CPFCNPJ_AVALISTA, DS_CARTEIRA, DS_FORMA_PAGAMENTO, NR_IDENTIFICADOR, CD_VENDEDOR_SACADO, DS_ENDERECO_CEDENTE, DS_BAIRRO_CEDENTE, DS_LETRA_CEDENTE, " & _
                      "NR_CEP_CEDENTE, NR_NUMERO_CEDENTE, DS_COMPLEMENTO_CEDENTE, NR_CPFCNPJ_CEDENTE, NR_IE_CEDENTE, DS_CIDADE_CEDENTE, DS_UF_CEDENTE, " & _
                      "0 AS X_GERAR, DATEDIFF(DAY, DT_VENCIMENTO, CASE WHEN VL_SALDO > 0 THEN GETDATE() ELSE DT_EMISSAO END) AS NR_ATRASO, DS_EMAIL FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE " & _
                      "(" & Filtro & ")"
            Call Set_Data_Pesquisa(Sql_var, Ds_Boletos, "DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS", 0)

            Bs_Boletos.DataSource = Ds_Boletos
            ' DataMember must match the table name passed to Set_Data_Pesquisa, otherwise the
            ' binding finds no table.
            Bs_Boletos.DataMember = Ds_Boletos.Tables("DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS").TableName
            nav_Bar.BindingSource = Bs_Boletos
            dgv_Titulos.DataSource = Bs_Boletos

            If dgv_Titulos.RowCount > 0 Then
                ' Advance balances are computed only when option 1 is selected and the search
                ' returned rows. Otherwise the column is hidden.
                If cmb_Exbir_Adiantamentos.SelectedIndex = 1 Then
                    frm_Principal.st_Status.Text = "Aguarde... Carregando Dados."
                    System.Windows.Forms.Application.DoEvents()

                    ' One recordset is reused for every row. It is closed before each reopen and
                    ' released after the loop.
                    Dim Tb_Saldo_Atual As New ADODB.Recordset()

                    Tb_Saldo_Atual.ActiveConnection = ConexaoBd.CnBanco
                    Tb_Saldo_Atual.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Runs one query per grid row, so the time grows with the number of titles
                    ' listed.
                    For I As Long = 0 To dgv_Titulos.RowCount - 1
                        If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                            ' Rows are grouped per outgoing account, so a customer with advances
                            ' on several accounts returns several rows, whose balances are added
                            ' below. When the flag is clear the sum is limited to the
                            ' current branch; otherwise it covers every branch of the company.
                            Sql_var = "SELECT ISNULL(SUM(VL_ENTRADA),0) - ISNULL(SUM(VL_SAIDA),0) AS VL_SALDO, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & _
                                                  "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") " & _
                                                  "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(I).Cells("CD_SACADO").Value & " AND X_ADTO_CLIENTE = 1 "
                        Else
                            Sql_var = "SELECT ISNULL(SUM(VL_ENTRADA),0) - ISNULL(SUM(VL_SAIDA),0) AS VL_SALDO, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & _
                                                  "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                                                  "GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(I).Cells("CD_SACADO").Value & " AND X_ADTO_CLIENTE = 1 "
                        End If
                        With Tb_Saldo_Atual
                            If .State = 1 Then .Close()

                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Saldo_Atual, Sql_var)
                            Sql_var = String.Empty

                            ' The grouped query can return one row per outgoing account. The loop
                            ' adds them together, so balances of 150,00 and -20,00 give 130.
                            If .RecordCount > 0 Then
                                Dim Vl_Saldo_Total As Double = 0
                                Do While Not .EOF
                                    Vl_Saldo_Total = Vl_Saldo_Total + CDbl(.Fields("VL_SALDO").Value)
                                    .MoveNext()
                                Loop
                                ' VL_ADIANTAMENTO is not among the selected columns, so this value
                                ' goes into a grid column that is not part of the loaded table.
                                dgv_Titulos.Rows(I).Cells("VL_ADIANTAMENTO").Value = Vl_Saldo_Total
                            Else
                                ' A customer with no advance rows gets the text "0,00" instead of
                                ' a number.
                                dgv_Titulos.Rows(I).Cells("VL_ADIANTAMENTO").Value = "0,00"
                            End If
                        End With
                    Next

                    If Tb_Saldo_Atual.State = 1 Then Tb_Saldo_Atual.Close()
                    Tb_Saldo_Atual = Nothing

                    dgv_Titulos.Columns("VL_ADIANTAMENTO").Visible = True
                Else
                    dgv_Titulos.Columns("VL_ADIANTAMENTO").Visible = False
                End If
            End If

            Call Loading_Fim(False)

            Sql_var = String.Empty
            Filtro = String.Empty
            ' Clearing the renegotiation filter makes it apply to this one search only. The next
            ' search omits it unless it is set again.
            Filtro_Renegociacao = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Header alignment follows the content: numeric values to the right, names and descriptions to
    ''' the left, codes and dates centred. Each lookup is by column name, so renaming a grid column
    ''' raises an exception that the handler reports.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Titulos.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_CEDENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_SACADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DS_SACADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Titulos.Columns("NR_NOSSO_NUMERO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_CONVENIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DS_CONVENIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Titulos.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_ADIANTAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With automatic generation turned off, later bindings to Bs_Boletos do not add
            ' columns beyond those already defined in the grid.
            dgv_Titulos.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            ' Non-numeric text is replaced with 0 first, so the Standard format and the later CDbl
            ' in Carrega_Grid always receive a number.
            If Not IsNumeric(txt_VlInicial.Text) Then
                txt_VlInicial.Text = 0
            End If

            If Not IsNumeric(txt_VlFinal.Text) Then
                txt_VlFinal.Text = 0
            End If

            ' Standard format adds group separators and two decimal places in the current culture.
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Boletos_Impressao_Coletiva_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only when Shift is not held. The search shortcut runs the same
            ' Carrega_Grid used by the search button.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                Call Carrega_Grid()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "", "SRE_FINANCEIRO_BOLETOS_PARCELAS")
                ' Exit Sub here means the exit-key check below is skipped after the table
                ' information is shown.
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Boletos_Impressao_Coletiva_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form, including those from its child controls when key
            ' preview is enabled, is passed to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
