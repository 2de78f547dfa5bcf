' Shows the active CME records of the current company in a grid and lets the user edit their
' IBS/CBS and selective-tax settings. Load resolves the database context, sets up the form, fits
' the layout and fills the grid. Selecting a row re-reads that record and fills the edit controls.
' The code fields are looked up when they lose focus, and non-numeric text opens a search dialog.
' Saving re-reads the record, copies the control values into it, updates it, reloads the grid and
' selects the same row again.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios

Public Class frm_ReformaTributaria

#Region "DECLARAÇÕES DE OBJETOS DE ESCOPO PRIVADO"
    ''' <summary>
    ''' Database context that Load resolves from the IoC kernel. Every lookup, grid load and save
    ''' goes through it, so no handler that queries data can run before Load.
    ''' </summary>
    Private _contexto As BancoContexto
#End Region

#Region "EVENTOS DE FORMULÁRIO"
    Private Sub frm_ReformaTributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape also works while a child control has focus, because Load turns on KeyPreview.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_ReformaTributaria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The context is resolved first because CarregarDadosGrid queries it. If any step here
            ' throws, the later steps are skipped and the error goes to TratarException.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            ConfigurarFormulario()

            ' Lets the form's KeyDown handler see keys before the focused control does, so Escape
            ' can close the form.
            Me.KeyPreview = True

            ' Fits the layout to the starting width. Later size changes arrive through Resize.
            AplicarLayoutResponsivo()
            CarregarDadosGrid()
        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub

    Private Sub frm_ReformaTributaria_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Runs on every resize, but AplicarLayoutResponsivo only rebuilds the table when the width
        ' crosses its breakpoint.
        AplicarLayoutResponsivo()
    End Sub
#End Region

