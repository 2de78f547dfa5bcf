' Builds the stock-versus-purchases-versus-billing report for the current user. The form collects
' a date range, one or more company and branch codes, and optional product filters. When the print
' key is pressed, Estoque_Geral validates the inputs and joins the filters into a positional
' argument list. It then deletes this user's rows from TMP_MATERIAIS_ESTOQUE_COMPRAS_FATURAMENTO
' and runs SP_MATERIAIS_ESTOQUE_COMPRAS_FATURAMENTO once per branch. Relatorio then opens the
' layout filtered on the same Codigo_Usuario. Load must run first, because it assigns the
' _contexto that Relatorio queries and fills the default period, company and branch.
Imports System.Drawing.Printing
Imports ADODB

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Conexoes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD.Tabelas.Formularios
Imports System.Linq.Expressions
Imports nMivorio.TabOrder
Imports Ninject

Partial Public Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits Form

#Region "Rotinas"
    ''' <summary>
    ''' Passes this form's choices to the main form's shared report fields and opens the layout. In
    ''' the shown code it runs only at the end of Estoque_Geral, after the temporary table has been
    ''' filled.
    ''' </summary>
    Private Sub Relatorio()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' A blank or whitespace-only custom report name resets the main form's field to "", so
            ' a name left by an earlier report is not carried over.
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If

            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text

            ' The index is passed as-is, so it is -1 when nothing is selected in cmb_Modelo.
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex

            ' Only the exact text "Gráfico" gives style 1. Any other text, including an empty
            ' combo, gives style 2.
            If cmb_Modo_Impressao.Text = "Gráfico" Then
                Imp_Estilo = 1
            Else
                Imp_Estilo = 2
            End If

            ' frm_Chamou carries this form's name only while Centra_Relatorio runs and is cleared
            ' right after the call.
            frm_Chamou = Me.Name

            ' Limits the report to the current user's rows, the same key used by the DELETE and
            ' the stored procedure calls in Estoque_Geral. For user 7 this reads
            ' "{TMP_MATERIAIS_ESTOQUE_COMPRAS_FATURAMENTO.CD_USUARIO} = 7".
            Ds_Formula_Relatorio = "{TMP_MATERIAIS_ESTOQUE_COMPRAS_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario

            ' The layout file comes from the Formulario row whose DescricaoNomeForm matches this
            ' form's name. A missing row or an empty name falls back to the default layout below.
            Dim nomeRelatorio As String = _contexto.BuscarTodosRegistros(Of Formulario)(Function(x) x.DescricaoNomeForm = Me.Name).Select(Function(x) x.DescricaoNomeRelatorio).FirstOrDefault()

            If String.IsNullOrEmpty(nomeRelatorio) Then
                nomeRelatorio = "rel_Estoque_Geral_Compra_Faturamento.lay"
            End If

            ' Only the layout file, the window caption and the fixed title vary here. The
            ' remaining arguments are passed empty.
            Call Centra_Relatorio(nomeRelatorio, Me.Text, "RELATÓRIO DE ESTOQUE GERAL - COMPRAS x FATURAMENTO", Nothing, "", 0)

            frm_Chamou = ""

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to 0 raises an exception when the combo has no items, and that
    ''' exception is reported through Trata_Erros.
    ''' </summary>
    Private Sub Configura_Layout_Combo_Relatorios()
        Try
            cmb_Layout.SelectedIndex = 0

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes every filter button, panel and text box visible after Habilita_Campo runs on the whole
    ''' form.
    ''' </summary>
    Private Sub Configura_Filtros()
        Try
            Call Habilita_Campo(1, Me)

            pnl_Localizacao_Estoque.Visible = True
            txt_Localizacao_Estoque.Visible = True

            pnl_Status_Produto.Visible = True
            cmb_Status_Produto.Visible = True

            btn_Produto.Visible = True
            pnl_Produto.Visible = True
            txt_Produto.Visible = True

            btn_SubGrupo.Visible = True
            pnl_SubGrupo.Visible = True
            txt_SubGrupo.Visible = True

            btn_Grupo.Visible = True
            pnl_Grupo.Visible = True
            txt_Grupo.Visible = True

            btn_Fornecedor_Principal.Visible = True
            pnl_Fornecedor_Principal.Visible = True
            txt_Fornecedor_Principal.Visible = True

            btn_Marca.Visible = True
            pnl_Marca.Visible = True
            txt_Marca.Visible = True

            btn_Tipo.Visible = True
            pnl_Tipo.Visible = True
            txt_Tipo.Visible = True

            btn_Classificacao.Visible = True
            pnl_Classificacao.Visible = True
            txt_Classificacao.Visible = True

            btn_Localizacao_Estoque_Cadastro.Visible = True
            pnl_Localizacao_Estoque_Cadastro.Visible = True
            txt_Localizacao_Estoque_Cadastro.Visible = True

            btn_Tipo_Item.Visible = True
            pnl_Tipo_Item.Visible = True
            txt_Tipo_Item.Visible = True
            ' Only the item-type filter is cleared here. The other filters keep whatever text they
            ' already hold.
            txt_Tipo_Item.Text = ""

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the inputs, refills the user's temporary rows branch by branch, and then opens the
    ''' report.
    ''' </summary>
    Private Sub Estoque_Geral()
        Try
            Dim vl_Filtros As String
            Dim Vetor_Filial() As String

            Dim X As Integer

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' The checks below only mark controls on the ErrorProvider and do not exit. Every
            ' problem is flagged before the single check that stops the run.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Informe ao menos uma Filial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The dates are compared only when both parse. A start date of 10/05 with an end date
            ' of 01/05 flags the start field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Any flagged control stops the run before the loading indicator starts, and focus
            ' moves to the first error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' The loading indicator opened here is closed by Loading_Fim after the procedure loop.
            Call Loading_Inicia(False)

            ' vl_Filtros holds every procedure argument after the branch code, in this fixed
            ' order: companies, start date, end date, user, product, subgroup, group, brand,
            ' classification, registered location, stock location, main supplier, status, item
            ' type and type. The procedure receives them by position, so this order must match its
            ' parameters.
            vl_Filtros = ""

            If Trim(ed_Empresa.Text) <> "" Then
                ' Each company code separated by ";" goes through CLng. "1;3" becomes "1,3", and
                ' an empty piece, such as one left by a trailing ";", makes CLng throw.
                vl_Filtros = vl_Filtros & String.Join(",", Split(ed_Empresa.Text, ";").Select(Function(v) CLng(v).ToString()))
            Else
                vl_Filtros = vl_Filtros & "NULL"
            End If

            If IsDate(txt_DtInicial.Text) Then
                ' The dates are sent quoted, exactly as typed, so the database interprets the
                ' text.
                vl_Filtros = vl_Filtros & ", " & "'" & txt_DtInicial.Text & "'"
            Else
                Exit Sub
            End If

            If IsDate(txt_DtFinal.Text) Then
                vl_Filtros = vl_Filtros & ", " & "'" & txt_DtFinal.Text & "'"
            Else
                Exit Sub
            End If

            ' The user code goes in unquoted, and it identifies the rows this run produces.
            vl_Filtros = vl_Filtros & ", " & Codigo_Usuario

            ' For the multi-value text filters, ";" becomes "," and each apostrophe is doubled so
            ' the value stays one quoted literal. For example, A'B;C becomes 'A''B,C'.
            If Trim(txt_Produto.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Produto.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_SubGrupo.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Grupo.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            If Trim(txt_Marca.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Marca.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            If Trim(txt_Classificacao.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Classificacao.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Localizacao_Estoque_Cadastro.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            ' The stock location only has its apostrophes doubled, so any ";" reaches the
            ' procedure unchanged, unlike the other text filters.
            If Trim(txt_Localizacao_Estoque.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Localizacao_Estoque.Text.Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            If Trim(txt_Fornecedor_Principal.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Fornecedor_Principal.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            ' Index 0 sends 1, index 1 sends 0, and any other index, including -1 when nothing is
            ' selected, sends NULL.
            Select Case cmb_Status_Produto.SelectedIndex
                Case 0
                    vl_Filtros = vl_Filtros & ", 1"

                Case 1
                    vl_Filtros = vl_Filtros & ", 0"

                Case Else
                    vl_Filtros = vl_Filtros & ", NULL"
            End Select

            If Trim(txt_Tipo_Item.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Tipo_Item.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                vl_Filtros = vl_Filtros & ", '" & txt_Tipo.Text.Replace(";", ",").Replace("'", "''") & "'"
            Else
                vl_Filtros = vl_Filtros & ", NULL"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only the current user's rows are removed, so other users' data stays in the table.
            ' The DELETE runs once, before the loop, so nothing here clears what earlier branches
            ' produced.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_COMPRAS_FATURAMENTO " & " WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            Application.DoEvents()

            ' A branch field of "1;2" runs the procedure twice, with 1 and then 2, and passes the
            ' same vl_Filtros each time.
            Vetor_Filial = Split(ed_Filial.Text, ";")

            For X = 0 To Vetor_Filial.Count - 1
                ' Removes any #TEMP still held by this connection's session, so every procedure
                ' call starts without it.
                CnBanco.Execute(" IF OBJECT_ID('TempDB.dbo.#TEMP') IS NOT NULL " & vbTab & "DROP TABLE #TEMP")
                ' CLng turns each branch piece into a number, and an empty or non-numeric piece
                ' throws before the procedure runs.
                CnBanco.Execute("SP_MATERIAIS_ESTOQUE_COMPRAS_FATURAMENTO " & CLng(Vetor_Filial(X)) & "," & vl_Filtros)
            Next

            vl_Filtros = String.Empty

            Call Loading_Fim(False)

            ' The report opens only after every branch has been processed.
            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Teclas"
    ''' <summary>
    ''' Handles the exit and print keys for the whole form. e.Shift = 0 holds when Shift is not
    ''' pressed.
    ''' </summary>
    Private Sub frm_Rel_Materiais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Sair / Esc
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                ' Setting Handled to False leaves the key unconsumed.
                e.Handled = False

                Close()

                Exit Sub
            End If

            ' Imprimir / F5
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Try
                    ' Product text that is neither numeric nor contains ";" is discarded. "ABC"
                    ' becomes "", while "12" and "12;15" are kept.
                    If Not IsNumeric(txt_Produto.Text) Then
                        If InStr(txt_Produto.Text, ";") = 0 Then
                            txt_Produto.Text = ""
                        End If
                    End If

                    ' Estoque_Geral catches its own exceptions, so the default cursor below is
                    ' restored even when generation fails.
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()

                    Estoque_Geral()

                    Cursor.Current = Cursors.Default
                    Application.DoEvents()

                Catch ex As Exception

                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Rel_Materiais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões"

    ''' <summary>
    ''' Setup order matters here. _contexto is assigned last, so an exception earlier in Load leaves
    ''' it unset, and Relatorio would then fail to query it.
    ''' </summary>
    Private Sub frm_Rel_Materiais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Schema = TabOrderManager.TabScheme.AcrossFirst

            TOrder.SetTabOrder(Schema)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Configuracoes_Formulario(Me)

            Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

            ' Characters 1–10 of the period text become the start date, and up to 24 characters
            ' from position 14 become the end date. This assumes a 10-character date followed by a
            ' 3-character separator.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            ' When the report combo reads "Inventário", both dates become the end date.
            Select Case (cmb_Relatorio.Text)
                Case "Inventário"
                    txt_DtInicial.Text = txt_DtFinal.Text
            End Select

            ' The company and branch start from the session codes.
            ed_Empresa.Text = Codigo_Empresa

            ed_Filial.Text = Codigo_Filial

            ' The descriptions are looked up only for numeric codes. The branch lookup is nested,
            ' so it also needs a numeric company code.
            If IsNumeric(ed_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & CLng(ed_Empresa.Text).ToString(), "", "")

                If IsNumeric(ed_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CLng(ed_Filial.Text).ToString() & " AND CD_EMPRESA = " & CLng(ed_Empresa.Text).ToString(), "", "")
                End If
            End If
            ' Reads this configuration column once per load into a form field.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            'Filtros Desabilitados
            cmb_Layout.Enabled = False
            ' Both combos keep the values they were loaded with, and the user cannot change them.
            cmb_Relatorio.Enabled = False

            _contexto = IoC.Kernel.Get(Of BancoContexto)()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key as a keystroke, so closing goes through the same KeyDown path as
            ' pressing the key. The braces are the SendKeys form for a named key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Empresa"
    Private Sub ed_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.GotFocus
        Call ComFocus(Me, Me.ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Empresa.LostFocus
        Call SemFocus(Me, Me.ed_Empresa, 1)
    End Sub

    Private Sub ed_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Empresa.KeyPress
        ' Each typed character is replaced by the character NumerosP returns for its code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            ' The search key opens the company search just as a click on the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
        Try
            ' Text equal to txt_DescCampo is left unvalidated.
            If ed_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only a numeric code is checked against TBL_EMPRESAS. Text such as "1;3" is not
            ' numeric, so it clears the label and the error without a lookup.
            If IsNumeric(ed_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Tb_Empresa As New ADODB.Recordset
                Dim vl_Sql As String

                With Tb_Empresa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set before the open so that RecordCount below
                    ' returns the real row count.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    vl_Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & CLng(ed_Empresa.Text).ToString()
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Empresa, vl_Sql)

                    vl_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' An unknown code cancels validation and keeps focus in the field until it
                        ' is corrected.
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        ' An empty message clears any error previously set on the field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Tb_Empresa = Nothing
            Else
                lbl_Empresa.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' The first 17 characters of this form's name, "frm_Rel_Materiais", are stored in
            ' frm_Nome.
            frm_Nome = Mid(Me.Name, 1, 17)

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

            ' Only a positive search result replaces the code. BuscarNome runs either way and
            ' refreshes the label from whatever the field holds.
            If Codigo_Pesquisado > 0 Then
                ed_Empresa.Text = Codigo_Pesquisado
            End If

            Call BuscarNome(ed_Empresa, lbl_Empresa, "TBL_EMPRESAS", "CD_EMPRESA", "DS_EMPRESA", "", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Filial"
    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, Me.ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, Me.ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Each typed character is replaced by the character NumerosP returns for its code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' The search key opens the branch search just as a click on the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
