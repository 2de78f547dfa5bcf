' Handles the input events for one group of fields on the materials form. Four code fields
' (classification, accounting account, stock location and fractioned material) follow one pattern:
' KeyPress filters each keystroke, the Cd_Campo_Pesq key triggers the matching search button, and
' Validating looks the code up in the database. A successful lookup fills the description label; a
' failed one sets an error icon and cancels leaving the field. Search buttons store the shared
' frm_Nome before opening a search form, and detail buttons open their forms only when txt_Codigo
' holds a material that Busca_Count finds. Two loaders copy company and branch settings into
' shared variables.
Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

#Region "Classificação Fiscal de Materiais (NCM)"

    Private Sub txt_Classificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq behaves like clicking the search button. The
            ' KeyEventArgs can be passed on because it derives from EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            ' Errors are not rethrown; the message and this handler's name go to Trata_Erros, so
            ' the keystroke is simply lost.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' The typed character is replaced by whatever code Numeros returns for it, so the box
        ' receives Numeros' choice rather than the raw key.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Classificacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup entirely, leaving the label and error
            ' icon as they were.
            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, skips the query and goes to the Else
            ' branch, which clears the description and the error.
            If IsNumeric(txt_Classificacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rs As New ADODB.Recordset
                Dim Sql As String

                With Rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below return the real row
                    ' count; a server-side forward-only cursor can report -1 instead.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The typed code is appended directly as a numeric literal, so only the
                    ' numeric check above guards its form. For example, 8471 becomes WHERE
                    ' CD_CLASSIFICACAO = 8471.
                    Sql = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " &
                    txt_Classificacao.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Sql)

                    Sql = String.Empty

                    ' With no matching row, the error icon is shown and e.Cancel keeps focus in
                    ' the box until the code is valid or the text is no longer numeric.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhuma Marca com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match, the first row's description goes to the label and the error
                        ' text is reset to empty, which clears any earlier icon on this box.
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                ' The recordset is closed inside the With block before its reference is dropped.
                ' An exception before Close skips both steps and goes to the Catch.
                Rs = Nothing
            Else
                lbl_Classificacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Classificacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Classificacao.Click
        Try
            ' frm_Nome is shared state that is set before the search form opens. The
            ' "_Classificacao" suffix tells this caller apart from the other searches started from
            ' this form.
            frm_Nome = Me.Name & "_Classificacao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Ficha Técnica"

    Private Sub btn_FichaTecnica_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FichaTecnica.Click
        ' Non-numeric codes and codes that Busca_Count does not find in TBL_MATERIAIS both do
        ' nothing, so the detail form never opens for an unsaved material.
        If IsNumeric(txt_Codigo.Text) = True Then
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                ' The same Centra_Detalhamento call with argument 3 is used by every detail button
                ' in this file. Only the target form differs.
                Call Centra_Detalhamento(frm_Materiais_Ficha_Tecnica, 3)
            End If
        End If
    End Sub

#End Region

#Region "Número Certificado"

    Private Sub txt_NrCertificado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCertificado.GotFocus
        Call ComFocus(Me, txt_NrCertificado, "Número do Certificado.", 0)
    End Sub

    Private Sub txt_NrCertificado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCertificado.KeyPress
        ' Letras receives the character and False and returns the character that is actually
        ' entered; the UF field below uses the same call.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrCertificado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCertificado.LostFocus
        Call SemFocus(Me, txt_NrCertificado, 1)
    End Sub

#End Region

#Region "UF Certificado"

    Private Sub txt_UFCertificado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFCertificado.GotFocus
        Call ComFocus(Me, txt_UFCertificado, "UF do Certificado.", 0)
    End Sub

    Private Sub txt_UFCertificado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UFCertificado.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_UFCertificado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFCertificado.LostFocus
        Call SemFocus(Me, txt_UFCertificado, 1)
    End Sub

#End Region

    Private Sub mnu_Historico_Markup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Historico_Markup.Click
        ' The markup history opens only when the registration-date label holds a valid date.
        ' frm_Nome is set to the bare form name first.
        If IsDate(lbl_DtCadastro.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_PesqMateriais_Historico_Markup, 3)
        End If
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