#Region "EVENTOS DE BOTÕES"
    Private Sub btnClassificacaoTributariaIBSCBS_Click(sender As Object, e As EventArgs) Handles btnClassificacaoTributariaIBSCBS.Click
        Try
            ' The caller globals are set just before the search form opens. The suffix gives the
            ' classification search a different name from the indicator search.
            Variaveis.frm_Chamou = Me.Text
            Variaveis.frm_Nome = Me.Name & "_ClassificacaoTributariaCstIbsCbs"

            ' Opens the search form through its default instance, unlike the Validating path,
            ' which shows a new modal instance.
            Procedures.Centra_Pesquisa(frm_PesqClassificacaoTributariaCstIbsCbs, "frm_PesqClassificacaoTributariaCstIbsCbs", False, False)
        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub

    Private Sub btnCodigoIndicadorOperacao_Click(sender As Object, e As EventArgs) Handles btnCodigoIndicadorOperacao.Click
        Try
            ' Same pattern as the classification button, but the name carries the
            ' _IndicadorOperacao suffix.
            Variaveis.frm_Chamou = Me.Text

            Variaveis.frm_Nome = Me.Name & "_IndicadorOperacao"

            Procedures.Centra_Pesquisa(frm_PesqCodigoIndicadorOperacao, "frm_PesqCodigoIndicadorOperacao", False, False)
        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    Private Sub btnRegraBaseIBSCBS_Click(sender As Object, e As EventArgs) Handles btnRegraBaseIBSCBS.Click
        ' Both rule buttons open the same frm_Regra. Only the suffix placed in frm_Chamou tells
        ' the IBS/CBS rule apart from the selective-tax rule.
        Variaveis.frm_Chamou = Me.Name & "_Regra_Base_IBS_CBS"
        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnRegraBaseImpostoSeletivo_Click(sender As Object, e As EventArgs) Handles btnRegraBaseImpostoSeletivo.Click
        Variaveis.frm_Chamou = Me.Name & "_Regra_Base_Imposto_Seletivo"
        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try
            'Captura a linha atualmente selecionada no grid
            Dim linhaSelecionada = dgv_Natureza.CurrentRow
            ' With an empty grid there is no current row, so nothing is saved.
            If linhaSelecionada Is Nothing Then Exit Sub

            'Captura o código do CME pelo objeto vinculado ao grid ou, na falta dele, pelo valor da célula
            Dim cmeDoGrid = TryCast(linhaSelecionada.DataBoundItem, Contabilidade.Cme)
            Dim codigoCmeSelecionado As Integer = 0

            ' The bound Cme object is used first. The CodigoCme cell is read only when the row has
            ' no bound object of that type.
            If cmeDoGrid IsNot Nothing Then
                codigoCmeSelecionado = cmeDoGrid.CodigoCme
            Else
                ' A DBNull, missing or non-numeric cell value leaves the code at 0.
                Dim valor = linhaSelecionada.Cells("CodigoCme").Value
                If valor IsNot Nothing AndAlso Not IsDBNull(valor) Then
                    Integer.TryParse(valor.ToString(), codigoCmeSelecionado)
                End If
            End If

            ' Any failed way of reading the code ends up at 0 or below, and the save stops here
            ' without touching the database.
            If codigoCmeSelecionado <= 0 Then Exit Sub

            'Carrega o CME atualizado diretamente do banco para garantir que o update seja persistido corretamente
            Dim cme As Contabilidade.Cme = _contexto _
                .BuscarTodosRegistros(Of Contabilidade.Cme)(Function(x) x.CodigoCme = codigoCmeSelecionado) _
                .FirstOrDefault()

            ' If the record no longer exists since the grid was loaded, the save ends silently.
            If cme Is Nothing Then Exit Sub

            'Atribui valores preenchidos no formulário de Reforma Tributária ao CME
            Dim codigoClassificacaoIbsCbs As Nullable(Of Integer) = Nothing
            ' Blank text stores Nothing, which clears the classification. A positive number must
            ' exist in the classification table. Any other text stores Nothing: for example, "abc"
            ' or "0" give Nothing, and "15" gives 15 when record 15 exists.
            If Not String.IsNullOrWhiteSpace(txtClassificacaoTributariaIBSCBS.Text) Then
                Dim codigoInterno As Integer
                If Integer.TryParse(txtClassificacaoTributariaIBSCBS.Text, codigoInterno) AndAlso codigoInterno > 0 Then
                    If _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria)(Function(x) x.CodigoId = codigoInterno).FirstOrDefault() Is Nothing Then
                        ' The save stops before any CME field is assigned, so none of the other
                        ' edits in the form are written.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoTributariaIBSCBS, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                    codigoClassificacaoIbsCbs = codigoInterno
                Else
                    codigoClassificacaoIbsCbs = Nothing
                End If
            End If

            Dim codigoIndicadorOperacao As Nullable(Of Integer) = Nothing
            ' Unlike the classification, a positive indicator code is stored without being looked
            ' up. Blank, non-numeric, zero or negative text stores Nothing.
            If Not String.IsNullOrWhiteSpace(txtCodigoIndicadorOperacao.Text) Then
                Dim codigoInterno As Integer
                If Integer.TryParse(txtCodigoIndicadorOperacao.Text, codigoInterno) AndAlso codigoInterno > 0 Then
                    codigoIndicadorOperacao = codigoInterno
                Else
                    codigoIndicadorOperacao = Nothing
                End If
            End If

            cme.CodigoClassificacaoTributariaIbsCbs = codigoClassificacaoIbsCbs
            ' Index 1 of each combo means True. Index 0, and -1 when nothing is selected, mean
            ' False. This is the reverse of the mapping in PreencherCamposNatureza.
            cme.CalcularIbsUf = cmbCalcularIBSUf.SelectedIndex = 1
            cme.CalcularIbsMunicipal = cmbCalcularIBSMunicipal.SelectedIndex = 1
            cme.CalcularCbs = cmbCalcularCBS.SelectedIndex = 1
            ' The rule texts are copied as they are, so a blank box stores an empty string rather
            ' than Nothing.
            cme.DescricaoRegraBaseIbsCbs = txtRegraBaseIBSCBS.Text
            cme.CalcularImpostoSeletivo = cmbCalcularImpostoSeletivo.SelectedIndex = 1
            cme.DescricaoRegraBaseImpostoSeletivo = txtRegraBaseImpostoSeletivo.Text
            cme.CodigoIndicadorOperacao = codigoIndicadorOperacao

            ' Only this call writes to the database. Every assignment above only changes the Cme
            ' object just read.
            _contexto.Atualizar(cme)

            'Recarrega Grid e mantém a seleção na mesma linha
            CarregarDadosGrid()

            'Força seleção da linha correspondente (após o DataBindingComplete)
            For Each row As DataGridViewRow In dgv_Natureza.Rows
                ' Reloading the grid replaced the row objects, so the row is found again by its
                ' code rather than by reference.
                Dim cmeRow = TryCast(row.DataBoundItem, Contabilidade.Cme)
                If cmeRow IsNot Nothing AndAlso cmeRow.CodigoCme = codigoCmeSelecionado Then
                    ' CurrentCell is set to the first visible column because the current cell must
                    ' be visible. Changing it raises SelectionChanged, which refills the controls
                    ' from the database.
                    dgv_Natureza.CurrentCell = row.Cells(dgv_Natureza.Columns.GetFirstColumn(DataGridViewElementStates.Visible).Index)
                    row.Selected = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub

