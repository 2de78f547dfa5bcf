' Handles the toolbar buttons, field events and startup lookup of the PDV settings form. Each
' toolbar button turns a click into a keystroke with SendKeys, so a click and the matching key
' take the same path through the form. The company, branch and payment-method fields filter typed
' characters with Numeros and open a search form on the Cd_Campo_Pesq key. They check typed codes
' in Validating with an ADODB query on CnBanco, filling the description label and the
' ErrorProvider. The shared globals frm_Nome, frm_Chamou, Codigo_Pesquisado and Codigo_Empresa
' carry state between this form and the search forms.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_PDV_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the key name for Cd_Pesquisar and sends it as a keystroke, so the search runs
    ''' wherever the form handles that key.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so it already names this form when the
            ' queued keystroke is processed.
            frm_Chamou = Me.Name

            ' SendKeys needs named keys wrapped in braces, so a key name such as F5 from
            ' Busca_Descricao_Tecla is sent as "{F5}".
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            ' Each handler in this file reports failures the same way: the exception message plus
            ' the running method's name, found by reflection, goes to Trata_Erros with this form's
            ' name.
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Like the other toolbar handlers, this sends the key mapped to its action code, so the click
    ''' and the key press run the same code.
    ''' </summary>
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key mapped to Cd_InfoTab, the same path as pressing that key by hand.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the form is first displayed, after its controls exist, so Localizar can fill them.
    ''' </summary>
    Private Sub frm_PDV_Configuracoes_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            ' Only the "CHAMOU_CADASTRO" value of the shared frm_Nome triggers a load; any other
            ' value leaves the form empty.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' A code of zero or less means nothing was chosen, so no record is loaded.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " Empresa "

    ''' <summary>
    ''' ComFocus and SemFocus are paired on focus in and out for each field, with the hint text
    ''' passed on focus in.
    ''' </summary>
    Private Sub ed_Empresa_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Empresa.GotFocus
        ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Empresa.LostFocus
        SemFocus(Me, ed_Empresa, 1)
    End Sub

    Private Sub ed_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Empresa.KeyPress
        ' Each key press is replaced by the character whose code Numeros returns for the typed
        ' character's code, so the field holds only what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            Select Case e.KeyCode
                ' The search key opens the same company search as the button, passing the
                ' KeyEventArgs on as the click's EventArgs.
                Case Cd_Campo_Pesq
                    btn_Empresa_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the field; it is set only when a numeric code has no match,
    ''' so an empty or non-numeric entry shows an error yet still lets focus leave.
    ''' </summary>
    Private Sub ed_Empresa_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ed_Empresa.Validating
        Try
            Dim Rst As Recordset
            Dim STrB As String

            If ed_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
                Exit Sub
            End If
            ' Text equal to txt_DescCampo is left untouched, with no query, label change or error
            ' change.
            If ed_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' A non-numeric entry skips the query and gets the same required-field error as an
            ' empty one.
            If IsNumeric(ed_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Rst = New Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the rows, so RecordCount gives the real
                    ' count that the check below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    STrB = "SELECT CD_EMPRESA, DS_EMPRESA" &
                            " FROM DBO.TBL_EMPRESAS" &
                            " WHERE CD_EMPRESA = " + ed_Empresa.Text
                End With

                ' Abrir_RecordSet opens Rst with the query, and gets the method and form names for
                ' its own error reporting.
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, STrB)
                STrB = String.Empty
                ' For example, code 7 with no row in TBL_EMPRESAS gives RecordCount 0, so the
                ' error is shown and focus stays here.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Rst.Fields("DS_EMPRESA").Value
                    ' Passing an empty message to Provider_Erro clears an error left by an earlier
                    ' failed check.
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed on both branches before the reference is dropped.
                Rst.Close()
                Rst = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome tells the search form which form opened it.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, NameOf(frm_Empresa), False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Filial "

    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.GotFocus
        Try
            ComFocus(Me, ed_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.LostFocus
        Try
            SemFocus(Me, ed_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    btn_Filial_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same rules as the company check, but a branch code is accepted only together
    ''' with the company held in the global Codigo_Empresa, not with the text typed in ed_Empresa.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ed_Filial.Validating
        Try
            Dim Rst As Recordset
            Dim STrB As String

            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Rst = New Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For example, Codigo_Empresa 1 and branch 3 give WHERE CD_FILIAL = 3 AND
                    ' CD_EMPRESA = 1, so the same branch code under another company is rejected.
                    STrB = "SELECT DS_FILIAL" &
                         " FROM DBO.TBL_EMPRESAS_FILIAIS" &
                         " WHERE CD_FILIAL = " + ed_Filial.Text + " AND CD_EMPRESA = " & Codigo_Empresa

                End With

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, STrB)
                STrB = String.Empty
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' The search form reads frm_Nome to know which form opened it.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, NameOf(frm_Filial), False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Both combo boxes re-run ControlarVisibilidadeCampoModoContingencia on validation, so a
    ''' change to either one updates the contingency field.
    ''' </summary>
    Private Sub cmbTipoImpressao_Validating(sender As Object, e As CancelEventArgs) Handles cmbTipoImpressao.Validating
        ControlarVisibilidadeCampoModoContingencia()
    End Sub

    Private Sub cmbTipoEmissao_Validating(sender As Object, e As CancelEventArgs) Handles cmbTipoEmissao.Validating
        ControlarVisibilidadeCampoModoContingencia()
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagtoAdiantamento_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_FrPagtoAdiantamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the payment-method search through the button handler.
    ''' </summary>
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    btn_FrPagto_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A required field: empty or non-numeric text gets an error, and only a numeric code with no
    ''' matching row sets e.Cancel.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            Dim Rst As Recordset
            Dim STrB As String

            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Rst = New Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' When validarFiliaisCarteiraPagamento is set, the query text comes from
                    ' ValidarFiliaisFormaPagamento instead of the plain query; its result must
                    ' still hold DS_FORMA_PAGAMENTO, which is read below.
                    If validarFiliaisCarteiraPagamento Then
                        ' CInt throws on a code too large for Int32, such as "99999999999"; the
                        ' Catch passes it to Trata_Erros and e.Cancel stays unset.
                        STrB = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        ' Without branch checking, only payment methods with X_ATIVO = 1 count as
                        ' found.
                        STrB = "SELECT DS_FORMA_PAGAMENTO" &
                                " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                                " WHERE CD_FORMA_PAGAMENTO = " + txt_FrPagto.Text + " AND (X_ATIVO = 1)"
                    End If

                End With

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, STrB)
                STrB = String.Empty
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the first row is read, so only its description is shown if the query
                    ' returns more than one row.
                    lbl_FrPagto.Text = Rst.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An optional field: empty text is not numeric, so it just clears the label with no error and
    ''' no Cancel, while a numeric code still has to match a row.
    ''' </summary>
    Private Sub txt_FrPagtoAdiantamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagtoAdiantamento.Validating
        Try
            Dim Rst As Recordset
            Dim STrB As String

            ' Text equal to txt_DescCampo leaves the label and error state as they are.
            If txt_FrPagtoAdiantamento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagtoAdiantamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Rst = New Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If validarFiliaisCarteiraPagamento Then
                        STrB = ValidarFiliaisFormaPagamento(CInt(txt_FrPagtoAdiantamento.Text), False, False)
                    Else
                        STrB = "SELECT DS_FORMA_PAGAMENTO" &
                                " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                                " WHERE CD_FORMA_PAGAMENTO = " + txt_FrPagtoAdiantamento.Text + " AND (X_ATIVO = 1)"
                    End If

                End With

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, STrB)
                STrB = String.Empty
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagtoAdiantamento, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagtoAdiantamento.Text = Rst.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagtoAdiantamento, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing
            Else
                ' Empty or non-numeric text clears the description label and leaves any earlier
                ' error icon in place.
                lbl_FrPagtoAdiantamento.Text = ""

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' frm_Nome gets this form's name with the "_FrPagtoAdiantamento" suffix, which the
            ' search form reads to tell callers apart.
            frm_Nome = Me.Name + "_FrPagtoAdiantamento"

            Centra_Pesquisa(frm_PesqPadrao, NameOf(frm_Forma_Pagamento), False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Handles clause ties this handler to the Click of both btn_FrPagto and
    ''' btn_FrPagtoAdiantamento. It opens the same search form under the
    ''' "frm_Forma_Pagamento_Adiantamento" name.
    ''' </summary>
    Private Sub btn_FrPagtoAdiantamento_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click, btn_FrPagtoAdiantamento.Click
        Try
            frm_Nome = Me.Name + "_FrPagtoAdiantamento"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento_Adiantamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same focus-hint pairing as the other fields, using the hint text passed here.
    ''' </summary>
    Private Sub txt_Impressora_GotFocus(sender As Object, e As EventArgs) Handles txt_Impressora.GotFocus
        ComFocus(Me, txt_Impressora, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_Impressora_LostFocus(sender As Object, e As EventArgs) Handles txt_Impressora.LostFocus
        SemFocus(Me, txt_Impressora, 1)
    End Sub

    Private Sub txt_Impressora_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Impressora.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key on the printer field runs btn_Impressora_Click with the KeyEventArgs as its
    ''' EventArgs.
    ''' </summary>
    Private Sub txt_Impressora_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Impressora.KeyDown
        Try
            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    btn_Impressora_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key here runs btn_FrPagto_Click, which sets frm_Nome to the
    ''' "_FrPagtoAdiantamento" name and opens the search under frm_Forma_Pagamento.
    ''' </summary>
    Private Sub txt_FrPagtoAdiantamento_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_FrPagtoAdiantamento.KeyDown
        Try

            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    btn_FrPagto_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine &
                "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
