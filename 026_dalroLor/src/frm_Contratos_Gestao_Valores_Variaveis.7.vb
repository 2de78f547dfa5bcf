' Manages an optional converted-value field whose availability depends on the contract's default
' currency, and validates a typed contract code against the database. When the field is enabled,
' the reverse conversion derives the unit value from the converted value. When it is disabled, the
' field is zeroed and its currency label is cleared. Edits to either value box set
' validaDigitacao. The contract box either looks up its code in SEL_CONTRATOS_GESTAO or opens a
' search or cadastro form.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form

#Region "VARIAVEIS PRIVADAS"

#End Region


#Region "FUNCOES E PROCEDIMENTOS"


#Region "CONVERSAO MOEDA"

    Private Function RealizarProcessoConversaoMoedaReversa()

        ' Nothing runs while estaPesquisando is True, so a search in progress leaves both value
        ' boxes untouched.
        If Not estaPesquisando Then

            Dim moedaPadrao As String = BuscarMoedaPadrao(codigoContrato).ToString()

            ' VB's And does not short-circuit, so all three tests always run. A currency code that
            ' is not numeric becomes 0, so a code of "1" or "abc" sends control to the Else
            ' branch.
            If ControlarBloqueioValorConvertidoContrato(moedaPadrao, codigoContrato) And txt_VlUnitario.Text <> "" _
                And Funcoes.ToInteger(moedaPadrao, 0) > 1 Then

                txtValorConvertido.Enabled = True
                Label9.Enabled = True
                Label11.Text = BuscarDescricaoMoeda(BuscarMoedaPadrao(codigoContrato))

                ' Both lines read the converted text before it is reformatted. The unit value is
                ' computed from that text, and then the converted value is rewritten with
                ' numeroCasasDecimais decimals.
                txt_VlUnitario.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CalcularConversaoMoedaReversa(moedaPadrao, CDec(txtValorConvertido.Text)))
                txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtValorConvertido.Text))

            Else

                txtValorConvertido.Enabled = False
                Label9.Enabled = False
                Label11.Text = ""
                ' Zero is still formatted, so the box shows the same number of decimals as an
                ' entered value.
                txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0)

            End If

        End If

    End Function

    Private Sub txt_VlUnitario_TextChanged(sender As Object, e As EventArgs) Handles txt_VlUnitario.TextChanged
        ' TextChanged also fires when code assigns Text, so the conversion routines set this flag
        ' as well.
        validaDigitacao = True
    End Sub

    Private Sub txtValorConvertido_TextChanged(sender As Object, e As EventArgs) Handles txtValorConvertido.TextChanged
        validaDigitacao = True
    End Sub

    ''' <summary>
    ''' Applies the same enable or disable rule as the reverse conversion, but without the
    ''' unit-value or currency-above-1 tests and without recalculating any value.
    ''' </summary>
    Private Function ControlarUsoCampoValorConvertido()

        Dim moedaPadrao As Integer = BuscarMoedaPadrao(codigoContrato)

        If ControlarBloqueioValorConvertidoContrato(moedaPadrao, codigoContrato) Then

            txtValorConvertido.Enabled = True
            Label9.Enabled = True
            Label11.Text = BuscarDescricaoMoeda(moedaPadrao)

        Else

            txtValorConvertido.Enabled = False
            Label9.Enabled = False
            Label11.Text = ""
            txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0)

        End If

    End Function

#End Region

#End Region


#Region "EVENTOS"

    Private Sub btn_Contrato_Click(sender As System.Object, e As System.EventArgs) Handles btn_Contrato.Click
        ' frm_Nome is set to this form's name before the search form opens.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)
    End Sub


    Private Sub txt_Contrato_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Contrato.Validating

        Try
            ' If the text equals txt_DescCampo, validation is skipped entirely.
            If txt_Contrato.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Contrato.Text) Then

                With frm_Principal

                    .st_Status.Text = "Aguarde... Pesquisando Contrato."
                    ' DoEvents lets the status text paint before the blocking query runs.
                    Application.DoEvents()

                End With

                Dim Str_Sql As String
                Dim Rst_Pesq As New Recordset
                With Rst_Pesq
                    .ActiveConnection = cnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With

                Str_Sql = "SELECT CD_CONTRATO, DS_ENTIDADE FROM DBO.SEL_CONTRATOS_GESTAO WHERE CD_CONTRATO = " & txt_Contrato.Text

                ' The query repeats until the open succeeds or Get_DeadLock returns False. The
                ' error message passed along includes the SQL.
                Do While 0 = 0
                    Try
                        Rst_Pesq.Open(Str_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Str_Sql) Then Exit Do
                    End Try
                Loop
                Str_Sql = ""

                Try
                ' A RecordCount of zero converts to False. Setting e.Cancel keeps focus in the
                ' contract box until a valid code is entered.
                If CBool(Rst_Pesq.RecordCount) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The box is rewritten with the stored code, and the entity description fills
                    ' the label.
                    txt_Contrato.Text = Rst_Pesq.Fields("CD_CONTRATO").Value
                    lbl_Contrato.Text = Rst_Pesq.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    ' The Finally block closes the recordset whether or not a row was found.
                    Call Fechar_Recordset(Rst_Pesq)
                    Rst_Pesq = Nothing
                End Try
            Else
                ' Text that is not numeric clears the description and any error icon without
                ' querying.
                lbl_Contrato.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Contrato_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Contrato.KeyDown

        Try
            ' Pressing the key in Cd_Campo_Pesq opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Contrato_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub txt_Contrato_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contrato.KeyPress
        ' Each typed character is passed through Letras before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub lkb_Contrato_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Contrato.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' The code is handed over only when it is numeric. Then frm_Contratos_Gestao opens as an
        ' MDI child.
        If IsNumeric(txt_Contrato.Text) Then : Codigo_Pesquisado = txt_Contrato.Text : End If
        Call CentraMDIFilho(frm_Principal, frm_Contratos_Gestao, 0)
    End Sub

#End Region

End Class