#End Region

    Private Sub dgv_Natureza_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Natureza.CellClick
        ' The null-conditional access covers a grid with no current row. Clicking even the already
        ' selected row re-reads the record, so unsaved edits in the controls are replaced.
        Dim cme = TryCast(dgv_Natureza.CurrentRow?.DataBoundItem, Contabilidade.Cme)
        If cme IsNot Nothing Then
            BuscarDadosRegistroSelecionado(cme)
        End If
    End Sub

    Private Sub dgv_Natureza_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgv_Natureza.DataBindingComplete
        ' Colours are applied again after every binding. CarregarDadosGrid also applies them
        ' directly after setting the DataSource.
        AplicarCoresLinhasNatureza()
    End Sub

    Private Sub dgv_Natureza_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Natureza.SelectionChanged
        Dim cme = TryCast(dgv_Natureza.CurrentRow?.DataBoundItem, Contabilidade.Cme)
        If cme IsNot Nothing Then
            BuscarDadosRegistroSelecionado(cme)
        End If
    End Sub

#Region "DECLARAÇÕES DE EVENTOS CONTROLS"
    Private Sub txtClassificacaoTributariaIBSCBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClassificacaoTributariaIBSCBS.KeyDown
        Try
            ' The configured search key opens the same search form as the button next to the
            ' field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnClassificacaoTributariaIBSCBS_Click(sender, e)
            End If
        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub

    Private Sub txtClassificacaoTributariaIBSCBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClassificacaoTributariaIBSCBS.KeyPress
        ' Each typed character is replaced by the character that Letras returns for it.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    Private Sub txtClassificacaoTributariaIBSCBS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtClassificacaoTributariaIBSCBS.Validating
        Try
            ' e.Cancel is never set, so focus can leave the field even when the code is unknown.
            BuscarClassificacaoIBSCBS()
        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub

    Private Sub txtCodigoIndicadorOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoIndicadorOperacao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnCodigoIndicadorOperacao_Click(sender, e)
            End If
        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub

    Private Sub txtCodigoIndicadorOperacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoIndicadorOperacao.KeyPress
        ' Same character filter as the classification field.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    Private Sub txtCodigoIndicadorOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoIndicadorOperacao.Validating
        Try
            ' As with the classification field, focus can leave even when the lookup fails.
            BuscarCodigoIndicadorOperacao()
        Catch ex As Exception
            TratarException(ex)
        End Try
    End Sub
#End Region


