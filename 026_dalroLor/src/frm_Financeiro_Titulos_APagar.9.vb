' Handles field-level input for a financial title form. Each text box filters keystrokes, shows a
' hint on focus and checks its value on Validating. Code boxes look up their number in the
' database through a client-side ADODB recordset, copy the found description into the matching
' label and mark the box through the main form's ErrorProvider. A search key in a code box runs
' the same handler as its lookup button, which sets Variaveis.frm_Nome before opening a shared
' search form. Closing the form and the installment-detail button both offer to save through
' Gravar before leaving the record.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

#Region "Declaração das Variáveis"

#End Region

#Region "Devolução de Credito"

    ''' <summary>
    ''' Checks the payment-form code against the database and shows its description in lbl_FrPagto.
    ''' Only a code with no matching row sets e.Cancel and keeps focus in the box. An empty or
    ''' non-numeric value only shows the required-field error and clears the label, so focus can
    ''' still leave the box.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = "" Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_FrPagto.Text = ""

            Else

                ' When the box holds the placeholder text from Variaveis.txt_DescCampo, validation
                ' stops here, before any query and without touching the error icon.
                If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

                If IsNumeric(txt_FrPagto.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                    ' Lets the status-bar message repaint before the query blocks the UI thread.
                    Application.DoEvents()

                    Dim TbTemp As New ADODB.Recordset
                    With TbTemp
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor is needed because the code below tests RecordCount.
                        ' ADO server-side forward-only cursors report -1 there, which would never
                        ' equal 0 and would send every code into the found branch.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Dim Sql As String

                    ' Chooses the query text. With validarFiliaisCarteiraPagamento set, the SQL
                    ' comes from Funcoes.ValidarFiliaisFormaPagamento. That SQL must return a
                    ' DS_FORMA_PAGAMENTO column, because the found branch reads it. Otherwise the
                    ' plain query keeps only active purchase-only forms, so a typed 7 gives "...
                    ' WHERE CD_FORMA_PAGAMENTO = 7 AND (X_SOMENTE_COMPRA = 1) AND X_ATIVO = 1".
                    If validarFiliaisCarteiraPagamento Then
                        ' CInt is safe to call here only because IsNumeric passed above. A numeric
                        ' value outside Integer range would still raise and end in the Catch.
                        Sql = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, True)
                    Else
                        Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_COMPRA = 1) AND X_ATIVO = 1"
                    End If

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbTemp, Sql)
                    Sql = String.Empty

                    ' No matching row: the error icon is shown and e.Cancel holds focus in the box
                    ' until a valid code is typed.
                    If TbTemp.RecordCount = 0 Then

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Only the first returned row is read. The same Provider_Erro call with an
                        ' empty message then marks the box as valid.
                        lbl_FrPagto.Text = TbTemp.Fields("DS_FORMA_PAGAMENTO").Value

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed on both branches. An exception earlier in the method
                    ' skips this and goes straight to the Catch.
                    TbTemp.Close()
                    TbTemp = Nothing

                Else

                    lbl_FrPagto.Text = ""

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception

            ' Every handler in this file reports errors the same way: the message plus the current
            ' method name, passed to Trata_Erros with the form name.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                      & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botoes da Devolução de Credito"

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click

        Try

            ' The "_FrPagto" suffix gives this lookup a value of Variaveis.frm_Nome distinct from
            ' the portador lookup, which opens the same frm_PesqPadrao search form.
            Variaveis.frm_Nome = Name & "_FrPagto"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                      & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Método Construtor GotFocus, LostFocus, KeyPress, KeyDown e Validating"

    Private Sub txt_Portador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Portador.GotFocus

        Procedures.ComFocus(Me, txt_Portador, "Código do Portador.", 1)

    End Sub

    Private Sub txt_Portador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Portador.LostFocus

        Procedures.SemFocus(Me, txt_Portador, 1)

    End Sub

    Private Sub txt_Portador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Portador.KeyDown

        Try

            ' The key stored in Variaveis.Cd_Campo_Pesq opens the same search as clicking
            ' btn_Portador. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Portador_Click(sender, e)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                   & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Portador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Portador.KeyPress

        ' Each typed character goes through Funcoes.Numeros as its integer code and is converted
        ' back to a Char. Whatever code that returns replaces the pressed key.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Portador is optional. A non-numeric or empty value clears the label and the error icon
    ''' instead of flagging the box. A numeric code with no row sets e.Cancel.
    ''' </summary>
    Private Sub txt_Portador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Portador.Validating

        Try

            If txt_Portador.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Portador.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Portador."

                Application.DoEvents()

                Dim TbTemp As New ADODB.Recordset
                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Sql As String

                ' The typed text is placed directly into the query, so 12 becomes "... WHERE
                ' CD_PORTADOR = 12". That is why only values that pass IsNumeric get here.
                Sql = "SELECT DS_PORTADOR FROM DBO.TBL_FINANCEIRO_PORTADOR WHERE CD_PORTADOR = " & txt_Portador.Text

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbTemp, Sql)
                Sql = String.Empty

                If TbTemp.RecordCount = 0 Then

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "Nenhum Portador com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Portador.Text = TbTemp.Fields("DS_PORTADOR").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)

                End If

                TbTemp.Close()
                TbTemp = Nothing

            Else

                ' Non-numeric input, including an empty box, is treated as "no portador": the
                ' description is blanked and any earlier error icon is cleared.
                lbl_Portador.Text = ""

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                    & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botoes"

    Private Sub btn_Portador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Portador.Click

        Try

            ' Tagging Variaveis.frm_Nome with "_Portador" separates this request from the
            ' payment-form lookup that shares frm_PesqPadrao.
            Variaveis.frm_Nome = Name & "_Portador"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                      & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Método Construtor GotFocus, LostFocus, KeyPress, KeyDown e Validating"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus

        Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus

        Procedures.SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                   & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Filial is required and is checked within the current company. An empty box shows the error
    ''' and exits without cancelling, and lbl_Filial keeps its old text. An unknown code sets
    ''' e.Cancel.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = "" Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            ' The empty check runs first, so even an empty placeholder value is still flagged as
            ' required.
            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                Application.DoEvents()

                Dim TbTemp As New ADODB.Recordset
                With TbTemp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Sql As String

                ' The branch is limited to the logged-in company. Filial 3 under
                ' Variaveis.Codigo_Empresa 1 queries "... WHERE CD_FILIAL = 3 AND CD_EMPRESA = 1".
                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS" & " WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbTemp, Sql)
                Sql = String.Empty

                If TbTemp.RecordCount = 0 Then

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Filial.Text = TbTemp.Fields("DS_FILIAL").Value

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                End If

                TbTemp.Close()
                TbTemp = Nothing

            Else

                ' Non-numeric text blanks the description and shows the required-field message but
                ' does not cancel, so focus can still leave the box.
                lbl_Filial.Text = ""

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                    & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botoes FilialO Receber"

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' Unlike the other lookups, frm_Nome gets the bare form name, and the search opens
            ' frm_PesqFilial instead of frm_PesqPadrao.
            Variaveis.frm_Nome = Name
            Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                      & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Metodos Construtores GotFocus, LostFocus, KeyPress e Validating"

    Private Sub txt_Documento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus

        Procedures.ComFocus(Me, txt_Documento, "Número do Documento fiscal.", 0)

    End Sub

    Private Sub txt_Documento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus

        Procedures.SemFocus(Me, txt_Documento, 1)

    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress

        ' A title created from a purchase invoice is read-only here. Setting e.Handled drops the
        ' key after the warning, although the filter line below still runs.
        If X_Nota_Compra Then

            MsgBox("Lançamento Gerado Automático Através de Emissão de Nota Fiscal de Compra!" & vbNewLine &
                   "Impossível Alterar as Informações do Campo Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            e.Handled = True

        End If

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' The placeholder check comes before the blank check, so the placeholder neither raises nor
    ''' clears the error. A non-blank number clears the error and then runs Verif_Duplicidade.
    ''' </summary>
    Private Sub txt_Documento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Documento.Validating

        Try

            If txt_Documento.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Trim(txt_Documento.Text) = "" Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)

                Verif_Duplicidade()

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                   & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Metodos Construtores GotFocus, LostFocus, KeyPress e Validating"

    Private Sub txt_Especie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especie.GotFocus

        Procedures.ComFocus(Me, txt_Especie, "Espécie do Documento Fiscal.", 0)

    End Sub

    Private Sub txt_Especie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especie.LostFocus

        Procedures.SemFocus(Me, txt_Especie, 1)

    End Sub

    Private Sub txt_Especie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Especie.KeyPress

        ' Espécie takes its characters through Funcoes.Letras with False as the second argument,
        ' while the credit-account box below passes True.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' A blank espécie only shows the error icon and never sets e.Cancel, so the field can be left
    ''' empty and caught later by the ErrorProvider check on close.
    ''' </summary>
    Private Sub txt_Especie_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Especie.Validating

        Try

            If Trim(txt_Especie.Text) = "" Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "A Espécie do Título é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                If txt_Especie.Text = Variaveis.txt_DescCampo Then Exit Sub

                If Trim(txt_Especie.Text) = "" Then

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "A Espécie do Título é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Else

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Metodos Construtores GotFocus, LostFocus, KeyPress e Validating"

    Private Sub txt_DtLancamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.GotFocus

        Procedures.ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)

    End Sub

    Private Sub txt_DtLancamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.LostFocus

        Procedures.SemFocus(Me, txt_DtLancamento, 1)

    End Sub

    Private Sub txt_DtLancamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' An empty date is flagged without cancelling. A non-blank date goes to Funcoes.Format_Data,
    ''' and only a False return cancels so focus stays in the box.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating

        Try

            If txt_DtLancamento.Text = "" Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                If Trim(txt_DtLancamento.Text) <> "" Then

                    If Funcoes.Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then

                        e.Cancel = True

                    End If

                End If

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Metodos Construtores GotFocus, LostFocus, KeyPress e Validating"

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus

        Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)

    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus

        Procedures.SemFocus(Me, txt_DtEmissao, 1)

    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        ' Any key in the emission date, including a rejected one, sets X_Alterou_Valores.
        X_Alterou_Valores = True

    End Sub

    ''' <summary>
    ''' Same date checks as the posting date. Once the date passes Format_Data, Get_Cotacao_Moeda
    ''' runs, so the currency quote follows the emission date. A cancelled date exits first and the
    ''' quote is not refreshed.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating

        Try

            If txt_DtEmissao.Text = "" Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                If Trim(txt_DtEmissao.Text) <> "" Then

                    If Funcoes.Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then

                        e.Cancel = True

                        Exit Sub

                    End If

                End If

                ' A value made only of spaces skips Format_Data but still reaches this call.
                Get_Cotacao_Moeda()

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Métodos Construtores NFE"

    Private Sub txt_NFE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NFE.GotFocus

        Procedures.ComFocus(Me, txt_NFE, "Número da NFE.", 0)

    End Sub

    Private Sub txt_NFE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NFE.LostFocus

        Procedures.SemFocus(Me, txt_NFE, 1)

    End Sub

    Private Sub txt_NFE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NFE.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

