' Validates the code lookup fields of the frm_Pedidos_Configuracoes form (branch, carteira,
' payment form, freight, moeda and default invoice series) and drives the restrictions combo and
' the change-history button. Each lookup field follows one path: focus handlers call ComFocus and
' SemFocus, KeyPress passes every typed character through Numeros, and the key held in
' Cd_Campo_Pesq opens the same search as the field's button. Validating queries the shared
' connection CnBanco through Abrir_RecordSet and shows the description in the matching label.
' Search buttons first store a caller name in frm_Nome and then call Centra_Pesquisa. Field errors
' are shown through frm_Principal.ErrorProvider, and exceptions go to Trata_Erros.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Filial"

    ''' <summary>
    ''' An empty box shows the required-field error but leaves e.Cancel False, so focus may still
    ''' leave, and lbl_Filial keeps its old text. A non-numeric code clears the label and shows the
    ''' same error without cancelling. Only a numeric code that the query does not find cancels
    ''' validation.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Filial.Text = txt_DescCampo Then
                ' Text equal to txt_DescCampo ends validation at once and leaves the label and the
                ' error icon as they were.
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then

                ' The status text is set, and DoEvents lets the window repaint so the message
                ' shows before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim rs As Recordset = New Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count. A
                    ' server-side forward-only cursor can report -1, which would not match the
                    ' zero test below.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch must belong to the company typed in txt_Empresa. The same
                    ' CD_FILIAL under another CD_EMPRESA is rejected.
                    Sql = "SELECT DS_FILIAL " & _
                               "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                                  "WHERE CD_FILIAL = " & txt_Filial.Text & " " & _
                                     "AND CD_EMPRESA = " & Val(txt_Empresa.Text)

                    ' Val reads the leading number of txt_Empresa.Text and yields 0 for empty or
                    ' non-numeric text. For example, "12A" queries CD_EMPRESA = 12, and an empty
                    ' company box queries CD_EMPRESA = 0.
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in txt_Filial, so the user cannot move on with a
                        ' branch that does not exist for that company.
                        e.Cancel = True
                    Else
                        ' The description comes from the first returned row, and the empty message
                        ' removes any earlier error icon.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            ' The error is reported with the handler's name. e.Cancel keeps the value it had when
            ' the exception was raised, which is False unless the not-found branch already ran.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The branch and history buttons store the bare form name in frm_Nome. The other lookups
    ''' append a field suffix before calling Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Carteira"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus

        ' ComFocus gets the field's hint text and 1. txt_Moeda is the only field in this form that
        ' passes 0.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus

        SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' The character the textbox receives is the one whose code Numeros returns for the typed
        ' character's code, so Numeros decides what txt_Carteira accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq runs the button handler directly. The
            ' KeyEventArgs is passed as the EventArgs parameter, which it derives from.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Follows the branch check, except that an empty box also clears lbl_Carteira and the query
    ''' text depends on validarFiliaisCarteiraPagamento.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            ElseIf txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rs As Recordset = New Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' With validarFiliaisCarteiraPagamento set, the SQL comes from
                    ' ValidarFiliaisCarteira and must still return a DS_CARTEIRA column, because
                    ' the field is read by that name below. CInt converts text that IsNumeric
                    ' already accepted. A value beyond the Integer range, such as 3000000000,
                    ' raises an overflow that the Catch reports without cancelling.
                    If validarFiliaisCarteiraPagamento Then
                        Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)

                    Else
                        ' The direct query counts rows with X_ATIVO other than 1 as not found, so
                        ' an inactive carteira is rejected like an unknown code.
                        Sql = "SELECT DS_CARTEIRA " & _
                                   "FROM DBO.TBL_FINANCEIRO_CARTEIRA " & _
                                      "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " " & _
                                         "AND (X_ATIVO = 1)"
                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty

                    ' Zero rows cancels validation, so focus stays in txt_Carteira until a valid
                    ' code is typed or the box is emptied.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' When several rows match, only the first row's DS_CARTEIRA is shown.
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click

        ' The _Carteira suffix separates this caller in frm_Nome from the _FrPagto, _Frete and
        ' _Moeda callers, which open the same frm_PesqPadrao.
        frm_Nome = Me.Name & "_Carteira"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

    End Sub

#End Region

#Region "Forma Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus

        ' The hint text passed here is what ComFocus receives for this field. The trailing 1
        ' matches the value passed to SemFocus on focus loss.
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as txt_Carteira_Validating, including the validarFiliaisCarteiraPagamento switch.
    ''' The helper SQL must yield a DS_FORMA_PAGAMENTO column.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            ElseIf txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rs As Recordset = New Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CInt raises an overflow for codes past the Integer range. The Catch below
                    ' handles it, and the box is not cancelled.
                    If validarFiliaisCarteiraPagamento Then
                        Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)

                    Else
                        ' Without the switch, only rows with X_ATIVO = 1 count as found.
                        Sql = "SELECT DS_FORMA_PAGAMENTO " & _
                                "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                                   "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " " & _
                                      "AND (X_ATIVO = 1)"
                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in txt_FrPagto, and lbl_FrPagto keeps whatever
                        ' description it showed before.
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try

            ' frm_Nome is assigned first, so it already holds the _FrPagto caller name when
            ' Centra_Pesquisa opens frm_PesqPadrao.
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Frete"

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus

        ComFocus(Me, txt_Frete, "Código do Frete.", 1)

    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus

        SemFocus(Me, txt_Frete, 1)

    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Required like carteira and payment form, but with no switch and no X_ATIVO filter. Any
    ''' TBL_FRETES row with the code is accepted.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating

        Try

            If txt_Frete.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
                Exit Sub
            ElseIf txt_Frete.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim rs As Recordset = New Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_FRETE " & _
                               "FROM DBO.TBL_FRETES " & _
                                  "WHERE CD_FRETE = " & txt_Frete.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        ' The not-found message here is the generic one, not one naming the field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click

        Try

            frm_Nome = Me.Name & "_Frete"
            ' The second argument to Centra_Pesquisa is an empty string here, while the other
            ' frm_PesqPadrao callers pass a form name.
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Moeda"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus

        ' The 0 passed here differs from the 1 used by every other field's ComFocus call, while
        ' SemFocus below still gets 1.
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)

    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus

        SemFocus(Me, txt_Moeda, 1)

    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' txt_Moeda is optional. There is no empty-text check, and empty or non-numeric text falls to
    ''' the Else branch, which clears the label and the error icon instead of showing an error. Only
    ''' a numeric code that the query does not find cancels validation.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating

        Try

            If txt_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim rs As Recordset = New Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup reads SEL_FINANCEIRO_MOEDAS with no X_ATIVO filter, so any row
                    ' there with the code is accepted.
                    Sql = "SELECT DS_MOEDA " & _
                              "FROM DBO.SEL_FINANCEIRO_MOEDAS " & _
                                 "WHERE CD_MOEDA = " & txt_Moeda.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Moeda.Text = ""
                ' An empty message removes any earlier error icon, so clearing the box also clears
                ' a previous not-found error.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click

        Try

            ' The _Moeda suffix marks this caller in frm_Nome, and frm_Financeiro_Moedas is passed
            ' as the second argument.
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Histórico de Alterações"

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The history search opens only when lbl_Cod.Text is numeric. With any other label text
        ' the click does nothing and shows no message.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

#Region "Restrições"

    Private Sub cmb_Restricoes_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Restricoes.SelectedValueChanged

        ' Index 0 disables gb_Restricoes and unchecks ckb_PrDesconto_Item_Superior_FrPagto, so
        ' that box cannot stay checked while the group is unusable. Any other index re-enables the
        ' group and leaves the checkbox as it is.
        If cmb_Restricoes.SelectedIndex = 0 Then
            gb_Restricoes.Enabled = False
            ckb_PrDesconto_Item_Superior_FrPagto.Checked = False
        Else
            gb_Restricoes.Enabled = True
        End If

    End Sub

#End Region

#Region "Série Padrão Nota Fiscal"

    Private Sub txt_Serie_Padrao_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.GotFocus

        ComFocus(Me, txt_Serie_Padrao_NF, "Código Série Padrão NF.", 1)

    End Sub

    Private Sub txt_Serie_Padrao_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.LostFocus

        SemFocus(Me, txt_Serie_Padrao_NF, 1)

    End Sub

    Private Sub txt_Serie_Padrao_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie_Padrao_NF.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Serie_Padrao_NF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NF.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Serie_Padrao_NF_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Optional like txt_Moeda. Empty or non-numeric text clears lbl_Serie_Padrao_NF and the error
    ''' icon, and only an unknown numeric code cancels.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie_Padrao_NF.Validating

        Try

            If txt_Serie_Padrao_NF.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Serie_Padrao_NF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                Application.DoEvents()

                Dim rs As Recordset = New Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The series must exist for Codigo_Filial and Codigo_Empresa and be active.
                    ' Those values are used rather than txt_Filial and txt_Empresa, so editing
                    ' those boxes does not change which series this query finds.
                    Sql = "SELECT DS_SERIE " & _
                            "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                               "WHERE CD_SERIE = " & txt_Serie_Padrao_NF.Text & " " & _
                                  "AND CD_FILIAL = " & Codigo_Filial & " " & _
                                  "AND CD_EMPRESA = " & Codigo_Empresa & " " & _
                                  "AND X_ATIVO = 1"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in txt_Serie_Padrao_NF, and the label keeps its
                        ' previous text.
                        e.Cancel = True
                    Else
                        lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Serie_Padrao_NF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Serie_Padrao_NF_Click(sender As Object, e As EventArgs) Handles btn_Serie_Padrao_NF.Click

        Try

            ' This lookup opens its own search form, frm_PesqFilial_Serie_NF. The _Serie_Padrao_NF
            ' suffix still marks the caller in frm_Nome.
            frm_Nome = Me.Name & "_Serie_Padrao_NF"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