#Region "MÉTODOS PRIVADOS"
    Private Sub AplicarCoresLinhasNatureza()
        For Each row As DataGridViewRow In dgv_Natureza.Rows
            Dim cme = TryCast(row.DataBoundItem, Contabilidade.Cme)
            If cme IsNot Nothing Then
                ' Verde claro se tiver CodigoClassificacaoTributariaIbsCbs
                If cme.CodigoClassificacaoTributariaIbsCbs IsNot Nothing AndAlso cme.CodigoClassificacaoTributariaIbsCbs <> 0 Then
                    row.DefaultCellStyle.BackColor = Color.FromArgb(200, 245, 200) ' verde claro
                    ' Selected rows use a slightly darker shade of the same colour, so the status
                    ' stays visible under selection. CarregarDadosGrid keeps the selected text
                    ' black.
                    row.DefaultCellStyle.SelectionBackColor = Color.FromArgb(180, 235, 180)
                Else
                    ' Amarelo claro se não tiver
                    row.DefaultCellStyle.BackColor = Color.FromArgb(255, 241, 180) ' amarelo claro
                    row.DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 231, 150)
                End If
            End If
        Next
    End Sub

    Private Sub AplicarLayoutResponsivo()
        ' Breakpoint in client-width pixels. At a width of 850 the panels stack in three rows:
        ' 50%, a 12 px spacer, then 50%. At 1000 they sit side by side in columns: 50%, a 16 px
        ' spacer, then 50%.
        Dim larguraMinima As Integer = 900

        ' Guards calls made before the designer has created the table, such as an early Resize.
        If Me.tlpMain Is Nothing Then Exit Sub

        ' Suspending layout keeps the many style and position changes below from each triggering a
        ' relayout. ResumeLayout at the end applies them once.
        Me.tlpMain.SuspendLayout()

        If Me.ClientSize.Width < larguraMinima Then
            ' Verifica se já está no layout de 1 coluna para evitar reset
            If Me.tlpMain.ColumnCount <> 1 Then
                Me.tlpMain.ColumnStyles.Clear()
                Me.tlpMain.RowStyles.Clear()
                Me.tlpMain.ColumnCount = 1
                Me.tlpMain.RowCount = 3
                Me.tlpMain.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
                Me.tlpMain.RowStyles.Add(New RowStyle(SizeType.Percent, 50F))
                Me.tlpMain.RowStyles.Add(New RowStyle(SizeType.Absolute, 12F))
                Me.tlpMain.RowStyles.Add(New RowStyle(SizeType.Percent, 50F))
                Me.tlpMain.SetColumn(Me.pnlLeft, 0) : Me.tlpMain.SetRow(Me.pnlLeft, 0)
                Me.tlpMain.SetColumn(Me.pnlSpacer, 0) : Me.tlpMain.SetRow(Me.pnlSpacer, 1)
                Me.tlpMain.SetColumn(Me.pnlRight, 0) : Me.tlpMain.SetRow(Me.pnlRight, 2)
            End If
        Else
            ' Verifica se já está no layout de 3 colunas
            If Me.tlpMain.ColumnCount <> 3 Then
                Me.tlpMain.ColumnStyles.Clear()
                Me.tlpMain.RowStyles.Clear()
                Me.tlpMain.ColumnCount = 3
                Me.tlpMain.RowCount = 1
                Me.tlpMain.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
                Me.tlpMain.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 16F))
                Me.tlpMain.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
                Me.tlpMain.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
                Me.tlpMain.SetRow(Me.pnlLeft, 0) : Me.tlpMain.SetColumn(Me.pnlLeft, 0)
                Me.tlpMain.SetRow(Me.pnlSpacer, 0) : Me.tlpMain.SetColumn(Me.pnlSpacer, 1)
                Me.tlpMain.SetRow(Me.pnlRight, 0) : Me.tlpMain.SetColumn(Me.pnlRight, 2)
            End If
        End If

        Me.tlpMain.ResumeLayout()
    End Sub

    Private Sub BuscarClassificacaoIBSCBS()
        Try
            Dim codigoClassificacaoIbsCbs As Integer

            ' Text equal to the placeholder is not a value, so no lookup runs.
            If txtClassificacaoTributariaIBSCBS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Dim valorTypeador As String = txtClassificacaoTributariaIBSCBS.Text.Trim()

            ' Text that is not numeric is treated as a search request. If the text is non-blank, a
            ' modal search dialog opens and is disposed afterwards. If the text is blank, only the
            ' description label is cleared.
            If Not Integer.TryParse(valorTypeador, codigoClassificacaoIbsCbs) Then

                If valorTypeador <> String.Empty Then
                    Variaveis.frm_Chamou = Me.Name & "_ClassificacaoTributariaCstIbsCbs"

                    Variaveis.frm_Nome = Me.Name & "_ClassificacaoTributariaCstIbsCbs"

                    Using fPesq As New frm_PesqClassificacaoTributariaCstIbsCbs
                        fPesq.ShowDialog()
                    End Using
                Else
                    lblClassificacaoTributariaIBSCBS.Text = ""
                End If

                Exit Sub
            End If

            Dim classificacao = _contexto _
                .BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria)(Function(x) x.CodigoId = codigoClassificacaoIbsCbs) _
                .FirstOrDefault()

            If classificacao Is Nothing Then
                ' An unknown code keeps its text and only shows the error icon. Save repeats
                ' this lookup and does not store an unknown code.
                Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoTributariaIBSCBS, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Rewrites the text in the stored form. For example, " 07" is trimmed and parsed as 7,
            ' and the field then shows "7". The empty message on the next line removes any error
            ' icon.
            txtClassificacaoTributariaIBSCBS.Text = classificacao.CodigoId.ToString()
            lblClassificacaoTributariaIBSCBS.Text = $"{classificacao.CodigoCstIbsCbs} - {classificacao.DescricaoCstIbsCbs} - {classificacao.CodigoClassificacaoTributaria} - {classificacao.DescricaoClassificacaoTributaria}"
            Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoTributariaIBSCBS, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            ' Errors here go to Trata_Erros with the method name and no exception object, unlike
            ' TratarException.
            Call Trata_Erros(ex.Message & vbCrLf &
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Me.Name, Nothing)
        End Try
    End Sub

    Private Sub BuscarCodigoIndicadorOperacao()
        Try
            Dim codigoIndicadorOperacao As Integer

            ' This comparison uses the trimmed text, while the classification lookup compares the
            ' untrimmed text with the placeholder.
            If txtCodigoIndicadorOperacao.Text.Trim() = Variaveis.txt_DescCampo Then Exit Sub

            If Not Integer.TryParse(txtCodigoIndicadorOperacao.Text.Trim(), codigoIndicadorOperacao) Then
                If txtCodigoIndicadorOperacao.Text.Trim() <> String.Empty Then
                    Variaveis.frm_Chamou = Me.Name & "_IndicadorOperacao"

                    Variaveis.frm_Nome = Me.Name & "_IndicadorOperacao"

                    Using fPesq As New frm_PesqCodigoIndicadorOperacao
                        fPesq.ShowDialog()
                    End Using
                Else
                    lblCodigoIndicadorOperacao.Text = ""
                End If

                Exit Sub
            End If

            Dim indicadorOperacao = _contexto _
                .BuscarTodosRegistros(Of Contabilidade.IndicadorOperacao)(Function(x) x.CodigoId = codigoIndicadorOperacao) _
                .FirstOrDefault()

            If indicadorOperacao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCodigoIndicadorOperacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            txtCodigoIndicadorOperacao.Text = indicadorOperacao.CodigoId.ToString()
            ' The label reads "(operation code description) - type description".
            lblCodigoIndicadorOperacao.Text = $"({indicadorOperacao.DescricaoCodigoOperacao}) - {indicadorOperacao.DescricaoTipoOperacao}"
            Call Provider_Erro(frm_Principal.ErrorProvider, txtCodigoIndicadorOperacao, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub BuscarDadosRegistroSelecionado(registro As Contabilidade.Cme)
        ' Both callers pass a non-null record, so reading the code from the grid cell only happens
        ' when Nothing is passed.
        Dim codigoNatureza As Integer = 0
        If registro IsNot Nothing Then
            codigoNatureza = registro.CodigoCme
        Else
            Dim linhaSelecionada = dgv_Natureza.CurrentRow
            If linhaSelecionada IsNot Nothing Then
                Dim valor = linhaSelecionada.Cells("CodigoCme").Value
                If valor IsNot Nothing AndAlso Not IsDBNull(valor) Then
                    Integer.TryParse(valor.ToString(), codigoNatureza)
                End If
            End If
        End If

        ' Clears the controls so they never keep the values of a previously selected record.
        If codigoNatureza <= 0 Then
            LimparCamposNatureza()
            Exit Sub
        End If

        ' The record is re-read from the database rather than taken from the bound object, so the
        ' controls show the stored values.
        Dim natureza As Contabilidade.Cme = _contexto _
            .BuscarTodosRegistros(Of Contabilidade.Cme)(Function(x) x.CodigoCme = codigoNatureza) _
            .FirstOrDefault()

        If natureza Is Nothing Then
            LimparCamposNatureza()
            Exit Sub
        End If

        PreencherCamposNatureza(natureza)
    End Sub

    Private Sub CarregarDadosGrid()
        Try
            ' Clearing the DataSource first forces a full rebind. With AutoGenerateColumns off,
            ' only the designer's columns appear.
            dgv_Natureza.DataSource = Nothing
            dgv_Natureza.AutoGenerateColumns = False
            ' Loads only active records of the current company, ordered by CodigoCme. ToList
            ' materializes them so the grid binds to a fixed list.
            dgv_Natureza.DataSource = _contexto _
                .BuscarTodosRegistros(Of Contabilidade.Cme)(Function(x) x.CodigoEmpresa = Variaveis.Codigo_Empresa AndAlso
                                                                      x.BoolAtivo) _
                .OrderBy(Function(x) x.CodigoCme) _
                .ToList()
            dgv_Natureza.DefaultCellStyle.SelectionForeColor = Color.Black
            AplicarCoresLinhasNatureza()

        Catch ex As Exception
            TratarException(ex)
        End Try

    End Sub

    Private Sub ConfigurarFormulario()
        Call Carrega_Configuracoes_Formulario(Me)
        Call Cria_TxtFoco(Me)
    End Sub

    Private Sub LimparCamposNatureza()
        ' Clears the text and label pairs and sets every combo to index 0, which Save reads as
        ' False.
        txtClassificacaoTributariaIBSCBS.Text = "" : lblClassificacaoTributariaIBSCBS.Text = ""
        txtCodigoIndicadorOperacao.Text = "" : lblCodigoIndicadorOperacao.Text = ""
        cmbCalcularIBSUf.SelectedIndex = 0
        cmbCalcularIBSMunicipal.SelectedIndex = 0
        cmbCalcularCBS.SelectedIndex = 0
        txtRegraBaseIBSCBS.Text = ""
        cmbCalcularImpostoSeletivo.SelectedIndex = 0
        txtRegraBaseImpostoSeletivo.Text = ""
    End Sub

    Private Sub PreencherCamposNatureza(natureza As Contabilidade.Cme)
        ' When the record has no indicator or the code is not found, the label is left empty.
        Dim indicadorOperacao As Contabilidade.IndicadorOperacao = _contexto.BuscarTodosRegistros(Of Contabilidade.IndicadorOperacao)(Function(x) x.CodigoId = natureza.CodigoIndicadorOperacao).FirstOrDefault()
        ' This label has no dash between its parts, unlike the one set by
        ' BuscarCodigoIndicadorOperacao.
        Dim CodigoIndicadorOperacao As String = If(indicadorOperacao Is Nothing, "", $"({indicadorOperacao.DescricaoCodigoOperacao}) {indicadorOperacao.DescricaoTipoOperacao}")

        ' A missing code shows an empty box. A code of 12 shows "12".
        txtCodigoIndicadorOperacao.Text = Convert.ToString(If(natureza.CodigoIndicadorOperacao, ""))
        lblCodigoIndicadorOperacao.Text = CodigoIndicadorOperacao

        Dim descricaoClassificacaoTributariaIBSCBS As String = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria)(Function(x) x.CodigoId = natureza.CodigoClassificacaoTributariaIbsCbs).FirstOrDefault()?.DescricaoCstIbsCbs

        txtClassificacaoTributariaIBSCBS.Text = Convert.ToString(If(natureza.CodigoClassificacaoTributariaIbsCbs, ""))
        ' Here the label shows only the CST description, while a lookup on leaving the field shows
        ' four fields. It is Nothing when no classification matches.
        lblClassificacaoTributariaIBSCBS.Text = descricaoClassificacaoTributariaIBSCBS

        ' True selects index 1 and False selects index 0, which is the mapping that Save reads
        ' back.
        cmbCalcularIBSUf.SelectedIndex = If(natureza.CalcularIbsUf, 1, 0)
        cmbCalcularIBSMunicipal.SelectedIndex = If(natureza.CalcularIbsMunicipal, 1, 0)
        cmbCalcularCBS.SelectedIndex = If(natureza.CalcularCbs, 1, 0)
        txtRegraBaseIBSCBS.Text = Convert.ToString(If(natureza.DescricaoRegraBaseIbsCbs, ""))
        cmbCalcularImpostoSeletivo.SelectedIndex = If(natureza.CalcularImpostoSeletivo, 1, 0)
        txtRegraBaseImpostoSeletivo.Text = Convert.ToString(If(natureza.DescricaoRegraBaseImpostoSeletivo, ""))
    End Sub

    Private Sub TratarException(exception As Exception)
        ' Passes the message and the form name together with the exception object itself.
        Call Procedures.Trata_Erros($"{exception.Message}{vbCrLf}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}",
               Me.Name,
               exception)
    End Sub
#End Region

End Class