#Region "Form Closing"

    ''' <summary>
    ''' Runs only when the user's permission record allows changes (TbPermissoes X_Alterar). A
    ''' disabled btn_Editar is the condition for asking about saving. Cancel keeps the form open and
    ''' skips every later step. Yes runs Gravar(0). No clears all error icons and, when the MDI
    ''' parent is closing, disposes the form.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes

                            Gravar(0)

                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            ' On a normal close the No answer only clears the icons. Disposing
                            ' here is limited to the MDI-parent shutdown path.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()

                    End Select

                End If

                ' After Yes or No, and whenever no save prompt was needed, this line alone decides
                ' whether the close proceeds. Any error still shown by the ErrorProvider on this
                ' form keeps the form open.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Metodos Construtores GotFocus, LostFocus e Validating"

    Private Sub txt_VlTitulo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.GotFocus

        Procedures.ComFocus(Me, txt_VlTitulo, "Valor do Título.", 0)

    End Sub

    Private Sub txt_VlTitulo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo.KeyPress

        If X_Nota_Compra Then

            MsgBox("Lançamento Gerado Automático Através de Emissão de Nota Fiscal de Compra!" & vbNewLine &
                   "Impossível Alterar as Informações do Campo Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' The warning and e.Handled block the key, but the NumerosD filter and the
            ' X_Alterou_Valores flag below still run for that key.
            e.Handled = True

        End If

        ' NumerosD also receives the current text of the active control, which here is
        ' txt_VlTitulo since the key arrives while it has focus.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        X_Alterou_Valores = True

    End Sub

    Private Sub txt_VlTitulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.LostFocus

        Procedures.SemFocus(Me, txt_VlTitulo, 1)

    End Sub

    ''' <summary>
    ''' Formata_Campos runs first so the text is in a form CDbl can read. Only a value above zero
    ''' clears the error icon. Zero or a negative value leaves any earlier icon, and text CDbl
    ''' cannot convert raises into the Catch.
    ''' </summary>
    Private Sub txt_VlTitulo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo.Validating

        Try

            Formata_Campos()

            If CDbl(txt_VlTitulo.Text) > 0 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botoes do Documento"

    Private Sub btn_Detalhamento_Parcelas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Parcelas.Click

        Try

            ' A non-numeric lbl_Cod means the title has no saved code yet. Gravar(0) must succeed
            ' and fill lbl_Cod, or the detail screen is not opened, because CLng below needs that
            ' code.
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                ' For a title that is already saved, the user is asked about saving only when
                ' edits are allowed and btn_Editar is disabled. Answering No continues with the
                ' unsaved edits still on screen.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Gravar(0)

                        End If

                    End If

                End If

            End If

            ' After the installment form opens, the title is reloaded by its code through
            ' Variaveis.Codigo_Pesquisado and Localizar, then ContabilizarLancamento runs on the
            ' reloaded data.
            Procedures.Centra_Detalhamento(frm_Financeiro_Titulos_APagar_Parcelas, 0)
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
            ContabilizarLancamento()

            Dim e1 As New CancelEventArgs

            ' The cost detail opens on its own only when its button is enabled and
            ' X_Detalhar_Custos_Automatico is set. A new CancelEventArgs stands in for the click's
            ' EventArgs.
            If btn_Custos.Enabled AndAlso X_Detalhar_Custos_Automatico Then Call btn_Custos_Click(Me, e1)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                      & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Conta Contábil Credito"

    Private Sub txt_Conta_Credito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Credito.GotFocus

        Procedures.ComFocus(Me, txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)

    End Sub

    Private Sub txt_Conta_Credito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Credito.LostFocus

        Procedures.SemFocus(Me, txt_Conta_Credito, 1)

    End Sub

    Private Sub txt_Conta_Credito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Credito.KeyDown

        Try

            ' The search key defined in Variaveis.Cd_Campo_Pesq runs the credit-account lookup
            ' button's handler with the key event's arguments.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Credito_Click(sender, e)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                      & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress

        ' Credit-account codes go through Funcoes.Letras with True, not the numeric filters used
        ' by the other code boxes.
        e.KeyChar = Funcoes.Letras(e.KeyChar, True)

    End Sub

#End Region

End Class
