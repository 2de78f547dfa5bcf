' Builds and runs purchase-side reports from a filter form: the user sets a date range and
' optional code filters, and a print keystroke picks the routine to run from the report and layout
' combos. For "Outras Entradas", the filters are validated through the main form's ErrorProvider
' and joined into one SQL WHERE string. That filter copies this user's rows from
' SRE_REL_OUTRAS_ENTRADAS into TMP_OUTRAS_ENTRADAS before Relatorio is called. Load must run
' first: it creates _adequacaoRamoAtividade, which the key dispatch uses to match combo captions,
' and fills in default dates, company and branch. Field handlers check the company code against
' the database and open lookup forms.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.Cadastros
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade

Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All three date checks run before Verifica_ErrorProvider, so every bad field is flagged in
    ''' one pass rather than one at a time.
    ''' </summary>
    Private Sub Outras_Entradas()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents

            If IsDate(txt_DtInicial.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtFinal.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Both dates must parse before CDate is applied, otherwise the comparison below would
            ' throw.
            If IsDate(txt_DtInicial.Text) = True And IsDate(txt_DtFinal.Text) = True Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' The range error is placed on the initial-date field, so focus returns there
                    ' rather than to the final date.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            ' Only entries with CD_ENTRADA above zero and CD_STATUS equal to 2 are ever included,
            ' whatever the user filters.
            Dim Ds_Filtro As String = "(CD_ENTRADA > 0) AND (CD_STATUS = 2)"
            ' Dates are written as yyyy-MM-dd text so SQL Server reads them the same way
            ' regardless of the client's regional format; BETWEEN includes both endpoint values.
            Ds_Filtro = Ds_Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"


            ' Each optional filter is appended only when its field is non-blank, and
            ' Filtro_Codigos turns the field text into the clause for that column.
            If Trim(ed_Empresa.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text)
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text)
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
            End If

            If Trim(txt_Transportador.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_TRANSPORTADOR", txt_Transportador.Text)
            End If

            If Trim(txt_Produto.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
            End If

            If Trim(txt_CME.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_CME", txt_CME.Text)
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_GRUPO", txt_Grupo.Text)
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text)
            End If

            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND " & Filtro_Codigos("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
            End If

            If Trim(txt_CFOP.Text) <> "" Then
                ' Quotes are doubled first, then each semicolon becomes an OR alternative, so
                ' "A;B" yields (DS_CFOP = 'A' OR DS_CFOP = 'B').
                Ds_Filtro = Ds_Filtro & " AND (DS_CFOP = '" & Replace(Replace(txt_CFOP.Text, "'", "''"), ";", "' OR DS_CFOP = '") & "')"
            End If

            If Trim(txt_NrDocumento.Text) <> "" Then
                ' Document number is an exact match with embedded quotes doubled.
                Ds_Filtro = Ds_Filtro & " AND  (NR_DOCUMENTO = '" & Replace(txt_NrDocumento.Text, "'", "''") & "')"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents

            ' TMP_OUTRAS_ENTRADAS is shared and keyed by CD_USUARIO, so only this user's earlier
            ' rows are removed, and repeated runs do not pile up.
            CnBanco.Execute("DELETE FROM DBO.TMP_OUTRAS_ENTRADAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Entrada Diversas."
            Application.DoEvents


            ' The column lists are matched by position: CD_ENTIDADE fills CD_FORNECEDOR,
            ' DS_NATUREZA fills DS_NATUREZA_OPERACAO, VL_ICMS_SUBST fills VL_ICMS_SUBSTITUICAO,
            ' VL_FRETEAP is always 0 and VL_FRETE goes to VL_FRETENF. Any column added to one list
            ' must go in the same place in the other.
            CnBanco.Execute("INSERT INTO DBO.TMP_OUTRAS_ENTRADAS(CD_USUARIO,          CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CME, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_IPI, VL_PIS, VL_COFINS, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, VL_ROYALTIES) " &
                                                                        "SELECT" & vbTab & "                         " & Codigo_Usuario & " , CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CME, CD_ENTIDADE,   CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA, " & vbTab & "     DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, " & vbTab & "     VL_IPI, VL_PIS, VL_COFINS, 0,          VL_FRETE,   VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, VL_ROYALTIES " &
                                                                        "FROM DBO.SRE_REL_OUTRAS_ENTRADAS " &
                                                                        "WHERE (" & Ds_Filtro & ")")


            Ds_Filtro = String.Empty
            Loading_Fim(False)

            ' When Busca_RecordCount returns False the report is not opened and the method returns
            ' early.
            If Busca_RecordCount("TMP_OUTRAS_ENTRADAS", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            End If

            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The method name is appended so the logged error shows which report routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level key handler: the exit key closes the form, and the print key runs the report
    ''' picked in cmb_Relatorio, both only when Shift is not held.
    ''' </summary>
    Private Sub frm_Rel_Compras_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()

                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Try
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()

                    Select Case cmb_Relatorio.Text
                        ' Several captions go through FormatarMensagemRamoAtividade, so the combo
                        ' text must equal the adapted caption for the company's line of business;
                        ' text that matches no case runs nothing.
                        Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Compras")
                            ' Only the purchases report has layout variants; any layout other than
                            ' the two named ones falls back to Compras.
                            Select Case cmb_Layout.Text
                                Case "Números de Série"
                                    Call Compras_Numero_Series()

                                Case "Centro de Custo"
                                    Call Compras_Custos()

                                Case Else
                                    Call Compras()
                            End Select

                        Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Outras Entradas")
                            Call Outras_Entradas()

                        Case "Impostos Retidos"
                            Call Impostos_Retidos()

                        Case "Cotação"
                            Call Cotacao()

                        Case "Solicitação"
                            Call Solicitacao()

                        Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Ordem de Compra")
                            Call Ordem_Compra()

                    End Select

                    Cursor.Current = Cursors.Default
                    Application.DoEvents()
                Catch ex As Exception
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Rel_Compras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the services from the IoC kernel with the current user, branch and company codes;
    ''' _adequacaoRamoAtividade must exist before any print key is handled.
    ''' </summary>
    Private Sub frm_Rel_Compras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
            _contextoRepositorio = RepositorioBaseEmpresarial.ObterInstancia

            _departamentoServicoRepositorio = New DepartamentoServico(_contextoIoc, CInt(Codigo_Usuario), CInt(Codigo_Filial), CInt(Codigo_Empresa))
            _adequacaoRamoAtividade = New AdequacaoRamoAtividadeServico(_contextoIoc, CInt(Codigo_Empresa))

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)

            ' The custom report name returned for this form is kept in Ds_Nome_Relatorio.
            Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

            ' The main form's period text is split by position: characters 1 to 10 become the
            ' initial date, and the text from character 14 on becomes the final date. This assumes
            ' two 10-character dates with three characters between them.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            ' Company and branch default to the session's current codes.
            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial

            ' Descriptions are looked up only for numeric codes, and the branch lookup also needs
            ' a numeric company because the branch key includes CD_EMPRESA.
            If IsNumeric(ed_Empresa.Text) = True Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text, "", "")
                If IsNumeric(ed_Filial.Text) = True Then

                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & ed_Empresa.Text, "", "")
                End If
            End If

            ' Both combos are disabled, so the report and layout already shown in them cannot be
            ' changed by the user.
            cmb_Layout.Enabled = False
            cmb_Relatorio.Enabled = False

            ' For the purchases report the status filter defaults to 2, shown as
            ' concluded/invoiced.
            If cmb_Relatorio.Text = _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Compras") Then
                txt_Status.Text = "2"
                lbl_Status.Text = "CONCLUÍDO/FATURADO"

            End If

            ' The system-wide setting is read once at load and kept in
            ' validarFiliaisCarteiraPagamento.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Eventos da ToolBar"
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' The exit button sends the exit key instead of closing directly, so closing goes
            ' through the same KeyDown path as the keyboard.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Código da Empresa/Filial"
    ''' <summary>
    ''' Shows the field's hint text while it has focus; SemFocus undoes this when focus leaves.
    ''' </summary>
    Private Sub ed_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.GotFocus
        Call ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.LostFocus
        Call SemFocus(Me, ed_Empresa, 1)
    End Sub

    Private Sub ed_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Empresa.KeyPress
        ' Each typed character is run through Numeros by its character code, and the returned code
        ' replaces the key the user pressed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            ' The search key opens the same lookup as the company button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a numeric company code against TBL_EMPRESAS. An unknown code sets an error and
    ''' cancels validation so focus stays in the field. Non-numeric or blank text clears the
    ''' description and the error.
    ''' </summary>
    Private Sub ed_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
        Try
            ' Text equal to txt_DescCampo is left unvalidated.
            If ed_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbPesquisa As New Recordset
                Dim Ds_SQL As String

                With TbPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Concatenating the code into the SQL relies on the IsNumeric check above.
                    Ds_SQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & ed_Empresa.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Ds_SQL)
                    Ds_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description label is updated only when the code exists.
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        ' An empty message clears any earlier error on the field, so
                        ' Verifica_ErrorProvider stops counting it.
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both paths before it is released.
                    .Close()
                End With

                TbPesquisa = Nothing
            Else
                lbl_Empresa.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' Mid with 15 characters keeps the whole name here, since "frm_Rel_Compras" is exactly
            ' 15 characters long; it is stored in frm_Nome before the lookup opens.
            frm_Nome = Mid(Me.Name, 1, 15)

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 15)

            ' Opens the branch lookup the same way as the company lookup, after setting frm_Nome.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Código da Entidade"
    ''' <summary>
    ''' Entity field handlers follow the same pattern as the company field: hint on focus, key
    ''' filtering and search key.
    ''' </summary>
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the entity lookup through btn_Entidade_Click.
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
