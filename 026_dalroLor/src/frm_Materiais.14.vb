' Handles the field-level events of the materials form: focus entry and exit, keystroke filtering,
' and validation of tax rates, prices and the material code. Most numeric boxes follow one
' pattern. GotFocus passes a hint text to ComFocus, KeyPress filters keys through
' Funcoes.NumerosD, LostFocus calls SemFocus, and Validating calls Formata_Campos again, with some
' fields also flagging errors through frm_Principal.ErrorProvider. The sale price check rescales
' the minimum and second prices against VL_VENDA stored in the open TbMateriais recordset. The
' code check may build an EAN-13 barcode, then looks the code up in TBL_MATERIAIS to load a
' material, refuse a service, or mark copied descriptions for a new product.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Reflection
Imports System.Globalization
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Utilitarios
Imports Q = Mivorio.Empresarial.Utilitarios.Funcoes
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    '==========================================================================================================================================================================================================================================================================
    Private Sub txt_PrIPI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrIPI.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' When the box holds exactly the shared Variaveis.txt_DescCampo value, the handler
            ' returns before formatting, so that text is never run through Formata_Campos. Every
            ' Validating handler below starts with this same guard.
            If Me.txt_PrIPI.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formata_Campos takes no argument, so it works on the form's fields as a whole rather
            ' than on this box alone. Validating one field therefore reformats the others as well.
            ' e.Cancel is never set here, so focus always moves on.
            Formata_Campos()

        Catch ex As Exception
            ' The reported text is the exception message plus the running method's name found by
            ' reflection, for example "txt_PrIPI_Validating". The form name tells the shared error
            ' routine where the failure came from.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus receives the form, the control, the hint text for this field and 0. SemFocus on
    ''' LostFocus is its counterpart and receives 1. Every GotFocus/LostFocus pair in this file
    ''' calls these two helpers in the same way.
    ''' </summary>
    Private Sub txt_PrICMS_DUF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrICMS_DUF.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_PrICMS_DUF, "Percentual de ICMS Dentro do Estado.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrICMS_DUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrICMS_DUF.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' In WinForms, LostFocus is raised after Validating when focus moves by keyboard but before
    ''' Leave and Validating when it moves by mouse. SemFocus therefore cannot rely on the field
    ''' having been validated yet.
    ''' </summary>
    Private Sub txt_PrICMS_DUF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrICMS_DUF.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_PrICMS_DUF, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrICMS_DUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrICMS_DUF.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Same guard as the other fields. When it matches, the tax-situation check below is
            ' skipped as well, so any earlier error icon stays on the box.
            If Me.txt_PrICMS_DUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formatting runs before the numeric test, so CDbl below reads the text as
            ' Formata_Campos left it.
            Formata_Campos()

            ' The rate is checked only when the first character of the ECF tax situation combo
            ' text is "T". For example, a combo text beginning "T" with a rate of 0 shows the
            ' warning, while any other first letter clears it.
            If Mid(Me.cmb_SitTributariaECF.Text, 1, 1) = "T" Then
                ' CDbl follows the current culture. Text it cannot convert raises an exception,
                ' which goes to Trata_Erros rather than showing the provider message.
                If CDbl(Me.txt_PrICMS_DUF.Text) <= 0 Then
                    ' The warning only places an icon and text next to the box. e.Cancel stays
                    ' False, so the user can still leave the field with a zero or negative rate.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrICMS_DUF,
                                       "Alíquota deve ser Maior que Zero - Produto Tributado.", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Passing an empty message on the valid path replaces any warning set by an
                    ' earlier validation of this same box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrICMS_DUF, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Also cleared when the product is not flagged by "T", so switching the tax
                ' situation and revalidating removes a stale warning.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrICMS_DUF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Reports the conversion or formatting failure with this handler's name. The field
            ' keeps whatever text it had.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrFunrural_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrFunrural.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_PrFunrural, "Percentual de Funrural.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrFunrural_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrFunrural.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrFunrural_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrFunrural.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_PrFunrural, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrFunrural_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrFunrural.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' The Funrural rate has no range rule here; the only work is the guard and the
            ' reformat.
            If Me.txt_PrFunrural.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Reformats the form's fields after the rate is typed. No bounds or error provider are
            ' applied to this value.
            Formata_Campos()

        Catch ex As Exception
            ' Any exception raised by Formata_Campos ends up here instead of cancelling the focus
            ' change.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlReposicao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlReposicao.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_VlReposicao, "Valor de Reposição.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlReposicao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlReposicao.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlReposicao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlReposicao.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_VlReposicao, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlReposicao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlReposicao.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' The replacement value has no comparison against cost or sale price in this handler.
            If Me.txt_VlReposicao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only formatting is applied. Unlike the sale price, changing the replacement value
            ' does not touch any related field.
            Formata_Campos()

        Catch ex As Exception
            ' Same error path as the other Validating handlers, tagged with this handler's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlVenda.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_VlVenda, "Valor de Venda.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlVenda.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlVenda.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_VlVenda, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlVenda.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Dim Nr_Percentual As String

        ' When the sale price of a loaded record changes, this handler shifts the minimum price
        ' and the second sale price by the same percentage, after asking the user. A zero or
        ' negative price resets all three to zero.
        Try
            ' Guard first, so the shared text is neither formatted nor compared with the stored
            ' price.
            If Me.txt_VlVenda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' An ADODB State of 0 means the recordset is closed. With no material recordset open,
            ' the handler stops before formatting and before touching the related prices.
            If Me.TbMateriais.State = 0 Then Exit Sub

            ' Formatting is done before the CDbl calls below, which then read the formatted texts.
            Formata_Campos()

            ' When the open recordset is empty, only the two formatting calls run and the related
            ' prices are left untouched.
            If Me.TbMateriais.RecordCount > 0 Then
                ' Only a positive price starts the percentage update. Zero or a negative value
                ' falls to the reset branch.
                If CDbl(Me.txt_VlVenda.Text) > 0 Then
                    ' A minimum price of 0 skips the whole update, including the second price,
                    ' since scaling zero gives zero anyway.
                    If CDbl(Me.txt_VlVenda_Minimo.Text) <> 0 Then
                        ' The reference is VL_VENDA in the current record, not the previous text
                        ' of the box. Retyping the stored value therefore changes nothing and asks
                        ' nothing.
                        If CDbl(Me.txt_VlVenda.Text) <> CDbl(Me.TbMateriais.Fields("VL_VENDA").Value) Then
                            ' Answering No leaves the minimum and second prices as they were and
                            ' also skips the final Formata_Campos.
                            If MsgBox("Atualizar Valor Mínimo/Valor de Venda Dois?",
                                      vbYesNo + vbQuestion, My.Application.Info.Title) = vbNo Then Exit Sub

                            ' The Double result below is stored in this String variable by
                            ' implicit conversion and turned back into a number with CDbl in the
                            ' next two statements.
                            Nr_Percentual = ""
                            ' Percentage change from the stored price. For example, stored 10.00
                            ' and typed 12.00 gives 12*100/10 - 100 = 20. Typed 8.00 gives -20,
                            ' which lowers the other prices. A stored VL_VENDA of 0 makes the
                            ' division non-finite.
                            Nr_Percentual = ((CDbl(Me.txt_VlVenda.Text) * 100 / CDbl(Me.TbMateriais.Fields("VL_VENDA").Value)) - 100)

                            ' Raises or lowers the minimum price by the same percentage. With a 20
                            ' percent change, a minimum of 8.00 becomes 8 + 8*0.20 = 9.6. CStr
                            ' writes it unformatted, which the last Formata_Campos fixes.
                            Me.txt_VlVenda_Minimo.Text = CStr(CDbl(Me.txt_VlVenda_Minimo.Text) +
                                                              (CDbl(Me.txt_VlVenda_Minimo.Text) * (CDbl(Nr_Percentual) / 100)))

                            ' Same scaling for the second sale price. With 20 percent, 11.00
                            ' becomes 11 + 11*0.20 = 13.2. A second price of 0 stays 0.
                            Me.txt_VlVenda_Dois.Text = CStr(CDbl(Me.txt_VlVenda_Dois.Text) +
                                                            (CDbl(Me.txt_VlVenda_Dois.Text) * (CDbl(Nr_Percentual) / 100)))
                        End If
                    End If
                Else
                    ' A sale price of zero or less also zeroes the minimum and second prices, so
                    ' neither can stay above a zeroed sale price.
                    Me.txt_VlVenda.Text = CStr(0)
                    ' Zeroed together with the sale price, even if the user had set it on purpose.
                    Me.txt_VlVenda_Dois.Text = CStr(0)
                    ' Zeroed as well. This keeps the minimum-versus-sale check in
                    ' txt_VlVenda_Minimo_Validating satisfied, since 0 is not greater than 0.
                    Me.txt_VlVenda_Minimo.Text = CStr(0)
                End If
            End If

            ' Runs again so the texts written by CStr above, such as "9.6", get the same display
            ' format as the rest of the form.
            Formata_Campos()
        Catch ex As Exception
            ' Non-numeric text in any of the three price boxes or in VL_VENDA makes CDbl throw,
            ' and the error is reported here.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Minimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlVenda_Minimo.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_VlVenda_Minimo, "Valor Minimo para Venda.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Minimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlVenda_Minimo.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Minimo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlVenda_Minimo.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_VlVenda_Minimo, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Minimo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlVenda_Minimo.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Guard first; when it matches, any earlier warning about the minimum price stays in
            ' place.
            If Me.txt_VlVenda_Minimo.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formatted before comparing, so both CDbl calls read formatted text.
            Formata_Campos()

            ' Equal values pass. For example, minimum 10.00 with sale 10.00 is accepted, while
            ' minimum 10.01 with sale 10.00 is flagged.
            If CDbl(Me.txt_VlVenda_Minimo.Text) > CDbl(Me.txt_VlVenda.Text) Then
                ' The warning is shown but e.Cancel is not set, so the user can leave the box with
                ' the larger minimum.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlVenda_Minimo,
                                   "Valor de Venda Mínimo não pode ser Maior que o Valor de Venda.", ErrorIconAlignment.MiddleLeft)
            Else
                ' The valid path sends an empty message, which replaces any earlier warning on
                ' this box.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlVenda_Minimo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' A non-numeric sale or minimum price makes CDbl throw; the error is reported and no
            ' provider message is set.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Dois_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlVenda_Dois.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_VlVenda_Dois, "Valor de Venda Dois.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Dois_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlVenda_Dois.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Dois_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlVenda_Dois.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_VlVenda_Dois, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlVenda_Dois_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlVenda_Dois.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' The second sale price is not compared with the sale or minimum price in this
            ' handler.
            If Me.txt_VlVenda_Dois.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only formatting happens here. The value is otherwise changed only by the
            ' proportional update in txt_VlVenda_Validating.
            Formata_Campos()

        Catch ex As Exception
            ' Reports failures from Formata_Campos with this handler's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlCusto_Gerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Gerencial.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_VlCusto_Gerencial, "Valor Custo Gerencial.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlCusto_Gerencial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto_Gerencial.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlCusto_Gerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Gerencial.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_VlCusto_Gerencial, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_VlCusto_Gerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto_Gerencial.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' The managerial cost has no bounds or cross-field checks in this handler.
            If Me.txt_VlCusto_Gerencial.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formatting only; the cost does not feed the sale prices in this handler.
            Formata_Campos()

        Catch ex As Exception
            ' Same reporting path as the other Validating handlers.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrComissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_PrComissao, "Percentual de Comissão.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrComissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrComissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_PrComissao, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_PrComissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' The commission rate is not limited to a range here; only the guard and the reformat
            ' apply.
            If Me.txt_PrComissao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Reformats the form after the commission rate is entered.
            Formata_Campos()

        Catch ex As Exception
            ' Exceptions are reported and the focus change goes ahead.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_NrIndice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrIndice.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_NrIndice, "Índice de Conversão.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_NrIndice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrIndice.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_NrIndice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrIndice.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_NrIndice, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_NrIndice_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrIndice.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' The conversion index has no value check in this handler; zero is accepted as typed.
            If Me.txt_NrIndice.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formatting only, like the other simple numeric fields.
            Formata_Campos()

        Catch ex As Exception
            ' Reports formatting failures with this handler's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Ativo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativo.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.cmb_Ativo, "Material esta Ativo.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Ativo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativo.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.cmb_Ativo, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_IsentoPis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_IsentoPis.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.cmb_IsentoPis, "Material Isento de PIS.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_IsentoPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_IsentoPis.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.cmb_IsentoPis, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_IsentoCofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_IsentoCofins.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.cmb_IsentoCofins, "Material Isento de Cofins.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_IsentoCofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_IsentoCofins.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.cmb_IsentoCofins, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub btn_Apagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apagar.Click
        '---------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Apaga Imagem selecionada
        '---------------------------------------------------------------------------------------------------
        removeuFoto = True
        ' removeuFoto is set before the picture box is emptied. Only the control's image is
        ' cleared here; nothing is written to the database in this handler.
        Me.img_Foto.Image = Nothing
    End Sub

    '================================================================================================================================================================================
    Private Sub btn_Localizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Localizar.Click
        '------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Carrega Foto
        '------------------------------------------------------------------------------------------------
        Call Carrega_Foto()
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Origem.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.cmb_Origem, "Origem da Mercadoria.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Origem.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.cmb_Origem, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Dacon_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Dacon.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.cmb_Dacon, "Utilizar Dacon.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Dacon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Dacon.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.cmb_Dacon, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Incentivo_Fiscal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Incentivo_Fiscal.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.cmb_Incentivo_Fiscal, "Possui Incentivo Fiscal.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Incentivo_Fiscal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Incentivo_Fiscal.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.cmb_Incentivo_Fiscal, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Carrega Tela de Historico das Alterações
        '--------------------------------------------------------------------------------------
        Variaveis.frm_Chamou = Me.Name
        ' frm_Chamou is filled before the history window opens. A blank or whitespace-only
        ' frm_Detalhamento shows the history as a child window centred in frm_Principal; anything
        ' else opens it modally.
        If Trim(frm_Detalhamento) = "" Then
            ' The 3 is passed through to CentraMDIFilho unchanged.
            Call CentraMDIFilho(frm_Principal, frm_Historico_Materiais, 3)
        Else
            ' Modal path, used when frm_Detalhamento holds non-blank text.
            Call CentraMDIFilho_Modal(frm_Historico_Materiais)
        End If
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_Codigo, "Código do Material.", 0)
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress,
                                                                                                                       txtContaContabilReceita.KeyPress,
                                                                                                                       txtContaContabilDespesa.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_Codigo, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub Valida_Codigo_Barra()
        '------------------------------------------------------------------------------------------------------------
        ' Para Gerar Código de Barras e necessário Cadastro de Código do Fabricante/Cód Distribuidor
        ' hoje - 02/03/2017 - Na tela de Entrada de Compras sera gerado o Codigo de Barras como Fabricante (Veja codigo)
        '------------------------------------------------------------------------------------------------------------
        Try
            ' Barcode generation runs only when X_Gera_Codigo_Barras_Produtos_Novos is True. A
            ' non-blank prefix is used as the start of the barcode. A blank prefix falls back to a
            ' "789" start, but only for codes not yet in TBL_MATERIAIS.
            If X_Gera_Codigo_Barras_Produtos_Novos = True Then
                ' Trim makes a prefix of spaces count as blank, so the "789" path is taken.
                If Trim(Nr_Prefixo_Codigo_Barras) <> "" Then
                    ' The string prefix is converted to a number for this test. A non-blank prefix
                    ' such as "0" passes the blank check but fails here, so neither branch fills
                    ' the barcode and txt_CodBarras keeps its text.
                    If Nr_Prefixo_Codigo_Barras > 0 Then
                        ' The same nine-digit limit as the "789" branch applies here.
                        If ObterTamanhoCorretoCodigo(txt_Codigo.Text) <= 999999999 Then
                            ' The whole of txt_Codigo, padded to at least three digits, follows
                            ' the prefix: code "45678" adds "45678" and code "5" adds "005". With a
                            ' nine-digit prefix and a code up to 999 this makes twelve digits.
                            txt_CodBarras.Text = Nr_Prefixo_Codigo_Barras & Format(CDbl(txt_Codigo.Text), "000")
                            ' Appends the check digit returned by Funcoes.EAN13_DV, computed from
                            ' the digits already in the box, to complete the barcode.
                            txt_CodBarras.Text = txt_CodBarras.Text & Funcoes.EAN13_DV(txt_CodBarras.Text)
                        End If
                    End If
                Else
                    ' Codes over 999999999 make no barcode, since nine is the width used for the
                    ' code in the "789" form.
                    If ObterTamanhoCorretoCodigo(txt_Codigo.Text) <= 999999999 Then
                        ' The repository is disposed at End Using, including on the early Exit Sub
                        ' below.
                        Using repositorio As IRepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()
                            ' Counts rows with the typed code. The code goes into the SQL as an
                            ' invariant-culture number from Codigo_Numerico_Sql, so a decimal
                            ' comma in the box never reaches the query.
                            Dim quantidade = repositorio.BuscarPorQuery(Of Integer)(
                                $"SELECT COUNT(CD_MATERIAL) FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Codigo_Numerico_Sql()}")
                            ' An existing material keeps its barcode. Only codes not yet in
                            ' TBL_MATERIAIS get a generated "789" barcode. The prefix branch above
                            ' does no such lookup.
                            If quantidade > 0 Then
                                ' Leaving here disposes the repository through the Using block and
                                ' returns to txt_Codigo_Validating, which then loads the existing
                                ' material.
                                Exit Sub
                            End If
                        End Using

                        ' "789" plus the number zero-padded to nine digits gives twelve digits.
                        ' For example, a value of 45 gives "789000000045".
                        txt_CodBarras.Text = $"789{Format(ObterTamanhoCorretoCodigo(txt_Codigo.Text), "000000000")}"
                        ' The check digit from Funcoes.EAN13_DV brings the twelve digits to the
                        ' thirteen of an EAN-13 barcode.
                        txt_CodBarras.Text = txt_CodBarras.Text & Funcoes.EAN13_DV(txt_CodBarras.Text)
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failure while building the barcode is reported but does not stop
            ' txt_Codigo_Validating, which continues with the lookup.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the typed code into an SQL numeric literal. CDbl reads the text in the current
    ''' culture. The "R" format then writes it back with the invariant culture, so the decimal
    ''' separator is always ".".
    ''' </summary>
    Private Function Codigo_Numerico_Sql() As String
        ' For example, "123" gives "123". Under a culture with a decimal comma, "1,5" gives "1.5".
        ' Non-numeric text throws, so callers check IsNumeric before calling.
        Return CDbl(txt_Codigo.Text).ToString("R", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Runs when the code box is validated. For a numeric code it first may generate a barcode,
    ''' then reads the code's row from TBL_MATERIAIS. An active or permitted material is loaded with
    ''' Localizar. A service code is refused and focus is kept. An unknown code with a record on
    ''' screen turns the shown data into a copy.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Dim Sql As String = Nothing
        ' Starts as Nothing so the Catch block can tell whether a recordset was ever created
        ' before closing it.
        Dim Rst As Recordset = Nothing

        ' Both the barcode step and the lookup run inside this Try, so a database failure goes to
        ' Trata_Erros.
        Try
            ' Same shared-text guard as the other fields; it also skips the barcode and the
            ' lookup.
            If Me.txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric codes skip the barcode, the lookup and the copy marking. Only the status
            ' text is reset.
            If IsNumeric(txt_Codigo.Text) Then
                ' A fresh Recordset is created for each validation and closed before the handler
                ' ends.
                Rst = New Recordset

                ' The With block only shortens the property assignments below; the recordset is
                ' still closed explicitly.
                With Rst
                    ' The barcode is set before the lookup. For an existing code, the "789" path
                    ' finds the row and leaves the barcode alone, while the prefix path still
                    ' overwrites txt_CodBarras.
                    Call Valida_Codigo_Barra() ' Codigo Fabricante


                    ' Status text is shown before the query so the user sees that a search is
                    ' running.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                    ' DoEvents lets the status bar repaint before the synchronous database call
                    ' blocks the UI thread.
                    Application.DoEvents()

                    ' Uses the shared connection ConexaoBd.CnBanco; this handler does not open or
                    ' close it.
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fetch the rows locally, so RecordCount below
                    ' returns the real count instead of -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only the three columns needed for the decisions below are read. The code is
                    ' inserted as the invariant numeric literal from Codigo_Numerico_Sql.
                    Sql = "SELECT CD_MATERIAL, " &
                               "X_SERVICO, " &
                               "X_ATIVO " &
                          "FROM DBO.TBL_MATERIAIS " &
                          "WHERE (CD_MATERIAL = " & Codigo_Numerico_Sql() & ")"
                    ' Abrir_RecordSet receives the method and form names along with the recordset
                    ' and the SQL text it opens.
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    ' Cleared right after use; the string is not read again in this handler.
                    Sql = ""

                    ' A row means the code already exists; an empty result means a new code.
                    If Rst.RecordCount > 0 Then
                        ' Only users without permission to see inactive products are blocked;
                        ' others go on to the service check.
                        If X_Visualiza_Produtos_Inativos = False Then
                            ' An inactive product is refused before the service check, whether it
                            ' is a material or a service.
                            If Rst.Fields("X_ATIVO").Value = False Then
                                ' Tells the user the product is inactive and that they lack
                                ' permission to view it.
                                MsgBox("Produto Inativo!." & vbNewLine &
                                       "Usuário sem Permissão de Visualizar Produtos Inativos.", vbExclamation, My.Application.Info.Title)
                                ' The code is cleared, but e.Cancel is not set, so focus moves on
                                ' with an empty code box.
                                Me.txt_Codigo.Text = ""
                                ' Closed here because Exit Sub below bypasses the close at the end
                                ' of the With block.
                                Call Rst.Close()
                                ' Released after closing so the Catch block would see Nothing.
                                Rst = Nothing
                                ' Returns early, before the "Pronto." status line at the end.
                                Exit Sub
                            End If
                        End If
                        ' A material row is loaded into the form. A service row with the same code
                        ' is refused instead.
                        If Rst.Fields("X_SERVICO").Value = False Then
                            ' Localizar reads the code from Codigo_Pesquisado, so it is set
                            ' immediately before the call.
                            Codigo_Pesquisado = Rst.Fields("CD_MATERIAL").Value
                            ' Loads the existing material into the form, replacing what was shown.
                            Call Localizar()
                        Else
                            ' Codes are shared between materials and services in the same table,
                            ' so a service code cannot be reused for a material.
                            MsgBox("Já Existe um Serviço Cadastrado com o Código Digitado.", vbExclamation, My.Application.Info.Title)
                            ' Clears the rejected code before keeping focus in the box.
                            Me.txt_Codigo.Text = ""
                            ' Cancelling keeps focus in the code box until a code that is not a
                            ' service is entered.
                            e.Cancel = True
                        End If
                    Else
                        ' An unknown code with no recordset open does nothing further, leaving the
                        ' form as it is for a blank new entry.
                        If TbMateriais.State <> 0 Then
                            ' With a material still on screen, its field values stay in place as
                            ' the basis of a new product under the typed code.
                            If TbMateriais.RecordCount > 0 Then

                                'NOVA ROTINA para copiar dados somente para um novo produto

                                Me.txt_Material.Text = Me.txt_Material.Text & " COPIA"
                                ' Both descriptions get " COPIA" appended. For example, "PARAFUSO
                                ' 10MM" becomes "PARAFUSO 10MM COPIA". Validating the same unknown
                                ' code again appends it a second time.
                                Me.txt_Material_Venda.Text = Me.txt_Material_Venda.Text & " COPIA"

                            End If
                        End If
                    End If

                    ' Closed on every normal path through the lookup except the inactive-product
                    ' exit, which closes its own.
                    Call Rst.Close()
                    ' Released so the recordset is not reused on the next validation.
                    Rst = Nothing
                End With

            End If

            ' Reached for non-numeric codes too, so the status bar always returns to "Pronto."
            ' unless the handler left early.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A State other than 0 means still open. The Nothing test covers failures raised
            ' before the recordset was created, such as in Valida_Codigo_Barra.
            If Rst IsNot Nothing AndAlso Rst.State <> 0 Then Call Rst.Close()
            ' Released after any cleanup so the recordset is not left referenced.
            Rst = Nothing
            ' Reports the exception with this handler's name; e.Cancel stays as set so far.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '================================================================================================================================================================================
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus

        ' Hint shown for the general notes box; no Validating handler is attached to it in this
        ' file.
        Call ComFocus(Me, Me.txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus

        ' Restores the notes box through SemFocus with the same 1 used by the other fields.
        Call SemFocus(Me, Me.txt_OBS, 1)
    End Sub

    Private Sub txt_OBSNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSNF.GotFocus

        ' Hint for the notes printed on the invoice, kept apart from the general notes.
        Call ComFocus(Me, Me.txt_OBSNF, "Observações para Nota Fiscal.", 0)
    End Sub

    Private Sub txt_OBSNF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSNF.LostFocus

        ' Counterpart of the GotFocus call above for the invoice notes box.
        Call SemFocus(Me, Me.txt_OBSNF, 1)
    End Sub

    '================================================================================================================================================================================
    Private Sub cmb_Agrotoxico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Agrotoxico.GotFocus

        ' Hint for the pesticide combo; the pesticide details themselves are opened by
        ' btn_Agrotoxico.
        Call ComFocus(Me, Me.cmb_Agrotoxico, "Definir Material como Agrotóxico.", 0)
    End Sub

    Private Sub cmb_Agrotoxico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Agrotoxico.LostFocus

        ' Same LostFocus pattern as the other combos.
        Call SemFocus(Me, Me.cmb_Agrotoxico, 1)
    End Sub

    ''' <summary>
    ''' The pesticide details form opens only when lbl_DtCadastro holds text that parses as a date,
    ''' meaning a saved record is shown. Otherwise the click does nothing and shows no message.
    ''' </summary>
    Private Sub btn_Agrotoxico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Agrotoxico.Click
        '--------------------------------------------------------------------------------------
        ' carrega tela de Agrotóxicos
        '--------------------------------------------------------------------------------------
        If IsDate(Me.lbl_DtCadastro.Text) Then
            ' The 3 is passed through to Centra_Detalhamento; the import button below passes 0 to
            ' the same routine.
            Call Centra_Detalhamento(frm_Materiais_Agrotoxicos, 3)
        End If
    End Sub

    ''' <summary>
    ''' Hint for the import tax rate box.
    ''' </summary>
    Private Sub txt_II_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_II.GotFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_II, "Alíquota do Imposto de Importação II.", 0)
    End Sub

    ''' <summary>
    ''' Passes the typed key and the box's current text to Funcoes.NumerosD, whose returned code
    ''' replaces the key, like the other decimal fields.
    ''' </summary>
    Private Sub txt_II_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_II.KeyPress
        '-----------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' So Permite digitar numeros
        '-----------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Same LostFocus pattern as the other numeric boxes.
    ''' </summary>
    Private Sub txt_II_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_II.LostFocus
        '--------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_II, 1)
    End Sub

    ''' <summary>
    ''' The import tax rate has no bounds check here; only the guard and reformat apply.
    ''' </summary>
    Private Sub txt_II_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_II.Validating
        '------------------------------------------------------------------------------------------------------------------------------
        ' hoje - 02/10/2015 ENTROU NO DIA 02/04/2014
        ' Verifica se os campos foram Preenchidos
        '------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Shared-text guard, as in the other handlers.
            If Me.txt_II.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Reformats the form's fields after the rate changes.
            Formata_Campos()

        Catch ex As Exception
            ' Reports formatting failures with this handler's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' 20.09.2017 - Rotina para poder visualizar o XML das notas fiscais (Chamado n° 263346)
    Private Sub btn_Importar_Doc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Importar_Doc.Click
        '-----------------------------------------------------------------------------------------
        ' 01/11/2017
        ' mostra tela de Importação de Arquivos XML do Aplicativo de Nota
        '-----------------------------------------------------------------------------------------
        If IsNumeric(txt_Codigo.Text) Then
            ' The caller's name is stored before the import window opens; this only happens when
            ' the code box is numeric.
            Variaveis.frm_Chamou = Me.Name

            ' Opens the import window through Centra_Detalhamento with 0.
            Call Centra_Detalhamento(frm_Importar_Arquivos, 0)

        End If
    End Sub

    ''' <summary>
    ''' Hint for the classification code box; no KeyPress or Validating handler is attached to it in
    ''' this file.
    ''' </summary>
    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        '--------------------------------------------------------------------------------------
        ' 20.10.2018
        ' atribui cor ao campo Foco entrada
        '--------------------------------------------------------------------------------------
        Call ComFocus(Me, Me.txt_Classificacao, "Código da Classificação do Material.", 0)

    End Sub

    ''' <summary>
    ''' Counterpart of the GotFocus call above for the classification box.
    ''' </summary>
    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        '--------------------------------------------------------------------------------------
        ' 20.10.2018
        ' atribui cor ao campo sem Foco
        '--------------------------------------------------------------------------------------
        Call SemFocus(Me, Me.txt_Classificacao, 1)

    End Sub

End Class
