' Handles input events for part of the services form, covering the service code, commission,
' minimum sale value, service-list code, the two stock nature codes and the identification code.
' Focus handlers pass each control to Procedures.ComFocus with a prompt text on entry and to
' Procedures.SemFocus on exit, and keystroke handlers replace the typed character with whatever a
' Funcoes filter returns. Validating handlers look codes up through an ADODB recordset on
' ConexaoBd.CnBanco, fill description labels, report problems through frm_Principal.ErrorProvider
' and set e.Cancel to hold focus when a code is not found. Exceptions in guarded handlers go to
' Procedures.Trata_Erros with the handler name appended.
Imports ADODB
Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reformats the form's fields through Formata_Campos when the minimum sale value loses
    ''' validation focus, unless the text equals Variaveis.txt_DescCampo, in which case nothing is
    ''' done.
    ''' </summary>
    Private Sub txt_VlVenda_Minimo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlVenda_Minimo.Validating
        Try
            If txt_VlVenda_Minimo.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As Exception
            ' GetCurrentMethod inside the Catch still yields this handler's name, so the error
            ' text records which event failed.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrComissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrComissao.GotFocus
        Call Procedures.ComFocus(Me, txt_PrComissao, "Valor de Comissão.", 0)
    End Sub

    Private Sub txt_PrComissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        ' Unlike the code fields, the filter here is NumerosD and also receives the focused
        ' control's current text, so the decision on the new character can depend on what is
        ' already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrComissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrComissao.LostFocus
        Call Procedures.SemFocus(Me, txt_PrComissao, 1)
    End Sub

    ''' <summary>
    ''' Same pattern as the minimum sale value: the txt_DescCampo text skips reformatting, anything
    ''' else runs Formata_Campos.
    ''' </summary>
    Private Sub txt_PrComissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            If txt_PrComissao.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Reter_INSS_GotFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_INSS.GotFocus
        Call Procedures.ComFocus(Me, cmb_Reter_INSS, "Reter INSS.", 0)
    End Sub

    Private Sub cmb_Reter_INSS_LostFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_INSS.LostFocus
        Call Procedures.SemFocus(Me, cmb_Reter_INSS, 1)
    End Sub

    Private Sub cmb_Reter_IRRF_GotFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_IRRF.GotFocus
        Call Procedures.ComFocus(Me, cmb_Reter_IRRF, "Reter IRRF.", 0)
    End Sub

    Private Sub cmb_Reter_IRRF_LostFocus( sender As Object,  e As System.EventArgs) Handles cmb_Reter_IRRF.LostFocus
        Call Procedures.SemFocus(Me, cmb_Reter_IRRF, 1)
    End Sub

    Private Sub cmb_Reter_Cofins_GotFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_Cofins.GotFocus
        Call Procedures.ComFocus(Me, cmb_Reter_Cofins, "Reter  Cofins.", 0)
    End Sub

    Private Sub cmb_Reter_Cofins_LostFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_Cofins.LostFocus
        Call Procedures.SemFocus(Me, cmb_Reter_Cofins, 1)
    End Sub

    Private Sub cmb_Reter_Pis_GotFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_Pis.GotFocus
        Call Procedures.ComFocus(Me, cmb_Reter_Pis, "Reter PIS.", 0)
    End Sub

    Private Sub cmb_Reter_Pis_LostFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_Pis.LostFocus
        Call Procedures.SemFocus(Me, cmb_Reter_Pis, 1)
    End Sub

    Private Sub cmb_Reter_CSSL_GotFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_CSSL.GotFocus
        Call Procedures.ComFocus(Me, cmb_Reter_CSSL, "Reter CSSL.", 0)
    End Sub

    Private Sub cmb_Reter_CSSL_LostFocus(sender As Object, e As System.EventArgs) Handles cmb_Reter_CSSL.LostFocus
        Call Procedures.SemFocus(Me, cmb_Reter_CSSL, 1)
    End Sub

    Private Sub cmb_IsentoPis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_IsentoPis.GotFocus
        Call Procedures.ComFocus(Me, cmb_IsentoPis, "Serviço Isento de PIS.", 0)
    End Sub

    Private Sub cmb_IsentoPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_IsentoPis.LostFocus
        Call Procedures.SemFocus(Me, cmb_IsentoPis, 1)
    End Sub

    Private Sub cmb_IsentoCofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_IsentoCofins.GotFocus
        Call Procedures.ComFocus(Me, cmb_IsentoCofins, "Serviço Isento de Cofins.", 0)
    End Sub

    ''' <summary>
    ''' The button only delegates; all copying work happens in Copiar_Registro.
    ''' </summary>
    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub
#Region " Código "
    Private Sub txt_Codigo_GotFocus( sender As Object,  e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call Procedures.ComFocus(Me, txt_Codigo, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress( sender As Object,  e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The character code goes through Funcoes.Numeros and the returned code becomes the
        ' character actually inserted, so this filter decides what the code field can contain.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus( sender As Object,  e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call Procedures.SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Decides whether a typed code opens an existing service, is rejected because a non-service
    ''' material owns it, or starts a new record. Only numeric text is queried; non-numeric text
    ''' falls straight through to the status reset.
    ''' </summary>
    Private Sub txt_Codigo_Validating( sender As Object,  e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim tbConsult1 As New ADODB.Recordset

                ' DoEvents right after setting the status text lets the message paint before the
                ' blocking database query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                Application.DoEvents()

                Dim strSql As String

                With tbConsult1
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is used so that RecordCount returns the real row count;
                    ' the RecordCount tests below rely on it.
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

                    strSql = "SELECT CD_MATERIAL, X_SERVICO, CD_FILIAL_MATERIAL FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Codigo.Text & ")"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbConsult1, strSql)

                    strSql = String.Empty

                    If .RecordCount > 0 Then

                        ' Accepts the record if the current branch appears in the semicolon list,
                        ' if the list is empty and the row is a service, or if
                        ' Variaveis.X_Controlar_Estoque_Servicos is set. Wrapping both strings in
                        ' semicolons makes the match exact: for a list "1;3" and branch 3, ";1;3;"
                        ' contains ";3;", while branch 13 looks for ";13;" and fails. VB's Or
                        ' evaluates every operand even when an earlier one is true.
                        If (";" & .Fields("CD_FILIAL_MATERIAL").Value.ToString & ";").Contains(";" & Variaveis.Codigo_Filial & ";") Or (.Fields("CD_FILIAL_MATERIAL").Value.ToString = "" And .Fields("X_SERVICO").Value = True) Or Variaveis.X_Controlar_Estoque_Servicos Then
                            ' Localizar takes no arguments, so the found code is stored in
                            ' Variaveis.Codigo_Pesquisado before the call.
                            Variaveis.Codigo_Pesquisado = .Fields("CD_MATERIAL").Value

                            Call Localizar()
                        Else
                            ' Reached when the code exists but belongs to another branch's
                            ' material or to a non-service row; the field is cleared and e.Cancel
                            ' keeps focus on it.
                            MsgBox("Já Existe um Produto/Material Cadastrado com o Código Digitado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            txt_Codigo.Text = ""

                            e.Cancel = True
                        End If
                    Else
                        ' No row exists for the code. Novo(2) only runs when TbServicos is open
                        ' and has rows; the typed code is saved first and written back afterwards,
                        ' so the field still shows it whatever Novo(2) does to the form.
                        If TbServicos.State <> Global.ADODB.ObjectStateEnum.adStateClosed Then
                            If TbServicos.RecordCount > 0 Then
                                Dim sDsSrv1 As String = txt_Codigo.Text

                                Call Novo(2)

                                txt_Codigo.Text = sDsSrv1
                            End If
                        End If
                    End If

                    .Close()

                    tbConsult1 = Nothing
                End With

            End If

            ' Runs for numeric and non-numeric text alike; an exception jumps past it and leaves
            ' the earlier status message showing.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " Lista de Servico "
    Private Sub btn_Lista_Servico_Click( sender As Object,  e As System.EventArgs) Handles btn_Lista_Servico.Click
        Try
            ' Variaveis.frm_Nome is set to this form's name before the search form opens, so it
            ' holds that value while the search runs.
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqServicos_Lista_Servicos, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lista_Servico_GotFocus( sender As Object,  e As System.EventArgs) Handles txt_Lista_Servico.GotFocus
        Call Procedures.ComFocus(Me, txt_Lista_Servico, "Código de Tipo de Serviço.", 1)
    End Sub

    Private Sub txt_Lista_Servico_LostFocus( sender As Object,  e As System.EventArgs) Handles txt_Lista_Servico.LostFocus
        Call Procedures.SemFocus(Me, txt_Lista_Servico, 1)
    End Sub

    Private Sub txt_Lista_Servico_KeyPress( sender As Object,  e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lista_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same search as the button; the
    ''' KeyEventArgs is passed on as the EventArgs argument.
    ''' </summary>
    Private Sub txt_Lista_Servico_KeyDown( sender As Object,  e As System.Windows.Forms.KeyEventArgs) Handles txt_Lista_Servico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_Lista_Servico_Click(sender, e)

            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The service-list code is mandatory. Empty or non-numeric text shows the required-field error
    ''' without setting e.Cancel, so focus may still leave; only a numeric code missing from
    ''' TBL_SERVICOS_LISTA_SERVICOS cancels validation.
    ''' </summary>
    Private Sub txt_Lista_Servico_Validating( sender As Object,  e As System.ComponentModel.CancelEventArgs) Handles txt_Lista_Servico.Validating
        Try
            Dim strSql As String
            Dim tbConsult1 As ADODB.Recordset

            ' The empty check comes before the txt_DescCampo check, so an empty field always gets
            ' the error and a cleared label.
            If txt_Lista_Servico.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "Código de Tipo de Serviço é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lbl_Lista_Servico.Text = ""

                Exit Sub
            End If

            If txt_Lista_Servico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Lista_Servico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lista Serviço."

                Application.DoEvents()

                tbConsult1 = New ADODB.Recordset
                With tbConsult1
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Client-side cursor so RecordCount is accurate for the zero-row test below.
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

                    strSql = "SELECT DS_SERVICO_LISTA, NR_ALIQUOTA_ISS FROM DBO.TBL_SERVICOS_LISTA_SERVICOS WHERE CD_LISTA = " & txt_Lista_Servico.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbConsult1, strSql)

                    strSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Lista_Servico.Text = .Fields("DS_SERVICO_LISTA").Value

                        ' The list's ISS rate only fills txt_ISS when the current value is zero or
                        ' negative: with 0 typed the table rate replaces it, with 5 typed the 5
                        ' stays. CDbl throws on text it cannot convert, which sends control to the
                        ' Catch.
                        If CDbl(txt_ISS.Text) <= 0 Then
                            txt_ISS.Text = .Fields("NR_ALIQUOTA_ISS").Value
                        End If

                        ' On success the same provider call is made with an empty message,
                        ' replacing the error texts used on failure.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    tbConsult1 = Nothing
                End With

            Else
                ' Non-numeric text clears the description and shows the required-field message,
                ' but validation is not cancelled.
                lbl_Lista_Servico.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "Código de Tipo de Serviço é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Natureza Estoque Fora UF"
    Private Sub txt_CME_FUF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME_FUF.GotFocus
        Call Procedures.ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)
    End Sub

    Private Sub txt_CME_FUF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME_FUF.LostFocus
        Call Procedures.SemFocus(Me, txt_CME_FUF, 1)
    End Sub

    Private Sub txt_CME_FUF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_FUF.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_CME_FUF_Click(sender, e)

            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_FUF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_FUF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Looks up the out-of-state nature code in TBL_CME. Unlike the service-list code, empty or
    ''' non-numeric text is treated as no value: the label is cleared and an empty message is
    ''' passed, so the field is not mandatory here.
    ''' </summary>
    Private Sub txt_CME_FUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_FUF.Validating
        Try
            Dim strSql As String
            Dim tbConsult1 As ADODB.Recordset

            If txt_CME_FUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_FUF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque Fora UF."

                Application.DoEvents()

                tbConsult1 = New ADODB.Recordset
                With tbConsult1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

                    strSql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_FUF.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbConsult1, strSql)

                    strSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Only a numeric code with no matching row cancels validation, keeping
                        ' focus until a valid code is typed.
                        e.Cancel = True
                    Else
                        lbl_CME_FUF.Text = .Fields("DS_CME").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    tbConsult1 = Nothing
                End With

            Else
                lbl_CME_FUF.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_FUF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CME_FUF.Click
        Try
            ' The suffix is the only difference from btn_CME_DUF_Click; both open frm_PesqCME with
            ' the same arguments, so Variaveis.frm_Nome carries the value that tells the two
            ' fields apart.
            Variaveis.frm_Nome = Me.Name & "_CME_FUF"

            Call Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Natureza Estoque DentroUF"
    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME_DUF.GotFocus
        Call Procedures.ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)
    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME_DUF.LostFocus
        Call Procedures.SemFocus(Me, txt_CME_DUF, 1)
    End Sub

    Private Sub txt_CME_DUF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_DUF.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_CME_DUF_Click(sender, e)

            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same lookup and rules as txt_CME_FUF_Validating, against the same TBL_CME table, but filling
    ''' lbl_CME_DUF.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            Dim strSql As String
            Dim tbConsult1 As ADODB.Recordset

            If txt_CME_DUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_DUF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque Dentro UF."

                Application.DoEvents()

                tbConsult1 = New ADODB.Recordset
                With tbConsult1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient

                    strSql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_DUF.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbConsult1, strSql)

                    strSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_CME_DUF.Text = .Fields("DS_CME").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    tbConsult1 = Nothing
                End With

            Else
                lbl_CME_DUF.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_DUF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CME_DUF.Click
        Try
            ' The "_CME_DUF" suffix is what separates this search from the out-of-state one, which
            ' opens the same frm_PesqCME form.
            Variaveis.frm_Nome = Me.Name & "_CME_DUF"

            Call Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Código Identificação"
    Private Sub txt_CodIdentificacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CodIdentificacao.GotFocus
        Call Procedures.ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)
    End Sub

    Private Sub txt_CodIdentificacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        ' Passes the character itself rather than its code, with False as the second argument, and
        ' uses the returned character.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CodIdentificacao.LostFocus
        Call Procedures.SemFocus(Me, txt_CodIdentificacao, 1)
    End Sub

    Private Sub txt_CodIdentificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodIdentificacao.Validating
        Try
            ' An exactly empty field gets an empty error message; text made only of spaces skips
            ' this call and, because Trim leaves it empty, also skips the duplicate checks below.
            If txt_CodIdentificacao.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_CodIdentificacao.Text) <> "" Then
                ' When ObterPermitirCodigoIdentificacaoDuplicado returns True the handler stops
                ' here, so ObterCodigoIdentificacaoDuplicado runs only when that call returns
                ' False.
                If ObterPermitirCodigoIdentificacaoDuplicado() Then
                    Return
                End If

                ObterCodigoIdentificacaoDuplicado()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