#Region "Valor Pauta"

    Private Sub txt_Valor_Pauta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Valor_Pauta.GotFocus
        Call ComFocus(Me, txt_Valor_Pauta, "Valor de Pauta.", 0)
    End Sub

    Private Sub txt_Valor_Pauta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Valor_Pauta.KeyPress
        ' NumerosD gets the current text of the focused control as well as the key code, so
        ' whether a key is accepted can depend on what is already typed.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Valor_Pauta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Valor_Pauta.LostFocus
        Call SemFocus(Me, txt_Valor_Pauta, 1)
    End Sub

    Private Sub txt_Valor_Pauta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Valor_Pauta.Validating
        Try
            ' Text equal to txt_DescCampo returns early; otherwise Formata_Campos runs every time
            ' the value field validates, and it never cancels the move.
            If txt_Valor_Pauta.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) = True Then
            ' The change log opens only for a numeric code that Busca_Count reports as present,
            ' with frm_Nome set to the plain form name before the call.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the current company's row from TBL_EMPRESAS, keyed by Codigo_Empresa, and stores its
    ''' type code in the shared Cod_Tipo_Empresa.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            ' DoEvents repaints the status bar so the waiting message shows before the query runs.
            Application.DoEvents()

            Dim Rs As New ADODB.Recordset
            Dim Sql As String

            With Rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT NR_TIPO_EMPRESA, X_USA_CONTROLE_LOTES, X_USA_TIPO_EMBALAGEM, X_NATUREZA_ESTOQUE_USUARIO " &
                "FROM DBO.TBL_EMPRESAS " &
                "WHERE CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Sql)

                Sql = String.Empty

                ' Only NR_TIPO_EMPRESA is read from the row. If no row matches Codigo_Empresa,
                ' reading the field raises an error that the Catch passes to Trata_Erros, and
                ' Cod_Tipo_Empresa keeps its old value.
                Cod_Tipo_Empresa = .Fields("NR_TIPO_EMPRESA").Value

                .Close()
            End With

            Rs = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the number of decimal places for unit values from the branch row keyed by both
    ''' Codigo_Filial and Codigo_Empresa.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            Dim Rs As New ADODB.Recordset
            Dim Sql As String

            With Rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO " &
                "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Sql)

                Sql = String.Empty

                ' A null or non-numeric column fails IsNumeric, so all three decimal-place
                ' variables keep their previous values instead of being overwritten.
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then
                    ' One column drives three settings: if the column holds 4, the sale value,
                    ' pauta value and minimum sale value all use 4 decimal places.
                    Numero_Casas_Decimais_VlVenda = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Numero_Casas_Decimais_Valor_Pauta = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Numero_Casas_Decimais_VlVenda_Minimo = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                End If

                .Close()
            End With

            Rs = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CodigoDoProdutoNoFornecedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CodigoDoProdutoNoFornecedor.Click
        If IsNumeric(txt_Codigo.Text) = True Then
            ' Like the other detail buttons, the supplier code form opens only after the material
            ' code is confirmed to exist.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                Call Centra_Detalhamento(frm_Materiais_Fornecedor, 3)
            End If
        End If
    End Sub

    Private Sub txt_Localizacao_Estoque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque.GotFocus
        Call ComFocus(Me, txt_Localizacao_Estoque, "Localização no Estoque.", 0)
    End Sub

    Private Sub txt_Localizacao_Estoque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque, 1)
    End Sub

    Private Sub btn_ProdutosGenericos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ProdutosGenericos.Click
        If IsNumeric(txt_Codigo.Text) = True Then
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                Call Centra_Detalhamento(frm_Materiais_Genericos, 3)
            End If
        End If
    End Sub

    Private Sub txt_Conta_Ctb_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Ctb.GotFocus
        Call ComFocus(Me, txt_Conta_Ctb, "Código da Conta Contábil Crédito para vendas a Vista.", 0)
    End Sub

    Private Sub txt_Conta_Ctb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Ctb.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key hands off to btn_ContaCtb_Click, which opens the
                ' chart-of-accounts search.
                btn_ContaCtb_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Ctb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Ctb.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Ctb_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Ctb.LostFocus
        Call SemFocus(Me, txt_Conta_Ctb, 1)
    End Sub

    Private Sub txt_Conta_Ctb_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Ctb.Validating
        Try
            If txt_Conta_Ctb.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric or empty text clears lbl_ContaCtb and the error instead of querying.
            If IsNumeric(txt_Conta_Ctb.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Dim Rs As New ADODB.Recordset
                Dim Sql As String

                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The account must match the typed code, belong to Codigo_Empresa and have
                    ' X_TIPO = 0. A code that exists under another company or another X_TIPO
                    ' counts as not found.
                    Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Ctb.Text & " " &
                    "AND CD_EMPRESA = " & Codigo_Empresa & " " &
                    "AND X_TIPO = 0"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Sql)

                    Sql = String.Empty

                    ' No matching account shows the error and sets e.Cancel, holding focus in the
                    ' account box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb, "Nenhum Registro Encontrado com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match, DS_CONTA from the first row becomes the label text and any
                        ' previous error icon is cleared.
                        lbl_ContaCtb.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rs = Nothing
            Else
                lbl_ContaCtb.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ContaCtb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ContaCtb.Click
        Try
            ' The "_AVista" suffix on frm_Nome marks which field the plan-of-accounts search was
            ' opened for.
            frm_Nome = Me.Name & "_AVista"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_DadosAdicionais_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DadosAdicionais.Click
        If IsNumeric(txt_Codigo.Text) = True Then
            ' The additional data form opens only for a numeric code that Busca_Count finds in
            ' TBL_MATERIAIS.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                Call Centra_Detalhamento(frm_Materiais_Dados_Adicionais, 3)
            End If
        End If
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus
        Call ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key on the location code field calls the location search button
                ' handler directly.
                btn_Localizacao_Estoque_Cadastro_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating
        Try
            If txt_Localizacao_Estoque_Cadastro.Text = txt_DescCampo Then Exit Sub

            ' As in the other lookups, non-numeric text clears the description label and error
            ' without querying.
            If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização Estoque."
                Application.DoEvents()

                Dim Rs As New ADODB.Recordset
                Dim Sql As String

                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Unlike the account lookup, this query filters only by CD_LOCALIZACAO, with
                    ' no company condition.
                    Sql = "SELECT DS_LOCALIZACAO FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE WHERE CD_LOCALIZACAO = " & txt_Localizacao_Estoque_Cadastro.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Sql)

                    Sql = String.Empty

                    ' An unknown location code shows the error and cancels validation, keeping
                    ' focus in the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_LOCALIZACAO from the first matching row fills the label, and the
                        ' error text is reset.
                        lbl_Localizacao_Estoque_Cadastro.Text = .Fields("DS_LOCALIZACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rs = Nothing
            Else
                lbl_Localizacao_Estoque_Cadastro.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Localizacao_Estoque_Cadastro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click
        Try
            ' frm_Nome is set to the bare form name here, with no suffix, before the location
            ' search opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, "frm_Materiais_Localizacao_Estoque", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Caracteristicas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Caracteristicas.Click
        If IsNumeric(txt_Codigo.Text) = True Then
            ' The characteristics form follows the same rule as the other detail buttons: a
            ' numeric code that Busca_Count counts above zero.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                Call Centra_Detalhamento(frm_Materiais_Caracteristicas, 3)
            End If
        End If
    End Sub

#Region "Material Fracionado"

    Private Sub txt_Material_Fracionado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material_Fracionado.GotFocus
        Call ComFocus(Me, txt_Material_Fracionado, "Código do Produto Fracionado.", 0)
    End Sub

    Private Sub txt_Material_Fracionado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material_Fracionado.LostFocus
        Call SemFocus(Me, txt_Material_Fracionado, 1)
    End Sub

    Private Sub txt_Material_Fracionado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Material_Fracionado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key on the fractioned material field opens the general materials
                ' search through its button handler.
                btn_Material_Fracionado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Material_Fracionado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Material_Fracionado.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Material_Fracionado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Material_Fracionado.Validating
        Try
            If txt_Material_Fracionado.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric input clears lbl_Material_Fracionado and the error and skips the lookup.
            If IsNumeric(txt_Material_Fracionado.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material Fracionado."
                Application.DoEvents()

                Dim Rs As New ADODB.Recordset
                Dim Sql As String

                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is looked up in SEL_MATERIAIS, the same source used for materials
                    ' in general, filtered only by CD_MATERIAL.
                    Sql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Material_Fracionado.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Sql)

                    Sql = String.Empty

                    ' A material code with no row shows the error and sets e.Cancel. A found code
                    ' fills the label with DS_MATERIAL and clears the error.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Material_Fracionado, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Material_Fracionado.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Material_Fracionado, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rs = Nothing
            Else
                lbl_Material_Fracionado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Material_Fracionado, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Material_Fracionado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Material_Fracionado.Click
        Try
            ' The general materials search is reused here; the "_Fracionado" suffix on frm_Nome
            ' separates this caller from other uses of frm_PesqMateriais.
            frm_Nome = Me.Name & "_Fracionado"
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Número da Densidade"

    Private Sub txt_NrDensidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDensidade.GotFocus
        Call ComFocus(Me, txt_NrDensidade, "Densidade do Produto.", 0)
    End Sub

    Private Sub txt_NrDensidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDensidade.LostFocus
        ' SemFocus receives 2 for the density field, where every other field in this file passes
        ' 1.
        Call SemFocus(Me, txt_NrDensidade, 2)
    End Sub

#End Region

End Class
