' Builds and runs a combined search over sales invoices (NFV), separately emitted notes (NFO) and
' purchase entries (NFE), then shows the rows in a grid with a summed total. Pesquisar builds one
' WHERE fragment per source view from the filter fields and joins them with UNION according to
' which of the three option checkboxes is checked. Load must run first: it fills Nr_CNPJ_Filial,
' which the origin filter compares against, and validarFiliaisCarteiraPagamento, which picks the
' lookup query used when validating the wallet and payment-method fields. Each code field is
' checked against its table when it is validated, and a failed check cancels validation so focus
' stays on that field.
Imports ADODB

Imports Mivorio.Empresarial

Public Class frm_Consulta_Documentos_Fiscais

    ''' <summary>
    ''' Set once in Load to the NR_CPFCNPJ of the logged company and branch, and read only by the
    ''' origin filter in Pesquisar. Until Load has run it holds an empty string.
    ''' </summary>
    Dim Nr_CNPJ_Filial As String = ""
    ''' <summary>
    ''' Loaded from X_VALIDAR_CLIENTES_FILIAL in Load, with False as the fallback passed to
    ''' retornarValorConsulta. When True, the wallet and payment-method validations get their SQL
    ''' from the Funcoes builders instead of the plain active-record queries.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Every image comes from the shared menu ImageList on frm_Principal, picked by fixed index, so
    ''' the icons depend on the order of that list. This runs from Shown, after the designer
    ''' controls exist.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '---------------------------------------------------------------
            ' Define as Imagens Usadas No Navegador
            '---------------------------------------------------------------
            With Me
                ' The navigator gets the whole list, so its own buttons can also use images from
                ' it.
                .Nav_Bar.ImageList = frm_Principal.img_Menus

                ' Fixed indexes into the shared list. If that list is reordered or shortened, a
                ' button gets the wrong icon, or Item throws and the error goes to Trata_Erros.
                .btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
                .btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
                .btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
                .btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
                .btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the two value filters and the total label so they always hold text that IsNumeric
    ''' accepts. This keeps the CDbl calls in txt_VlFinal_Validating and Pesquisar from failing on
    ''' blank or mistyped input.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            ' The status text is set and DoEvents is called so the label repaints before the
            ' formatting work, then the status goes back to "Pronto." at the end.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' ----------------------------------------------------
            ' Formata Campos Texto Para Padrao De Pesquisa
            ' ----------------------------------------------------
            If IsNumeric(txt_VlInicial.Text) = False Then
                ' Anything that is not numeric, blank included, becomes 0 before formatting, so
                ' the Format calls below never get text they cannot format as a number.
                txt_VlInicial.Text = 0
            End If
            If IsNumeric(txt_VlFinal.Text) = False Then
                txt_VlFinal.Text = 0
            End If
            ' The total label goes through the same clean-up as the inputs, so a label that was
            ' never filled shows 0.00 rather than blank.
            If IsNumeric(lbl_VlTotal.Text) = False Then
                lbl_VlTotal.Text = 0
            End If

            ' "Standard" gives two decimals with the thousands separator of the current culture.
            ' For example, 1234.5 shows as 1,234.50 under en-US. IsNumeric and CDbl still accept
            ' that text later.
            lbl_VlTotal.Text = Format(lbl_VlTotal.Text, "Standard")

            ' The range fields are formatted after the non-numeric check, so, for example, "abc"
            ' ends up as 0.00 and "10" as 10.00.
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one filter string for each source view, chooses the UNION query from the checkbox
    ''' state, runs it through Set_Data_Pesquisa into a table named SEL_CONSULTA_DOCUMENTOS_FISCAIS,
    ''' binds the grid and navigator to it, and sums VL_TOTAL into the total label. Any exception
    ''' skips everything left in the Try, including Loading_Fim and the final status text.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            Dim ds_Comando_NotaFaturamento As String = ""
            Dim ds_Comando_NotaEmitida As String = ""
            Dim ds_Comando_NotaCompras As String = ""

            Dim ds_Comando As String = ""

            Dim Ds_Dados As New DataSet
            Dim Bs_Dados As New BindingSource
            Dim Ds_Contador As New DataSet
            Dim Bs_Contador As New BindingSource

            ' All three sources start from the same base condition: a positive document number and
            ' status 2. Every later filter is appended with AND, so an unfilled field adds nothing
            ' and never widens the search.
            ds_Comando_NotaFaturamento = "(NR_DOCUMENTO > 0) AND (CD_STATUS = 2)"
            ds_Comando_NotaEmitida = "(NR_DOCUMENTO > 0) AND (CD_STATUS = 2)"
            ds_Comando_NotaCompras = "(NR_DOCUMENTO > 0) AND (CD_STATUS = 2)"

            ' The range is applied only when both dates are valid dates (an end date typed alone
            ' leaves the start blank). Purchases are filtered on DT_ENTRADA rather than
            ' DT_EMISSAO. Dates are written as yyyy-MM-dd so the literal does not depend on the
            ' client's regional format. BETWEEN includes both ends, each at midnight of its day.
            If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                ds_Comando_NotaCompras = ds_Comando_NotaCompras & " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The number range depends only on the end field being non-blank. A blank start goes
            ' through Val as 0, so start "" and end "150" gives NR_DOCUMENTO BETWEEN 0 AND 150.
            ' Val keeps only the leading numeric part of the text, and CLng rounds any fractional
            ' part.
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                ' BETWEEN includes both ends. When the start field's Validating has copied its
                ' value into the end field, for example 1200, the filter becomes BETWEEN 1200 AND
                ' 1200, which matches that single number.
                ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & " AND (NR_DOCUMENTO BETWEEN " & CLng(Val(txt_NrDocumento_Inicial.Text)) & " AND " & CLng(Val(txt_NrDocumento_Final.Text)) & ")"
                ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (NR_DOCUMENTO BETWEEN " & CLng(Val(txt_NrDocumento_Inicial.Text)) & " AND " & CLng(Val(txt_NrDocumento_Final.Text)) & ")"
                ds_Comando_NotaCompras = ds_Comando_NotaCompras & " AND (NR_DOCUMENTO BETWEEN " & CLng(Val(txt_NrDocumento_Inicial.Text)) & " AND " & CLng(Val(txt_NrDocumento_Final.Text)) & ")"
            End If

            ' The value range is added only when the end value is a number above zero. Values are
            ' written with a dot as decimal separator, whatever the client's regional format.
            If IsNumeric(txt_VlFinal.Text) = True AndAlso CDbl(txt_VlFinal.Text) > 0 Then
                ' A non-numeric start turns the lower bound into 0. For example, start "abc" and
                ' end 500 gives VL_TOTAL BETWEEN 0 AND 500.
                Dim Vl_Inicial As Double = 0
                If IsNumeric(txt_VlInicial.Text) = True Then Vl_Inicial = CDbl(txt_VlInicial.Text)
                Dim ds_Valores As String = " AND (VL_TOTAL BETWEEN " & Vl_Inicial.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND " & CDbl(txt_VlFinal.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & ds_Valores
                ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & ds_Valores
                ds_Comando_NotaCompras = ds_Comando_NotaCompras & ds_Valores
            End If

            ' Only the IsNumeric check guards the branch code. The text is inserted as typed, and
            ' the same column name CD_FILIAL is used in all three views.
            If IsNumeric(txt_Filial.Text) = True Then
                ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
                ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
                ds_Comando_NotaCompras = ds_Comando_NotaCompras & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            ' The same typed code is matched against a different column in each view: CD_CLIENTE
            ' for sales invoices, CD_ENTIDADE for emitted notes and CD_FORNECEDOR for purchase
            ' entries. One entity code therefore filters customers and suppliers alike.
            If IsNumeric(txt_Entidade.Text) = True Then
                ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & " AND (CD_CLIENTE  = " & txt_Entidade.Text & ")"
                ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
                ds_Comando_NotaCompras = ds_Comando_NotaCompras & " AND (CD_FORNECEDOR = " & txt_Entidade.Text & ")"
            End If

            ' The combo index picks how the stored NR_CPFCNPJ_FILIAL is compared with the value
            ' loaded for the logged branch. Index 0 adds no condition, 1 requires equality and 2
            ' requires inequality. Any other index, including -1 when nothing is selected, also
            ' adds nothing.
            Select Case cmb_Origem_NF.SelectedIndex
                Case 0
                    '-- Todos
                Case 1
                    '-- Emissão Própria
                    ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & " AND (NR_CPFCNPJ_FILIAL = '" & Nr_CNPJ_Filial & "')"
                    ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (NR_CPFCNPJ_FILIAL = '" & Nr_CNPJ_Filial & "')"
                    ds_Comando_NotaCompras = ds_Comando_NotaCompras & " AND (NR_CPFCNPJ_FILIAL = '" & Nr_CNPJ_Filial & "')"
                Case 2
                    '-- Emitida por Terceiros
                    ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & " AND (NR_CPFCNPJ_FILIAL  <> '" & Nr_CNPJ_Filial & "')"
                    ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (NR_CPFCNPJ_FILIAL <> '" & Nr_CNPJ_Filial & "')"
                    ds_Comando_NotaCompras = ds_Comando_NotaCompras & " AND (NR_CPFCNPJ_FILIAL <> '" & Nr_CNPJ_Filial & "')"
                ' A row passes when its first ten characters equal those of the logged branch's
                ' value and its fifteenth character differs. The other positions are not compared,
                ' and Mid and SUBSTRING both count from 1 here.
                Case 3
                    '-- Transferência entre Filiais
                    ds_Comando_NotaFaturamento = ds_Comando_NotaFaturamento & " AND (SUBSTRING(NR_CPFCNPJ_FILIAL, 1, 10) = '" & Mid(Nr_CNPJ_Filial, 1, 10) & "') AND (SUBSTRING(NR_CPFCNPJ_FILIAL, 15, 1) <> '" & Mid(Nr_CNPJ_Filial, 15, 1) & "')"
                    ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (SUBSTRING(NR_CPFCNPJ_FILIAL, 1, 10) = '" & Mid(Nr_CNPJ_Filial, 1, 10) & "') AND (SUBSTRING(NR_CPFCNPJ_FILIAL, 15, 1) <> '" & Mid(Nr_CNPJ_Filial, 15, 1) & "')"
                    ds_Comando_NotaCompras = ds_Comando_NotaCompras & " AND (SUBSTRING(NR_CPFCNPJ_FILIAL, 1, 10) = '" & Mid(Nr_CNPJ_Filial, 1, 10) & "') AND (SUBSTRING(NR_CPFCNPJ_FILIAL, 15, 1) <> '" & Mid(Nr_CNPJ_Filial, 15, 1) & "')"
            End Select

            '-------------------------------------------------
            If x_Gerar_Entradas.Checked = True Then
                ' The operation code narrows only the emitted-notes fragment: 1 with the entries
                ' option and 2 with the outputs option. The sales and purchase views keep their
                ' filters unchanged, since each option already picks which of them is queried.
                ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (CD_OPERACAO = 1)"
            End If
            If x_Gerar_Saidas.Checked = True Then
                ds_Comando_NotaEmitida = ds_Comando_NotaEmitida & " AND (CD_OPERACAO = 2)"
            End If

            ' These three assignments run in order and each one replaces ds_Comando. When more
            ' than one checkbox is checked, the last true one wins: x_Todos over the others, and
            ' outputs over entries. When none is checked, ds_Comando stays empty and that empty
            ' string is what goes to Set_Data_Pesquisa.
            If x_Gerar_Entradas.Checked = True Then
                ' The result columns are named by the first SELECT. In the second SELECT the
                ' aliases are only positional, so the column order must match exactly. The literal
                ' in DS_ORIGEM keeps rows from different sources distinct, so UNION's duplicate
                ' removal applies only within one source. ORDER BY sorts the whole union, highest
                ' document number first.
                ds_Comando = "SELECT CD_ENTRADA AS CD_LANCAMENTO, 'NFE' AS DS_ORIGEM, NR_CPFCNPJ_FORNECEDOR AS NR_CPFCNPJ_CLIENTE, CD_FILIAL, DS_FILIAL, DS_FORNECEDOR AS DS_CLIENTE, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (" & ds_Comando_NotaCompras & ") UNION " & vbNewLine & _
                             "SELECT CD_NOTA AS    CD_LANCAMENTO, 'NFO' AS DS_ORIGEM, NR_CPFCNPJ_ENTIDADE   AS NR_CPFCNPJ_CLIENTE, CD_FILIAL, DS_FILIAL, DS_ENTIDADE   AS DS_CLIENTE, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL FROM DBO.SEL_NOTAS_EMITIDAS             WHERE (" & ds_Comando_NotaEmitida & ") ORDER BY NR_DOCUMENTO DESC"

            End If

            ' Outputs pair the sales-invoice view with the emitted notes filtered to operation 2,
            ' sorted the same way as the entries query.
            If x_Gerar_Saidas.Checked = True Then
                ds_Comando = "SELECT CD_LANCAMENTO,            'NFV' AS DS_ORIGEM, NR_CPFCNPJ_CLIENTE,                        CD_FILIAL, DS_FILIAL, DS_CLIENTE,                DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (" & ds_Comando_NotaFaturamento & ") UNION " & vbNewLine & _
                             "SELECT CD_NOTA AS CD_LANCAMENTO, 'NFO' AS DS_ORIGEM, NR_CPFCNPJ_ENTIDADE AS NR_CPFCNPJ_CLIENTE, CD_FILIAL, DS_FILIAL, DS_ENTIDADE AS DS_CLIENTE, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL FROM DBO.SEL_NOTAS_EMITIDAS WHERE (" & ds_Comando_NotaEmitida & ") ORDER BY NR_DOCUMENTO DESC"
            End If

            ' With all three sources, the emitted notes keep only the common filters, because no
            ' operation condition was added above unless one of the other two checkboxes was also
            ' checked.
            If x_Todos.Checked = True Then
                ds_Comando = "SELECT CD_LANCAMENTO,               'NFV' AS DS_ORIGEM, NR_CPFCNPJ_CLIENTE,                          CD_FILIAL, DS_FILIAL, DS_CLIENTE,                  DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (" & ds_Comando_NotaFaturamento & ") UNION " & vbNewLine & _
                             "SELECT CD_NOTA AS    CD_LANCAMENTO, 'NFO' AS DS_ORIGEM, NR_CPFCNPJ_ENTIDADE AS NR_CPFCNPJ_CLIENTE,   CD_FILIAL, DS_FILIAL, DS_ENTIDADE AS   DS_CLIENTE, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL FROM DBO.SEL_NOTAS_EMITIDAS    WHERE (" & ds_Comando_NotaEmitida & ") UNION " & vbNewLine & _
                             "SELECT CD_ENTRADA AS CD_LANCAMENTO, 'NFE' AS DS_ORIGEM, NR_CPFCNPJ_FORNECEDOR AS NR_CPFCNPJ_CLIENTE, CD_FILIAL, DS_FILIAL, DS_FORNECEDOR AS DS_CLIENTE, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (" & ds_Comando_NotaCompras & ") ORDER BY NR_DOCUMENTO DESC"
            End If

            '-------------------------------------------------
            'Montar RecordSet
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status bar repaint before the blocking query starts.
            Application.DoEvents()

            'Carrega Loading PopUp
            Loading_Inicia(False)

            ' The table name passed here must match the name used in DataMember and Compute below.
            ' All three lookups read the table by that same string.
            Set_Data_Pesquisa(ds_Comando, Ds_Dados, "SEL_CONSULTA_DOCUMENTOS_FISCAIS", 0)

            ' A new DataSet and BindingSource are created on every search and then bound, so each
            ' search replaces the grid contents instead of merging with earlier results.
            Bs_Dados.DataSource = Ds_Dados
            Bs_Dados.DataMember = Ds_Dados.Tables("SEL_CONSULTA_DOCUMENTOS_FISCAIS").TableName

            ' The navigator and the grid share one BindingSource, so moving with the navigator
            ' moves the grid's current row too.
            Nav_Bar.BindingSource = Bs_Dados
            dgv_Pesquisa.DataSource = Bs_Dados

            ' With no rows, the total is reset to 0.00 and the user is told to change the filters.
            ' The previous total is never left showing.
            If dgv_Pesquisa.RowCount = 0 Then
                lbl_VlTotal.Text = Format(0, "Standard")
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                ' Compute sums VL_TOTAL over every row in the table, not only the visible ones.
                ' For example, rows of 100.00 and 250.50 give 350.5, which shows as 350.50.
                lbl_VlTotal.Text = Format(CDbl(Ds_Dados.Tables("SEL_CONSULTA_DOCUMENTOS_FISCAIS").Compute("Sum(VL_TOTAL)", "")), "Standard")

                ' ----------------------------------------------------
                ' Foca Browse de Pesquisa
                ' ----------------------------------------------------
                dgv_Pesquisa.Focus()
            End If

            ' Closes the loading popup opened before the query. This line is reached only when
            ' nothing above has thrown.
            Loading_Fim(False)

            ds_Comando_NotaFaturamento = String.Empty
            ds_Comando_NotaCompras = String.Empty
            ds_Comando_NotaEmitida = String.Empty
            ds_Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            '-------------------------------------------------
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the header alignment of the search grid columns by name and turns off automatic column
    ''' creation. Load calls it before any data is bound, so these columns must already be defined
    ''' on the grid, or the first missing name throws and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        ' Code, branch, number, date and origin headers are centred. Value is right-aligned so it
        ' lines up with the numbers below it.
        Try
            '-------------------------------------------
            '-- Formatar Cabecalho Grid Pesquisa
            '-------------------------------------------
            dgv_Pesquisa.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' After this, binding shows only the grid's predefined columns. Query columns such as
            ' NR_CPFCNPJ_CLIENTE get no grid column added for them.
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            '-------------------------------------------
            '-- Desmarajacao Automatica de Colunas
            dgv_Pesquisa.AutoGenerateColumns = False
            '-------------------------------------------
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the two shared form-name variables on close, so another form does not read values
    ''' this form or its lookups left there.
    ''' </summary>
    Private Sub frm_Consulta_Documentos_Fiscais_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searching is triggered by the key configured in Variaveis.Cd_Pesquisar. Shift with that key
    ''' does nothing here, so both the key and the toolbar button reach Pesquisar only along this
    ''' path.
    ''' </summary>
    Private Sub frm_Consulta_Documentos_Fiscais_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The plain And evaluates both sides. That has no effect here, because both are simple
            ' property reads.
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                ' Handled stays False, so the key event is not marked as consumed by this handler.
                e.Handled = False
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to the shared Enter_Tab routine together with the
    ''' form.
    ''' </summary>
    Private Sub frm_Consulta_Documentos_Fiscais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before Shown. It sets up the grid headers, then loads the two values that Pesquisar and
    ''' the wallet and payment validations depend on.
    ''' </summary>
    Private Sub frm_Consulta_Documentos_Fiscais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '------------------------------------------------
            'Configura Alinhamento Cabecalho Grade
            Call Alinha_Header()

            '------------------------------------------------
            '-- Carrega Numero CNPJ da Filial
            frm_Principal.st_Status.Text = "Aguarde... Carregando CNPJ Filial."
            Application.DoEvents()

            ' The lookup filters SEL_EMPRESAS_FILIAIS by the logged company and branch codes, and
            ' the NR_CPFCNPJ it returns becomes the reference for the origin filter in Pesquisar.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            ' Reads a single flag from the system defaults table, with False passed as the
            ' fallback argument. The result decides which SQL the wallet and payment-method
            ' validations run.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Images, menu hints, saved form settings and focus handling are set up on Shown, after Load
    ''' and after the controls are on screen.
    ''' </summary>
    Private Sub frm_Consulta_Documentos_Fiscais_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '' Barra de Menus
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button sends the configured search key to the form as keystrokes instead of
            ' calling Pesquisar directly, so the click goes through the same KeyDown handler.
            ' SendKeys needs the key name in braces, so a name such as F5 becomes {F5}.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Shows table information for the form, naming TBL_NOTAS_FATURAMENTO and the result
            ' table name used by Pesquisar.
            Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO", "SEL_CONSULTA_DOCUMENTOS_FISCAIS")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Colours the whole row by the value of a grid column named CD_STATUS: ButtonFace for 2 and
    ''' MistyRose for 4. Other values leave the row colour as it is.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try

            ' The name check comes first, so cells in other columns never touch the row style. The
            ' Nothing check keeps ToString from failing on an empty cell.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "CD_STATUS" AndAlso e.Value IsNot Nothing Then
                Select Case e.Value.ToString()
                    Case "2"
                        ' The colour is set on the row's DefaultCellStyle, so every cell of that
                        ' row is repainted, not just the status cell.
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
                    Case "4"
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = System.Drawing.Color.MistyRose
                End Select
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ' Hint text and mode 0 are passed to the shared focus routine. The code lookup fields use
        ' mode 1 instead.
        Call ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        ' The key's character code goes through Numeros, and the code it returns replaces the
        ' typed character. This filtering is shared by the date, wallet, payment and series
        ' fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-blank start date that Format_Data rejects cancels validation, so focus stays in the
    ''' field. A valid start date is copied into the end date, so the range defaults to that single
    ''' day until the end is changed.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                ' Format_Data gets both the control and its text. When it returns False, the
                ' method exits before the error marks below are cleared.
                If Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' This runs on every valid start date, so an end date typed earlier is
                    ' replaced each time the start field is validated.
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            Else
                ' Clearing the start also clears the end. Pesquisar needs both dates to be valid
                ' before it applies any date filter.
                txt_DtEmissao_Final.Text = ""
            End If

            ' Both date fields are passed with an empty message, the counterpart of the calls
            ' elsewhere that pass an error text.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '-----------------------------
    Private Sub txt_DtEmissao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-blank end date must pass Format_Data, or validation is cancelled. A blank end date is
    ''' filled from the start date, which may itself be blank.
    ''' </summary>
    Private Sub txt_DtEmissao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try

            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                ' Format_Data receives the control itself, so it may rewrite the field's text
                ' while checking it.
                If Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' Blank text is never a date, so this check always passes here, and the blank end
                ' is always replaced with the start text.
                If IsDate(txt_DtEmissao_Final.Text) = False Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '--------------------------------------------
    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also receives the text of the active control, so the decision on each key can
        ' depend on what has already been typed, unlike the Numeros filter used by the date
        ' fields.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Copies the start value into the end value before formatting, so both fields hold the same
    ''' value and the range covers a single amount until the end field is changed.
    ''' </summary>
    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' The copy happens on every validation of the start field, so an end value typed
            ' earlier is replaced.
            txt_VlFinal.Text = txt_VlInicial.Text
            ' Formatting runs after the copy, so both fields get the same normalised text, for
            ' example 10 becomes 10.00 in both.
            Call Formata_Campos()

            '-------------------------------------------------
            'Retira Provider de Erro de Campo
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        Call SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Normalises both fields, then compares them as numbers. An end value below the start gets an
    ''' error mark, but validation is not cancelled, so focus can still leave the field.
    ''' </summary>
    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            ' Formata_Campos runs first so both CDbl calls below get numeric text, with 0 for
            ' anything invalid.
            Call Formata_Campos()

            '-------------------------------------------
            ' Verifica Valor Final Maior ou Igual Inicial
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                ' Only the end field is marked. Pesquisar still uses the reversed values as typed,
                ' for example BETWEEN 500 AND 100.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' NumerosP is the key filter used for the document numbers and for the branch and entity
        ' codes.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    ''' <summary>
    ''' Copies the start number into the end number every time the start field is validated, so
    ''' Pesquisar, which depends on the end field being non-blank, searches that single number by
    ''' default.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' Clearing the start also clears the end, and then Pesquisar applies no number filter.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    ''' <summary>
    ''' An end number left blank is filled from the start. When both are blank, the field stays
    ''' blank.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Final.Validating
        Try
            If Trim(txt_NrDocumento_Final.Text) = "" Then
                ' An end field that holds only spaces is also treated as blank, because of the
                ' Trim.
                txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '-------------------------------------------------------------
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    ''' <summary>
    ''' The wallet code field uses the same Numeros key filter as the date fields.
    ''' </summary>
    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The lookup key configured in Variaveis.Cd_Campo_Pesq opens the same search form as
            ' the button next to the field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed wallet code against the database and shows its description. An unknown code
    ''' sets an error and cancels validation. Non-numeric text, blank included, clears the
    ''' description and any error instead.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' When the field holds the text kept in Variaveis.txt_DescCampo, validation returns at
            ' once, with no lookup and no change to the error mark.
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then
                ' ----------------------------------------------------
                ' Mantem Fora de Foco
                ' ----------------------------------------------------
                Exit Sub
            End If
            ' Only numeric text reaches the query, and the code is inserted as typed in the plain
            ' query.
            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rs As New Recordset
                Dim strSql As String

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so RecordCount below holds the real row count.
                    ' ADO server-side forward-only cursors report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Both query sources are read through the DS_CARTEIRA field below, so SQL
                    ' returned by ValidarFiliaisCarteira must select a column with that name.
                    If validarFiliaisCarteiraPagamento = True Then
                        strSql = Funcoes.ValidarFiliaisCarteira(txt_Carteira.Text, False, False)
                    Else
                        strSql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                    End If
                    ' The recordset is opened through the shared routine, with this method and
                    ' form names passed along with the SQL.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)
                    strSql = String.Empty
                    ' Zero rows means no match in the chosen query. The plain query, for example,
                    ' also counts an inactive wallet as no match.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' ---------------------------------------------------------------
                        ' Aqui caso erro na Consistencia do campo Provider fique ativo
                        ' ---------------------------------------------------------------
                        e.Cancel = True
                    Else
                        ' Only the first row is read. If the query returned several rows, the rest
                        ' are ignored.
                        lbl_Carteira.Text = CStr(.Fields("DS_CARTEIRA").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                ' The recordset is closed before the reference is dropped. On the exception path
                ' neither step runs.
                rs = Nothing
            Else
                ' Non-numeric or blank text clears the description and the error mark without
                ' querying, so leaving the field empty is always allowed.
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic lookup form for wallets. The suffix "_Carteira" added to the form name
    ''' tells the shared variable apart from the payment-method lookup, which uses "_FrPagto". The
    ''' branch, entity and series lookups pass the plain form name.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            '-------------------------------------------------
            'Esta variável é passada para o Próximo Formulário.
            '-------------------------------------------------
            frm_Nome = Me.Name & "_Carteira"

            ' Centra_Pesquisa gets the shared lookup form and the identifier of the list it should
            ' show.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '-------------------------------------------------------------
    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the wallet validation, but for payment methods, and reads DS_FORMA_PAGAMENTO,
    ''' which SQL from ValidarFiliaisFormaPagamento must also return. Unknown codes cancel
    ''' validation and non-numeric text clears the description.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                ' ----------------------------------------------------
                ' Mantem Fora de Foco
                ' ----------------------------------------------------
                Exit Sub
            End If
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rs As New Recordset
                Dim strSql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The same configuration flag that switches the wallet query also switches
                    ' this one, so both lookups change together.
                    If validarFiliaisCarteiraPagamento = True Then
                        strSql = Funcoes.ValidarFiliaisFormaPagamento(txt_FrPagto.Text, False, False)
                    Else
                        strSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' ------------------------------------------------------------------------------
                        ' Aqui caso erro na Consistencia do campo , mantem Provider fique ativo
                        ' -------------------------------------------------------------------------
                        e.Cancel = True
                    Else
                        ' The description comes from the first returned row, and the error mark is
                        ' cleared once a match is found.
                        lbl_FrPagto.Text = CStr(.Fields("DS_FORMA_PAGAMENTO").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The "_FrPagto" suffix makes the shared name differ from the wallet lookup, which opens the
    ''' same generic lookup form.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            '-------------------------------------------
            ' Esta variável é passada para o Próximo Formulário.
            '-------------------------------------------
            frm_Nome = Me.Name & "_FrPagto"

            ' The same generic lookup form as the wallet button, given the payment-method list
            ' identifier.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '-------------------------------------------------------------
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a branch code against the branches of the logged company only. A code from another
    ''' company is reported as not found and cancels validation.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = Variaveis.txt_DescCampo Then
                ' ----------------------------------------------------
                ' Mantem Fora de Foco
                ' ----------------------------------------------------
                Exit Sub
            End If
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim rs As New Recordset
                Dim strSql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' No active flag is checked here, unlike the wallet, payment and series
                    ' queries, so any branch row of the company matches.
                    strSql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' ----------------------------------------------------
                        ' Aqui caso erro na Consistencia do campo Provider fique ativo
                        ' ----------------------------------------------------
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = CStr(.Fields("DS_FILIAL").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dedicated branch lookup form, passing the plain form name through the shared
    ''' variable.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            '-------------------------------------------------
            ' Esta variável é passada para o Próximo Formulário.
            '-------------------------------------------------
            frm_Nome = Me.Name

            ' This uses frm_PesqFilial, a different form from the generic one used for wallets and
            ' payment methods.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '-------------------------------------------------------------
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates an entity code against SEL_ENTIDADES and shows its name with the credit-limit text
    ''' from Get_Limite_Credito_Extenso. The same code is then used by Pesquisar as customer, entity
    ''' or supplier depending on the view.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try

            If txt_Entidade.Text = Variaveis.txt_DescCampo Then
                ' ----------------------------------------------------
                ' Mantem Fora de Foco
                ' ----------------------------------------------------
                Exit Sub
            End If
            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim rs As New Recordset
                Dim strSql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CD_ENTIDADE and VL_LIMITE are selected but not read. The limit text is
                    ' fetched by its own call from the typed code.
                    strSql = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' ----------------------------------------------------
                        ' Aqui caso erro na Consistencia do campo Provider fique ativo
                        ' ----------------------------------------------------
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = CStr(.Fields("DS_ENTIDADE").Value)
                        ' The limit text is appended after the name. btn_Entidade_Click checks
                        ' EndsWith before appending, so a label already filled here is not
                        ' extended twice.
                        lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity lookup, then makes sure the credit-limit text is shown after whatever the
    ''' lookup left in the label.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            '-------------------------------------------------
            ' Esta variável é passada para o Próximo Formulário.
            '-------------------------------------------------
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' After the lookup form returns, the credit-limit text is appended to whatever
            ' lbl_Entidade holds at that point, unless the label already ends with it.
            Dim Ds_Limite As String = Get_Limite_Credito_Extenso(txt_Entidade.Text)
            If Not lbl_Entidade.Text.EndsWith(Ds_Limite) Then lbl_Entidade.Text = lbl_Entidade.Text & Ds_Limite
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '----------------------------------------------------------------------------------

    Private Sub txt_SerieNF_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.GotFocus
        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_SerieNF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a note series code against the active series of the logged company and branch,
    ''' shows its description, and cancels validation when nothing matches.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            If txt_SerieNF.Text = Variaveis.txt_DescCampo Then
                ' ----------------------------------------------------
                ' Mantem Fora de Foco
                ' ----------------------------------------------------
                Exit Sub
            End If
            If IsNumeric(txt_SerieNF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                Application.DoEvents()

                Dim rs As New Recordset
                Dim strSql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The series is scoped by the logged branch code, not by the txt_Filial
                    ' filter, so choosing another branch in the search fields does not change
                    ' which series are accepted.
                    strSql = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' --------------------------------------------------------------------------
                        ' Aqui caso erro na Consistencia do campo ,o mesmo mantem o 
                        ' --------------------------------------- Provider fique ativo  -----------------
                        e.Cancel = True
                    Else
                        lbl_SerieNF.Text = CStr(.Fields("DS_SERIE").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_SerieNF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the series lookup for the branch, passing the plain form name through the shared
    ''' variable as the branch and entity buttons do.
    ''' </summary>
    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click
        Try
            '-------------------------------------------------
            ' Esta variável é passada para o Próximo Formulário.
            '-------------------------------------------------
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '-------------------------------------------------------------

    Private Sub cmb_Origem_NF_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Origem_NF.SelectedValueChanged
        ' Choosing an origin moves focus on with a Tab keystroke. The event also fires when the
        ' value is changed in code, and the Tab is sent then too.
        SendKeys.Send("{TAB}")
    End Sub
    '-------------------------------------------------------------

End Class
