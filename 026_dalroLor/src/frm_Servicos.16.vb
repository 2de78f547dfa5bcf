' Event handlers for one part of the service registration form, covering these fields:
' retained-tax rule text boxes, the federal economic activity code, credit and debit ledger
' accounts, DACON entry rates and a minimum PIS/COFINS/CSLL value. Link labels open related
' registration forms. Handlers pass context to other forms through shared variables such as
' frm_Chamou, frm_Nome and Codigo_Pesquisado, set just before the other form opens. Code fields
' follow one cycle: GotFocus shows a hint, KeyPress filters keys, a key or button opens a search,
' and Validating queries CnBanco to fill a label or flag an error.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Materiais

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

#Region " Handles dos Controles "

    ''' <summary>
    ''' The COFINS, ISS, IRRF and INSS rule buttons all open the same frm_Regra form. The only thing
    ''' that differs between them is the frm_Chamou string, so it must be set before
    ''' Centra_Pesquisa_Sem_Maximizar runs and must stay distinct per field.
    ''' </summary>
    Private Sub btn_Regra_Valor_Cofins_Retido_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_Cofins_Retido.Click

        frm_Chamou = Name & "_Regra_Valor_Cofins_Retido"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    Private Sub txt_Regra_Valor_ISS_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_ISS_Retido.GotFocus

        ' Rule fields pass 0 as the last ComFocus argument, while the activity code passes 1; the
        ' text is the hint for this box.
        ComFocus(Me, txt_Regra_Valor_ISS_Retido, "Regra para Valor do ISS Retido.", 0)

    End Sub

    Private Sub txt_Regra_Valor_ISS_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_ISS_Retido.KeyPress

        ' Assigning e.KeyChar replaces the character the text box will insert, so whatever Letras
        ' returns for the typed key is what reaches the field. Every rule field and the activity
        ' code use this same call with False.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Regra_Valor_ISS_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_ISS_Retido.LostFocus

        SemFocus(Me, txt_Regra_Valor_ISS_Retido, 1)

    End Sub

    Private Sub btn_Regra_Valor_ISS_Retido_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_ISS_Retido.Click

        ' Same pattern as the COFINS button; only the suffix placed in frm_Chamou changes.
        frm_Chamou = Name & "_Regra_Valor_ISS_Retido"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    Private Sub txt_Regra_Valor_IRRF_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_IRRF_Retido.GotFocus

        ComFocus(Me, txt_Regra_Valor_IRRF_Retido, "Regra para Valor do IRRF Retido.", 0)

    End Sub

    Private Sub txt_Regra_Valor_IRRF_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_IRRF_Retido.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Regra_Valor_IRRF_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_IRRF_Retido.LostFocus

        SemFocus(Me, txt_Regra_Valor_IRRF_Retido, 1)

    End Sub

    Private Sub btn_Regra_Valor_IRRF_Retido_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_IRRF_Retido.Click

        ' The IRRF suffix keeps this request apart from the other three rule buttons that open
        ' frm_Regra.
        frm_Chamou = Name & "_Regra_Valor_IRRF_Retido"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    Private Sub txt_Regra_Valor_INSS_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_INSS_Retido.GotFocus

        ComFocus(Me, txt_Regra_Valor_INSS_Retido, "Regra para Valor do INSS Retido.", 0)

    End Sub

    Private Sub txt_Regra_Valor_INSS_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_INSS_Retido.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Regra_Valor_INSS_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_INSS_Retido.LostFocus

        SemFocus(Me, txt_Regra_Valor_INSS_Retido, 1)

    End Sub

    Private Sub btn_Regra_Valor_INSS_Retido_Click(sender As Object, e As EventArgs) Handles btn_Regra_Valor_INSS_Retido.Click

        ' The INSS suffix keeps this request apart from the other three rule buttons that open
        ' frm_Regra.
        frm_Chamou = Name & "_Regra_Valor_INSS_Retido"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    Private Sub txt_Atividade_GotFocus(sender As Object, e As EventArgs) Handles txt_Atividade.GotFocus

        ComFocus(Me, txt_Atividade, "Código da Atividade Econômica.", 1)

    End Sub

    Private Sub txt_Atividade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Atividade.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq runs the button handler directly, so keyboard
            ' and mouse lookups take the same path. The KeyEventArgs is passed where EventArgs is
            ' expected, and btn_Atividade_Click does not read it.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Atividade_Click(sender, e)

            End If

        Catch ex As Exception

            ' The logged text is the exception message, a line break, and this handler's own name
            ' taken through reflection, sent together with the form's name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Atividade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Atividade.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Atividade_LostFocus(sender As Object, e As EventArgs) Handles txt_Atividade.LostFocus

        SemFocus(Me, txt_Atividade, 1)

    End Sub

    Private Sub txt_Atividade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Atividade.Validating

        Dim p_Executar As String

        Try

            ' Text equal to txt_DescCampo skips the lookup entirely, leaving the description label
            ' and the error icon as they were.
            If txt_Atividade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Atividade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Atividade Federal."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Pesquisa As New ADODB.Recordset
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count. With a
                    ' server-side forward-only cursor ADO can report -1, which would fall into the
                    ' found branch.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The typed code goes straight into the WHERE clause; for example, typing 620
                    ' produces WHERE CD_ATIVIDADE_FEDERAL = 620.
                    p_Executar = "SELECT CD_ATIVIDADE_FEDERAL, DS_ATIVIDADE_FEDERAL FROM DBO.TBL_ATIVIDADE_FEDERAL WHERE CD_ATIVIDADE_FEDERAL = " & txt_Atividade.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, p_Executar)

                    p_Executar = String.Empty

                    ' With no matching row, the error icon appears beside the box and e.Cancel is
                    ' set, so focus stays in the field until validation passes.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "Nenhuma Atividade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' A match copies the description into lbl_Atividade, then calls
                        ' Provider_Erro with an empty message, the same call the non-numeric
                        ' branch uses to reset the field.
                        lbl_Atividade.Text = .Fields("DS_ATIVIDADE_FEDERAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_Pesquisa = Nothing

                End With
            Else

                ' Non-numeric text, including an empty box, is accepted without any query: the
                ' description and the error message are reset and validation is not cancelled.
                lbl_Atividade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Atividade_Click(sender As Object, e As EventArgs) Handles btn_Atividade.Click
        Try
            ' frm_Nome tags this search with the form name plus "_Atividade_Federal" before the
            ' three-column search form opens with "frm_Atividade_Federal" as its second argument.
            frm_Nome = Me.Name & "_Atividade_Federal"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Atividade_Federal", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_unidade_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Unidade.LinkClicked

        ' Every link handler below has this shape. First it marks the call with "CHAMOU_CADASTRO".
        ' Then it copies the code into Codigo_Pesquisado only when the box is numeric. Last it
        ' opens the registration form as an MDI child of frm_Principal. With a non-numeric box,
        ' Codigo_Pesquisado keeps the last value assigned to it elsewhere.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Unidade.Text) Then

            Codigo_Pesquisado = txt_Unidade.Text

        End If

        CentraMDIFilho(frm_Principal, frm_Materiais_Unidade, 0)

    End Sub

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_SubGrupo.Text) Then

            Codigo_Pesquisado = txt_SubGrupo.Text

        End If

        CentraMDIFilho(frm_Principal, frm_Materiais_SubGrupo, 0)

    End Sub

    Private Sub lkb_Tipo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tipo.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Tipo.Text) Then

            Codigo_Pesquisado = txt_Tipo.Text

        End If

        CentraMDIFilho(frm_Principal, frm_Materiais_Tipos, 0)

    End Sub

    Private Sub lkb_TipoServico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_TipoServico.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        ' The service-type link reads txt_Lista_Servico, not a box named after the link.
        If IsNumeric(txt_Lista_Servico.Text) Then

            Codigo_Pesquisado = txt_Lista_Servico.Text

        End If

        CentraMDIFilho(frm_Principal, frm_Materiais_Tipos_Servicos, 0)

    End Sub

    Private Sub lkb_Genero_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Genero.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Genero.Text) Then

            Codigo_Pesquisado = txt_Genero.Text

        End If

        CentraMDIFilho(frm_Principal, frm_Materiais_Genero, 0)

    End Sub

    Private Sub lkb_AtividadeEconomica_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_AtividadeEconomica.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        ' Reuses the same txt_Atividade that the Validating handler above checks against
        ' TBL_ATIVIDADE_FEDERAL.
        If IsNumeric(txt_Atividade.Text) Then

            Codigo_Pesquisado = txt_Atividade.Text

        End If

        CentraMDIFilho(frm_Principal, frm_Atividade_Federal, 0)

    End Sub

    Private Sub lkb_Natureza_FUF_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Natureza_FUF.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        ' The FUF and DUF links both open frm_CME and differ only in which text box supplies
        ' Codigo_Pesquisado.
        If IsNumeric(txt_CME_FUF.Text) Then
            Codigo_Pesquisado = txt_CME_FUF.Text
        End If

        CentraMDIFilho(frm_Principal, frm_CME, 0)

    End Sub

    Private Sub lkb_Natureza_DUF_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Natureza_DUF.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_CME_DUF.Text) Then
            Codigo_Pesquisado = txt_CME_DUF.Text
        End If

        CentraMDIFilho(frm_Principal, frm_CME, 0)

    End Sub

    Private Sub btn_ImportarDoc_Click(sender As Object, e As EventArgs) Handles btn_ImportarDoc.Click

        ' The import form opens only once txt_Codigo holds a numeric code; otherwise the click
        ' does nothing. frm_Chamou is set to this form's own name beforehand.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If

    End Sub

    Private Sub txt_Vl_Minimo_PIS_COFINS_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_Vl_Minimo_PIS_COFINS_CSLL.GotFocus
        ComFocus(Me, txt_Vl_Minimo_PIS_COFINS_CSLL, "Valor Minimo Retenção de IRRF PF.", 0)
    End Sub

    Private Sub txt_Vl_Minimo_PIS_COFINS_CSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vl_Minimo_PIS_COFINS_CSLL.KeyPress
        ' NumerosD receives the key as an Int32 code plus the current text of the form's active
        ' control, and its return value is converted back into the inserted character. All the
        ' decimal fields in this file use this form, while the account codes call Numeros with the
        ' key alone.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Vl_Minimo_PIS_COFINS_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_Vl_Minimo_PIS_COFINS_CSLL.LostFocus
        SemFocus(Me, txt_Vl_Minimo_PIS_COFINS_CSLL, 1)
    End Sub

    Private Sub txt_Vl_Minimo_PIS_COFINS_CSLL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Minimo_PIS_COFINS_CSLL.Validating
        Try
            If txt_Vl_Minimo_PIS_COFINS_CSLL.Text = txt_DescCampo Then Exit Sub
            ' This field gets no database lookup. After the txt_DescCampo check, validation only
            ' calls Formata_Campos, and it never cancels.
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ContaContabilCredito_Click(sender As Object, e As EventArgs) Handles btn_ContaContabilCredito.Click
        Try
            ' The credit and debit buttons open the same chart-of-accounts search and set
            ' frm_Chamou and frm_Nome to identical strings. If Name is "frm_Servicos", both become
            ' "frm_Servicos_Credito", and the "_Debito" suffix is the only thing that marks the
            ' debit request.
            frm_Chamou = String.Format("{0}_Credito", Me.Name)
            frm_Nome = String.Format("{0}_Credito", Me.Name)

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaContabilCredito_GotFocus(sender As Object, e As EventArgs) Handles txt_ContaContabilCredito.GotFocus
        ComFocus(Me, txt_ContaContabilCredito, "Código da Conta Contábil de Crédito.", 0)
    End Sub

    Private Sub txt_ContaContabilCredito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ContaContabilCredito.KeyDown
        Try
            ' The key in Cd_Campo_Pesq opens the credit account search, the same as clicking its
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ContaContabilCredito_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaContabilCredito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ContaContabilCredito.KeyPress
        ' Numeros takes only the key code, unlike NumerosD, which also receives the current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ContaContabilCredito_LostFocus(sender As Object, e As EventArgs) Handles txt_ContaContabilCredito.LostFocus
        SemFocus(Me, txt_ContaContabilCredito, 1)
    End Sub

    Private Sub txt_ContaContabilCredito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ContaContabilCredito.Validating
        Try
            If txt_ContaContabilCredito.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_ContaContabilCredito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil de Crédito."
                ' Lets the status message paint before the blocking query, as in the activity
                ' lookup.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Rst_Geral.ActiveConnection = CnBanco
                Rst_Geral.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The typed account and Codigo_Empresa are both formatted into the query, and only
                ' rows with X_TIPO = 0 count. For example, account 3101 in company 2 gives WHERE
                ' CD_CONTA = 3101 AND CD_EMPRESA = 2 AND X_TIPO = 0. An account that exists only
                ' under another company, or with another X_TIPO, is reported as not found.
                Dim SQL As String = String.Format("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = {0} AND CD_EMPRESA = {1} AND X_TIPO = 0", txt_ContaContabilCredito.Text, Codigo_Empresa)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, SQL)

                ' Zero rows flags the box and cancels validation, so focus stays here; a match
                ' fills lbl_ContaContabilCredito with DS_CONTA.
                If Rst_Geral.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilCredito, "Nenhum Registro Encontrado com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_ContaContabilCredito.Text = Rst_Geral.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilCredito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed on both the found and the not-found paths before the
                ' reference is dropped.
                Rst_Geral.Close()
                Rst_Geral = Nothing

            Else
                ' Non-numeric or empty text clears the account description and the error, and is
                ' accepted.
                lbl_ContaContabilCredito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilCredito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ContaContabilDebito_Click(sender As Object, e As EventArgs) Handles btn_ContaContabilDebito.Click
        Try
            ' Same as the credit button, but both shared variables end in "_Debito" so the search
            ' can be told apart from a credit request.
            frm_Chamou = String.Format("{0}_Debito", Me.Name)
            frm_Nome = String.Format("{0}_Debito", Me.Name)

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaContabilDebito_GotFocus(sender As Object, e As EventArgs) Handles txt_ContaContabilDebito.GotFocus
        ComFocus(Me, txt_ContaContabilDebito, "Código da Conta Contábil de Débito.", 0)
    End Sub

    Private Sub txt_ContaContabilDebito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ContaContabilDebito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ContaContabilDebito_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaContabilDebito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ContaContabilDebito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ContaContabilDebito_LostFocus(sender As Object, e As EventArgs) Handles txt_ContaContabilDebito.LostFocus
        SemFocus(Me, txt_ContaContabilDebito, 1)
    End Sub

    Private Sub txt_ContaContabilDebito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ContaContabilDebito.Validating
        Try
            If txt_ContaContabilDebito.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_ContaContabilDebito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil de Débito."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Rst_Geral.ActiveConnection = CnBanco
                Rst_Geral.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' This query matches the credit query except for the source text box. If the
                ' company or X_TIPO filter changes, both must change together to keep credit and
                ' debit lookups consistent.
                Dim SQL As String = String.Format("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = {0} AND CD_EMPRESA = {1} AND X_TIPO = 0", txt_ContaContabilDebito.Text, Codigo_Empresa)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, SQL)

                If Rst_Geral.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilDebito, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Like the credit field, a missing account keeps focus in the box by
                    ' cancelling validation.
                    e.Cancel = True
                Else
                    lbl_ContaContabilDebito.Text = Rst_Geral.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilDebito, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Geral.Close()
                Rst_Geral = Nothing

            Else
                lbl_ContaContabilDebito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilDebito, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Dacon_AlPISEntrada_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlPISEntrada.GotFocus
        ComFocus(Me, txt_Dacon_AlPISEntrada, "Alíquota PIS ENTRADA DACON.", 0)
    End Sub

    ''' <summary>
    ''' Despite the extra _GotFocus in its name, the Handles clause wires this method to KeyPress of
    ''' txt_Dacon_AlPISEntrada.
    ''' </summary>
    Private Sub txt_Dacon_AlPISEntrada_GotFocus_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_AlPISEntrada.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Dacon_AlPISEntrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlPISEntrada.LostFocus
        SemFocus(Me, txt_Dacon_AlPISEntrada, 1)
    End Sub

    Private Sub txt_Dacon_AlPISEntrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_AlPISEntrada.Validating
        Try
            If txt_Dacon_AlPISEntrada.Text = txt_DescCampo Then Exit Sub
            ' As with the other decimal fields, validation only reformats through Formata_Campos
            ' and never cancels.
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlCofinsEntrada.GotFocus
        ComFocus(Me, txt_Dacon_AlCofinsEntrada, "Alíquota COFINS ENTRADA DACON.", 0)
    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_AlCofinsEntrada.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_AlCofinsEntrada.LostFocus
        SemFocus(Me, txt_Dacon_AlCofinsEntrada, 1)
    End Sub

    Private Sub txt_Dacon_AlCofinsEntrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_AlCofinsEntrada.Validating
        Try
            If txt_Dacon_AlCofinsEntrada.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos takes no argument, so it runs the same way whichever decimal field
            ' triggered validation.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCodigoIdentificacao_Click(sender As Object, e As EventArgs) Handles btnCodigoIdentificacao.Click

        Try

            ' Comparing (_servico?.Codigo > 0) with False exits when the code is zero or negative.
            ' For example, Codigo 0 gives False = False, which is True, so nothing opens. Codigo
            ' 15 gives True = False, which is False, so the dialog is shown.
            If _servico?.Codigo > 0 = False Then
                Exit Sub
            End If

            ' The current service object goes to the dialog's constructor, and ShowDialog blocks
            ' this form until the dialog closes.
            Dim codigoIdentificacao As New FrmCodigoIdentificacao(_servico)
            codigoIdentificacao.ShowDialog()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region
End Class
