' Lets the user filter issued cheques into a temporary table of their own and then print the rows
' marked for printing, either on the account's cheque layout or as a copy. Get_Cheques checks the
' form, builds a WHERE clause from the filter boxes, deletes this user's rows from
' TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA and refills it from the view
' SEL_FINANCEIRO_CHEQUES_EMITIDOS. Relatorio and Relatorio_Copia_Cheque then read that user's rows
' with X_GERAR = 1, join their CD_LANCAMENTO values into a report selection formula, and set the
' shared globals frm_Chamou and Ds_Formula_Relatorio before calling Centra_Relatorio. Printing
' therefore finds rows only after a search has filled the table for the current Codigo_Usuario.
' The field events check the filter codes as they are typed and mark bad ones on
' frm_Principal.ErrorProvider, which both the search and the print paths check.
Imports ADODB

Partial Public Class frm_Financeiro_Cheques_Impressao_Coletiva
    Inherits System.Windows.Forms.Form


#Region "DECLARACAO DE VARIÁVEIS"


#End Region


#Region "FUNCOES DO USUARIO"

    ''' <summary>
    ''' Runs from the search shortcut in the form's KeyDown handler. It validates, builds the
    ''' filter, rebuilds this user's temporary rows and resets the totals labels, reporting progress
    ''' in the main status bar.
    ''' </summary>
    Public Sub Get_Cheques()

        Try

            ' A missing account code does not exit at once. It only raises an error icon, and
            ' Verifica_ErrorProvider then checks the whole form, so an error left on any other
            ' field also stops the search.
            If IsNumeric(txt_Conta_Corrente.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código do Conta Corrente é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            ' DoEvents after each status change lets the label repaint before the blocking
            ' database calls that follow.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."

            Application.DoEvents()

            ' The base filter is always present: a positive launch code and cheque value, the
            ' chosen account, and only rows with X_BAIXADO = 0.
            Dim Filtro As String = ""

            'CONTA CORRENTE E X_BAIXADO SEMPRE
            Filtro = "(CD_LANCAMENTO > 0) AND (VL_CHEQUE > 0) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (X_BAIXADO = 0)"

            'DATA DE EMISSAO
            If IsDate(txt_DtFinal.Text) = True Then

                ' The filter is used only when the final date is valid; a blank initial date
                ' leaves only the upper bound. Dates are written year-month-day so the SQL text does
                ' not depend on the machine's locale.
                Filtro = Filtro & " AND " & "(DT_EMISSAO " & If(IsDate(txt_DtInicial.Text), "BETWEEN " & "CONVERT(DATETIME, " & "'" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND ", "<= ") & "CONVERT(DATETIME, " & "'" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            End If

            'DATA DE VENCIMENTO
            If IsDate(txt_DtFinal_BomPara.Text) = True Then

                ' This follows the same rule as the issue dates. The good-for range is applied
                ' only when its final date is valid.
                Filtro = Filtro & " AND " & "(DT_BOMPARA " & If(IsDate(txt_DtInicial_BomPara.Text), "BETWEEN " & "CONVERT(DATETIME, " & "'" & Format(CDate(txt_DtInicial_BomPara.Text), "yyyy-MM-dd") & "', 102) AND ", "<= ") & "CONVERT(DATETIME, " & "'" & Format(CDate(txt_DtFinal_BomPara.Text), "yyyy-MM-dd") & "', 102))"

            End If

            'VALOR DO CHEQUE
            If CDbl(txt_VlFinal.Text) > 0 Then

                ' This is applied only when the final value is above zero, and the initial value
                ' is the lower bound. CDbl reads the text in the current culture, turning the
                ' Double back into text brings the comma back, and Replace turns it into the dot
                ' SQL needs: "1.234,56" becomes 1234.56. Both boxes must hold numbers, as
                ' Formata_Campos leaves them. Otherwise CDbl throws and the Catch below reports
                ' it.
                Filtro = Filtro & " AND (VL_CHEQUE BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"

            End If

            'NR_DOCUMENTO
            If Trim(txt_NrDocumento_Final.Text) <> "" Then

                ' The document range is checked only when the final number is filled in. A
                ' non-numeric bound exits before the temporary table is touched, so the grid keeps
                ' the previous results.
                If IsNumeric(txt_NrDocumento_Inicial.Text) = False Or IsNumeric(txt_NrDocumento_Final.Text) = False Then

                    MsgBox("O Número do Documento deve ser Numérico.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."

                    Exit Sub

                End If

                ' Formatting with the invariant culture gives a dot as the decimal separator
                ' whatever the machine's locale is, so the bounds 100 and 250 become "BETWEEN 100
                ' AND 250".
                Filtro = Filtro & " AND (NR_DOCUMENTO BETWEEN " & CDec(txt_NrDocumento_Inicial.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " AND " & CDec(txt_NrDocumento_Final.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ")"

            End If

            ' Company, branch and entity are optional. A blank or non-numeric box adds no
            ' condition, so that field is left unrestricted.
            If IsNumeric(txt_Empresa.Text) = True Then

                Filtro = Filtro & " AND (CD_EMPRESA =" & txt_Empresa.Text & ")"

            End If

            If IsNumeric(txt_Filial.Text) = True Then

                Filtro = Filtro & " AND (CD_FILIAL =" & txt_Filial.Text & ")"

            End If

            If IsNumeric(txt_Entidade.Text) = True Then

                Filtro = Filtro & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"

            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."

            Application.DoEvents()

            ' Only the current user's rows are deleted, so the searches of other users sharing the
            ' table stay intact. This must run before the INSERT, or rows from an earlier search
            ' would remain alongside the new ones.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques."

            Application.DoEvents()

            ' INSERT ... SELECT copies every view row that matches Filtro and writes
            ' Codigo_Usuario into CD_USUARIO as a literal. X_GERAR is not in the column list, so
            ' the new rows carry whatever the table supplies for it.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA " &
                            "(CD_LANCAMENTO, " &
                            "    CD_USUARIO, " &
                            "    CD_ENTIDADE, " &
                            "    CD_CONTA_CORRENTE, " &
                            "    CD_EMPRESA, " &
                            "    CD_FILIAL, " &
                            "    DS_ENTIDADE, " &
                            "    DT_EMISSAO, " &
                            "    DT_BOMPARA, " &
                            "    DS_NOMINAL, " &
                            "    DS_OBS, " &
                            "    DS_UTILIZACAO, " &
                            "    NR_DOCUMENTO, " &
                            "    VL_CHEQUE, " &
                            "    DS_VALOR_EXTENSO) " &
                            "SELECT " &
                            "        CD_LANCAMENTO, " & Codigo_Usuario & ", " &
                            "        CD_ENTIDADE, " &
                            "        CD_CONTA_CORRENTE, " &
                            "        CD_EMPRESA, " &
                            "        CD_FILIAL, " &
                            "        DS_ENTIDADE, " &
                            "        DT_EMISSAO, " &
                            "        DT_BOMPARA, " &
                            "        DS_NOMINAL, " &
                            "        DS_OBS, " &
                            "        DS_UTILIZACAO, " &
                            "        NR_DOCUMENTO, " &
                            "        VL_CHEQUE, " &
                            "        DS_VALOR_EXTENSO " &
                            "   FROM DBO.SEL_FINANCEIRO_CHEQUES_EMITIDOS " &
                            "   WHERE " & Filtro)


            ' The grid is reloaded only after the INSERT, so it shows the rebuilt temporary rows.
            Carrega_Grid()

            ' Both summary labels go back to "0,00" after every successful search, so no figure
            ' from the previous result set stays on screen.
            lbl_VlGerar.Text = "0,00"
            lbl_NrDocumentos.Text = "0,00"


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The error text has the current method's name, read through reflection, appended to
            ' it. Every handler in this form repeats this pattern.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the flagged cheques on the layout configured for the account in txt_Conta_Corrente.
    ''' It shares its selection logic with Relatorio_Copia_Cheque.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' An empty grid means no search has produced rows, so the method returns without a
            ' message.
            If dgv_Titulos.RowCount <= 0 Then

                Exit Sub

            End If

            If IsNumeric(txt_Conta_Corrente.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cheques a Imprimir."

            Application.DoEvents()

            ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount usable for the
            ' emptiness check below.
            Dim Rst As New ADODB.Recordset
            Dim Ds_Valor_Clausula_Where As String
            Dim CD_Titulos As String = ""

            'GERANDO FILTROS

            With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = 3
                ' Only this user's rows whose X_GERAR is 1 are collected, so rows in the grid that
                ' are not flagged are left out of the print.
                Ds_Valor_Clausula_Where = "SELECT * FROM DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA WHERE X_GERAR = 1 AND CD_USUARIO = " & Codigo_Usuario

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Ds_Valor_Clausula_Where)

                Ds_Valor_Clausula_Where = String.Empty

                If .RecordCount > 0 Then

                    .MoveFirst()

                    Do While .EOF = False

                        ' This builds a comma-separated list. Launches 15, 22 and 31 give
                        ' "15,22,31". The first value is written without a leading comma.
                        If CD_Titulos = "" Then

                            CD_Titulos = .Fields.Item("CD_LANCAMENTO").Value

                        Else

                            CD_Titulos = CD_Titulos & "," & .Fields.Item("CD_LANCAMENTO").Value

                        End If

                        .MoveNext()

                    Loop

                End If

                .Close()

            End With

            Rst = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            ' The print settings form is shown centred before the report is set up.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' frm_Chamou records which form asked for the report. The copy variant adds "_Copia"
            ' to it, so the two paths can be told apart.
            frm_Chamou = Me.Name

            ' The report filter is a selection formula over the view's launch code, for example
            ' "{SEL_FINANCEIRO_CHEQUES_EMITIDOS.CD_LANCAMENTO} in [15,22,31]". If no row is
            ' flagged, the list stays empty and the formula reads "in []".
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CHEQUES_EMITIDOS.CD_LANCAMENTO} in [" & CD_Titulos & "]"

            ' The layout file name is read from DS_RELATORIO in TBL_FINANCEIRO_CONTA_CORRENTE for
            ' the chosen account, so each account can print on its own cheque layout.
            Call Centra_Relatorio(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_RELATORIO", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text, "", ""), "IMPRESSÃO DE CHEQUES.", "Impressão de Cheques", Nothing, "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as Relatorio, but prints on the fixed layout rel_Cheque_Copia.lay.
    ''' The account code is still required by the validation.
    ''' </summary>
    Private Sub Relatorio_Copia_Cheque()

        Try

            If dgv_Titulos.RowCount <= 0 Then

                Exit Sub

            End If


            If IsNumeric(txt_Conta_Corrente.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cheques a Imprimir."

            Application.DoEvents()

            Dim Rst As New ADODB.Recordset
            Dim Ds_Valor_Clausula_Where As String
            Dim CD_Titulos As String = ""

            'GERANDO FILTROS

            With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Ds_Valor_Clausula_Where = "SELECT * FROM DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA WHERE X_GERAR = 1 AND CD_USUARIO = " & Codigo_Usuario

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Ds_Valor_Clausula_Where)

                Ds_Valor_Clausula_Where = String.Empty

                If .RecordCount > 0 Then

                    .MoveFirst()

                    Do While .EOF = False

                        If CD_Titulos = "" Then

                            CD_Titulos = .Fields.Item("CD_LANCAMENTO").Value

                        Else

                            CD_Titulos = CD_Titulos & "," & .Fields.Item("CD_LANCAMENTO").Value

                        End If

                        .MoveNext()

                    Loop

                End If

                .Close()

            End With

            Rst = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The "_Copia" suffix is what distinguishes this call from a normal cheque print in
            ' frm_Chamou.
            frm_Chamou = Me.Name & "_Copia"

            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CHEQUES_EMITIDOS.CD_LANCAMENTO} in [" & CD_Titulos & "]"

            ' The layout name is fixed here rather than looked up per account.
            Call Centra_Relatorio("rel_Cheque_Copia.lay", "IMPRESSÃO DE CHEQUES - CÓPIA.", "Impressão de Cópia de Cheque", Nothing, "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The column names here must match the grid's columns. If one is absent, Columns(...) returns
    ''' Nothing and the Catch reports the error.
    ''' </summary>
    Private Sub Alinha_Header()

        Try


            dgv_Titulos.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_BOMPARA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Titulos.Columns("VL_CHEQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Turning off AutoGenerateColumns keeps the designed columns from being replaced when
            ' a data source is bound.
            dgv_Titulos.AutoGenerateColumns = False

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resets value bounds that are not numbers to 0 and then displays both bounds with the
    ''' "Standard" named format, which uses group separators and two decimals. This guarantees that
    ''' the CDbl calls in Get_Cheques receive numeric text.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            If IsNumeric(txt_VlInicial.Text) = False Then

                txt_VlInicial.Text = 0

            End If

            If IsNumeric(txt_VlFinal.Text) = False Then

                txt_VlFinal.Text = 0

            End If

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region


#Region "EVENTOS DO USUARIO"


#Region "EVENTOS DE FORMULARIO"

    ''' <summary>
    ''' Handles the form-level shortcut keys. Comparing e.Shift with 0 matches only when Shift is
    ''' not held. Setting Handled to False leaves the key available to other handlers.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Impressao_Coletiva_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                Call Get_Cheques()

            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False

                ' The table-info shortcut exits right away, so the close test below is skipped for
                ' this key.
                Informacao_Tabelas(Me, "TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA", "")

                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False

                Me.Close()

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Impressao_Coletiva_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Load applies permissions, menu tips, header alignment, images and the saved form settings in
    ''' that order. It then decides whether account access control applies and loads the default
    ''' cheque printer.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Impressao_Coletiva_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try

            Linha_Atual = 999

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Alinha_Header()

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."

            Application.DoEvents()

            ' A numeric group code takes precedence, and the group's access rows decide the flag.
            ' Otherwise the user's own rows decide it. Any matching row sets
            ' Usa_Controle_Conta_Corrente to 1.
            If IsNumeric(Cod_Grupo_Usuario) = True Then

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

            'BUSCANDO IMPRESSORA PADRAO CONFIGURADA PARA CHEQUES..
            Try

                ' This inner Try swallows its errors, so a missing or failing financial
                ' configuration leaves the printer name as it was and Load carries on.
                Dim tb As New DataSet

                tb = Get_Configuracoes_Financeiras()

                If tb.Tables.Count > 0 Then

                    If tb.Tables(0).Rows.Count > 0 Then

                        Ds_Impressora_Padrao_Cheque = tb.Tables(0).Rows(0)("DS_IMPRESSORA_PADRAO_CHEQUE").ToString()

                    End If

                End If

            Catch erro As Exception

            End Try

            'TIRANDO AS BARRAS DA IMPRESSORA
            If Trim(Ds_Impressora_Padrao_Cheque) <> "" Then

                ' These two Mid calls drop the first two and the last two characters, so
                ' "ABCDEFGH" becomes "CDEFGH" and then "CDEF". The blank test uses Trim, but the
                ' stored value is not trimmed. If fewer than two characters remain after the first
                ' cut, the length becomes negative, Mid throws, and the outer Catch reports it.
                Ds_Impressora_Padrao_Cheque = Mid(Ds_Impressora_Padrao_Cheque, 3, Len(Ds_Impressora_Padrao_Cheque))

                Ds_Impressora_Padrao_Cheque = Mid(Ds_Impressora_Padrao_Cheque, 1, Len(Ds_Impressora_Padrao_Cheque) - 2)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "EVENTOS DO CAMPO EMPRESA"


    ''' <summary>
    ''' GotFocus and LostFocus pass the field to ComFocus and SemFocus as a pair, with the hint text
    ''' "Código da Empresa.".
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.GotFocus

        Try

            Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.LostFocus

        Try

            Call SemFocus(Me, txt_Empresa, 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each typed character is replaced by whatever NumerosP returns for its code. There is no Try
    ''' here, so an exception from the conversion is not routed to Trata_Erros.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' The search key in this field opens the company lookup through the same method the
            ' button would use.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Empresa_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A numeric code must exist in TBL_EMPRESAS. If it does not, an error icon is set and e.Cancel
    ''' keeps focus in the box. If it does, the label shows the name and the icon is cleared. A
    ''' blank or non-numeric entry clears both, which matches Get_Cheques treating the company as
    ''' optional. Text equal to txt_DescCampo skips all of this.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            If txt_Empresa.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."

                Application.DoEvents()

                Dim Tbl As New ADODB.Recordset
                Dim Ds_Valor_Clausula_Where As String

                With Tbl

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    Ds_Valor_Clausula_Where = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tbl, Ds_Valor_Clausula_Where)

                    Ds_Valor_Clausula_Where = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Empresa.Text = .Fields.Item("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Tbl = Nothing

            Else

                lbl_Empresa.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' This has no Handles clause and is reached from txt_Empresa_KeyDown. It stores this form's
    ''' name in frm_Nome before opening frm_PesqEmpresa.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As Object, e As System.EventArgs)

        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "EVENTOS DO CAMPO FILIAL"


    ''' <summary>
    ''' The branch field gets its focus hint through ComFocus, in the same way as the company field.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus

        Try

            Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region



#End Region


End Class
