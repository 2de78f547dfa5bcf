' Loads the items of one incoming invoice into a per-user temporary table, recomputes each item's
' markup sale value and shows the rows in dgv_Pesquisa for review. The invoice number arrives
' through txt_NotaFiscal by the Enter key, the lookup button or Validating.
' txt_NotaFiscal_Validating confirms the invoice exists and then calls Pesquisar, which clears and
' refills TMP_MANUTENCAO_MARKUP, updates VL_MARKUP row by row and binds the result through
' Ds_Pesquisa and Bs_Pesquisa. Shown must find a markup configuration for the current company and
' branch, or the form closes, and it decides whether VL_MARKUP is editable. frm_Nome and
' frm_Chamou are set while the form works and are cleared when it closes.
Imports System.ComponentModel

Partial Public Class frm_Compras_Manutencao_Markup
    Inherits System.Windows.Forms.Form

    '================================================================================
    ' Declaração de Variáveis da DBCONTROL
    '================================================================================

    '================================================================================
    ' Pesquisar
    '================================================================================
    Private Sub Pesquisar()

        ' A non-numeric invoice returns before any status text, loading indicator or table
        ' cleanup, so the grid keeps whatever it showed before.
        If Not IsNumeric(txt_NotaFiscal.Text) Then
            Exit Sub
        End If

        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
            System.Windows.Forms.Application.DoEvents()

            '...........................................
            '19/08/2024 - Chamado 68412
            'Deve Ser ativado o Loading para que possa ser desativado quando não retornar dados.
            Loading_Inicia(False)
            '...........................................

            Dim Comando As String = String.Empty

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            System.Windows.Forms.Application.DoEvents()
            ' Temporary rows are keyed by CD_USUARIO, so only the current user's rows are removed.
            ' This delete must run before the INSERT below, or rows from an earlier invoice would
            ' appear in the grid alongside the new ones.
            CnBanco.Execute("DELETE FROM DBO.TMP_MANUTENCAO_MARKUP WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            Dim x_ListaCdEntrada As String = ""
            ' When listaCdEntrada holds entry codes such as "12,15", the filter becomes " AND
            ' CD_ENTRADA IN ( 12,15 )" and limits the insert to those entries. An empty or Nothing
            ' value adds no filter.
            If Not String.IsNullOrEmpty(listaCdEntrada) Then
                x_ListaCdEntrada = $" AND CD_ENTRADA IN ( {listaCdEntrada} )"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()

            ' A single INSERT…SELECT copies each invoice item joined to its stock record with the
            ' same material, company and branch, so items without a stock row are left out.
            ' VL_ULTIMA_VENDA is the latest sale by DT_EMISSAO, or 0. Both rule texts come from
            ' the current branch's configuration, or are empty. X_ATUALIZA_TBL_PRECO is looked up
            ' by the item's own company and branch. VL_MARKUP and VL_ATUAL_VENDA both start as the
            ' stock sale value.
            CnBanco.Execute("INSERT INTO DBO.TMP_MANUTENCAO_MARKUP(CD_USUARIO,         CD_ENTRADA,     CD_ITEM, CD_MATERIAL,   DS_MATERIAL,   VL_CUSTO_OPERACAO,   VL_CUSTO_FINAL,   VL_CUSTO_MEDIO,   NR_ESTOQUE_DISPONIVEL, VL_VENDA,   VL_MINIMO_VENDA,   VL_ULTIMA_VENDA, " &
                            "VL_MARKUP, " &
                            "DS_REGRA_MARKUP, " &
                            "DS_REGRA_MARKUP_MINIMO, " &
                            "X_ATUALIZA_TBL_PRECO, X_EDITOU,                    VL_ATUAL_VENDA)" &
                            "SELECT                            " & Codigo_Usuario & ", C.CD_ENTRADA, C.CD_ITEM, C.CD_MATERIAL, C.DS_MATERIAL, C.VL_CUSTO_OPERACAO, C.VL_CUSTO_FINAL, M.VL_CUSTO_MEDIO, NR_ESTOQUE_DISPONIVEL, C.VL_VENDA, C.VL_MINIMO_VENDA, " &
                            "ISNULL((SELECT TOP 1 VL_ULTIMA_VENDA FROM DBO.SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO WHERE CD_MATERIAL = C.CD_MATERIAL ORDER BY DT_EMISSAO DESC) ,0) AS VL_ULTIMA_VENDA, " &
                            "M.VL_VENDA AS VL_MARKUP, " &
                            "ISNULL((SELECT DS_REGRA_MARKUP FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP WHERE CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & "), '') AS DS_REGRA_MARKUP, " &
                            "ISNULL((SELECT DS_REGRA_MARKUP_MINIMO FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP WHERE CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & "), '') AS DS_REGRA_MARKUP_MINIMO, " &
                            "ISNULL((SELECT X_ATUALIZA_TABELA_PRECO FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP WHERE CD_EMPRESA = C.CD_EMPRESA AND CD_FILIAL = C.CD_FILIAL), 0) AS X_ATUALIZA_TBL_PRECO, " &
                            "M.X_VL_VENDA_EDITADO_MARKUP, M.VL_VENDA AS VL_ATUAL_VENDA " &
                            "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS C INNER JOIN DBO.SEL_MATERIAIS_ESTOQUE M ON C.CD_MATERIAL  = M.CD_MATERIAL AND C.CD_EMPRESA = M.CD_EMPRESA AND C.CD_FILIAL = M.CD_FILIAL " &
                            "WHERE (C.NR_DOCUMENTO = " & txt_NotaFiscal.Text & ") " & $"{If(Not String.IsNullOrEmpty(x_ListaCdEntrada), x_ListaCdEntrada, "")}")

            Dim Rst_ItemMarkup As New ADODB.Recordset
            ' The inner Try/Finally closes the recordset even when a markup calculation or an
            ' UPDATE throws. The exception still reaches the outer Catch, which ends the loading
            ' indicator.
            Try
            With Rst_ItemMarkup
                .ActiveConnection = CnBanco
                ' A client-side cursor lets RecordCount report the real number of rows, so the
                ' While loop runs only when rows exist.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando = "SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL FROM DBO.TMP_MANUTENCAO_MARKUP WHERE (CD" &
                         "_USUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_ItemMarkup, Comando)
                Comando = String.Empty

                Dim vlMarkup As String = 0
                Dim vlMarkupEditado As String = 0
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Each temporary row's entry, item and material go to Calcula_Markup
                        ' together with the two value variables. Only vlMarkup is read afterwards.
                        Calcula_Markup(
                                   Rst_ItemMarkup.Fields("CD_ENTRADA").Value,
                                   Rst_ItemMarkup.Fields("CD_ITEM").Value,
                                   Rst_ItemMarkup.Fields("CD_MATERIAL").Value,
                                   vlMarkup,
                                   vlMarkupEditado
                                  )

                        ' Only a positive result replaces VL_MARKUP. With zero or a negative
                        ' value, the row keeps the stock sale value copied by the INSERT.
                        If CDbl(vlMarkup) > 0 Then
                            ' Replace turns a decimal comma into a point so the number forms valid
                            ' SQL under a comma-decimal culture, e.g. 12,5 is written as 12.5. The
                            ' row is found by its CD_ID in the temporary table.
                            CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_MARKUP SET VL_MARKUP = " & Replace(CDbl(vlMarkup), ",", ".") & " WHERE CD_ID  = " & .Fields("CD_ID").Value)
                        End If

                        ' Both values are reset after each row, so a row whose calculation leaves
                        ' them untouched cannot inherit the previous item's markup.
                        vlMarkup = 0
                        vlMarkupEditado = 0

                        .MoveNext()
                    End While
                End If
            End With
            Finally
                Call Fechar_Recordset(Rst_ItemMarkup)
            End Try

            Rst_ItemMarkup = Nothing

            ' The user's rows, now holding the recalculated VL_MARKUP, are read back. Ds_Pesquisa
            ' is cleared first so results from earlier searches do not pile up.
            Comando = "SELECT * FROM DBO.TMP_MANUTENCAO_MARKUP WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            Ds_Pesquisa.Clear()

            ' The adapter opens its own OleDb connection from CnBanco's connection string instead
            ' of reusing the ADODB connection.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Comando, CnBanco.ConnectionString)

            Dt_Adapter.Fill(Ds_Pesquisa, "DBO.TMP_MANUTENCAO_MARKUP")
            ' The grid and the navigation bar share Bs_Pesquisa, so moving with Nav_Bar changes
            ' the grid's current row.
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("DBO.TMP_MANUTENCAO_MARKUP").TableName
            Nav_Bar.BindingSource = Bs_Pesquisa

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' An empty result only shows a message. The form stays open and the grid is bound to
            ' the empty table.
            If dgv_Pesquisa.RowCount() = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) &
                        "Verifique seus Critérios de Pesquisa.",
                        MsgBoxStyle.Information,
                        My.Application.Info.Title
                      )
            Else
                dgv_Pesquisa.Focus()
            End If

            ' Loading_Fim runs here on the normal path and again in Catch, pairing with
            ' Loading_Inicia at the start.
            Loading_Fim(False)

            Bs_Pesquisa.MoveFirst()

            Comando = String.Empty

            ' The rule labels are emptied so no rule text from before this search stays on screen.
            lab_regra.Text = ""
            lab_regra_valor.Text = ""

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ' Ending the loading indicator here means a failed search does not leave it active.
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Pressing Enter in the grid leaves the current row highlighted. The early exit avoids reading
    ''' CurrentRow when the grid has no rows.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            Dim myPos As Long

            myPos = dgv_Pesquisa.CurrentRow.Index

            dgv_Pesquisa.Rows(myPos).Selected = True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Every column name here must exist in the grid's designed columns. A missing name throws, the
    ''' remaining lines are skipped and Catch reports the error.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            ' Alinhar Cabeçalho
            dgv_Pesquisa.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("VL_CUSTO_OPERACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_CUSTO_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_CUSTO_MEDIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_ESTOQUE_DISPONIVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_MINIMO_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_ULTIMA_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_MARKUP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("DS_REGRA_MARKUP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_ATUALIZA_TBL_PREC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_EDITOU").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa.Columns("CD_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("DS_REGRA_MARKUP_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With automatic column generation off, binding the full temporary table in Pesquisar
            ' fills only the designed columns. Extra fields such as CD_ID and CD_USUARIO do not
            ' become columns.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Compras_Manutencao_Markup_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Clearing both shared names on close keeps a later form from reading this form's
            ' values.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Compras_Manutencao_Markup_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '======================================================================================================================================
        ' Funções de Teclado
        '======================================================================================================================================
        Try
            ' Only the configured search key without Shift starts a search. btn_Pesquisar_Click
            ' sends this same key, so both paths end in Pesquisar.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Pesquisar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Compras_Manutencao_Markup_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' The Return key press is marked handled and goes no further. Escape closes the form.
            Select Case Asc(e.KeyChar)
                Case Asc(Chr(Keys.Return))
                    e.Handled = True

                Case Asc(Chr(Keys.Escape))
                    Me.Close()
                Case Else

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Compras_Manutencao_Markup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Header alignment runs at Load, before the grid is bound, so it depends only on the
            ' designed columns.
            Alinha_Header()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Compras_Manutencao_Markup_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            '...........................................................................
            ' Carregamento de Figuras
            '...........................................................................
            Carrega_Imagens()

            '...........................................................................
            ' Exibe as dicas para cada botão da toolbar
            '...........................................................................
            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Markup."
            System.Windows.Forms.Application.DoEvents()

            ' With no markup configuration row for the current company and branch, the user is
            ' warned and the form closes. Exit Sub skips the edit-permission setup below.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")") <= 0 Then
                MsgBox("A Filial Atual não possui Configuração para Calculo do Markup." & vbNewLine &
                "Entre no Menu Abaixo para Configurar:" & vbNewLine &
               "[Gerenciador Empresa / Configuração Markup].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                frm_Principal.st_Status.Text = "Pronto."
                Me.Close()
                Exit Sub
            End If

            '...........................................
            '26/05/2023 - Chamado 49279
            'Permite a Edição do Valor de Venda Markup CALCULADO
            Dim ds_Parametros As New DataSet
            ds_Parametros = Get_Configuracoes_Usuario()
            If ds_Parametros.Tables.Count > 0 Then
                If ds_Parametros.Tables(0).Rows.Count > 0 Then
                    ' The flag text is combined with a Boolean in Or, so VB converts it to
                    ' Boolean. User code 0 always gets an editable VL_MARKUP column. When no table
                    ' or row comes back, ReadOnly keeps its designer setting.
                    If ds_Parametros.Tables(0).Rows(0).Item("X_PERMITIR_EDITAR_VALOR_MARKUP_CALCULADO").ToString Or Codigo_Usuario = 0 Then
                        dgv_Pesquisa.Columns("VL_MARKUP").ReadOnly = False
                    Else
                        dgv_Pesquisa.Columns("VL_MARKUP").ReadOnly = True
                    End If
                End If
            End If
            '...........................................

            If frm_Chamou = "" Then
                ' frm_Chamou takes frm_Nome only when no caller name is already recorded.
                frm_Chamou = frm_Nome
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button does not call Pesquisar directly. It sends the search key's description
            ' as a SendKeys token in braces, so the form's KeyDown handler runs the same path as
            ' the keyboard.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Selecionar()
                Case Else
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Shows information about the incoming-invoice table and its view for this screen.
            Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "SEL_COMPRAS_NOTAFISCAL_ENTRADA")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NotaFiscal_GotFocus(sender As Object, e As EventArgs) Handles txt_NotaFiscal.GotFocus
        ' ComFocus receives the field's caption text when the box gains focus, and SemFocus is its
        ' counterpart on leaving.
        ComFocus(Me, txt_NotaFiscal, "Nota Fiscal.", 1)
    End Sub

    Private Sub txt_NotaFiscal_LostFocus(sender As Object, e As EventArgs) Handles txt_NotaFiscal.LostFocus
        SemFocus(Me, txt_NotaFiscal, 1)
    End Sub

    Private Sub txt_NotaFiscal_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NotaFiscal.KeyDown
        Try
            ' The configured lookup key opens the invoice lookup, exactly as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_NotaFiscal_Click(sender, e)
            End If

            If e.KeyCode = Keys.Enter Then
                If IsNumeric(txt_NotaFiscal.Text) Then
                    ' Clearing txt_DescCampo defeats the unchanged-value check in Validating, so
                    ' Enter always repeats the lookup even for the same number.
                    txt_DescCampo = ""
                    Dim Cancela As New System.ComponentModel.CancelEventArgs
                    ' The CancelEventArgs is created here and then discarded, so setting Cancel
                    ' inside Validating has no effect on this manual call.
                    txt_NotaFiscal_Validating(Me, Cancela)
                End If
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_NotaFiscal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NotaFiscal.KeyPress
        ' Every typed character passes through Numeros, and its result replaces the key character
        ' before it reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_NotaFiscal_Validating(sender As Object, e As CancelEventArgs) Handles txt_NotaFiscal.Validating

        Try
            ' Equivale ao Antigo ( When A_LostFocus )
            If Not IsNumeric(txt_NotaFiscal.Text) Then
                ' Non-numeric text is cleared and flagged, but Cancel is not set, so focus can
                ' still leave the box.
                txt_NotaFiscal.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_NotaFiscal, "Nota Fiscal deve ser informada.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' An unchanged value skips the database lookup. The Enter key and lookup-button paths
            ' empty txt_DescCampo first so they always search.
            If txt_NotaFiscal.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_NotaFiscal.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal."
                System.Windows.Forms.Application.DoEvents()

                Dim RstNotas_Entrada As New ADODB.Recordset
                Dim Comando As String = ""

                Dim Condicao As String = "NR_DOCUMENTO = " & txt_NotaFiscal.Text

                ' The returned text is appended right after the number, so it must be empty or
                ' begin with its own " AND" clause to keep the WHERE valid.
                Condicao += ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()

                With RstNotas_Entrada
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Comando = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE " & Condicao
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                    Me.Name,
                                    0,
                                    RstNotas_Entrada,
                                    Comando
                                   )

                    Comando = String.Empty

                    ' When the invoice is missing, the error icon is shown. During a real
                    ' Validating event, e.Cancel keeps focus in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NotaFiscal, "Nenhum Registro com este número", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' An empty message clears any earlier error icon before the search runs.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NotaFiscal, "", ErrorIconAlignment.MiddleLeft)
                        Pesquisar()
                    End If

                    .Close()
                End With

                RstNotas_Entrada = Nothing

                ' The confirmation label gets the typed number whether or not the invoice was
                ' found.
                lab_nota_confirma.Text = txt_NotaFiscal.Text

                frm_Principal.st_Status.Text = "Pronto."
                System.Windows.Forms.Application.DoEvents()
            Else
                txt_NotaFiscal.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_NotaFiscal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_NotaFiscal_Click(sender As Object, e As EventArgs) Handles btn_NotaFiscal.Click
        Try
            ' frm_Nome records this form's name before the lookup form opens. The Shown handler
            ' also copies it to frm_Chamou when that is empty, and FormClosed clears both.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqNotaFiscal_Entrada, "frm_PesqNotaFiscal_Entrada", False, False)

            ' After the lookup returns, a numeric value in the box goes through the same forced
            ' validation as the Enter key.
            If IsNumeric(txt_NotaFiscal.Text) Then
                txt_DescCampo = ""
                Dim Cancela As New System.ComponentModel.CancelEventArgs
                txt_NotaFiscal_Validating(Me, Cancela)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
