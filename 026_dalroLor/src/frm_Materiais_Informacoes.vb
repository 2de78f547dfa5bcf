' Handles the per-field events for the product, dimension, tax and accounting inputs of the
' materials form. Typing is filtered through NumerosD, Numeros or Letras, and focus changes go
' through ComFocus and SemFocus. Validation either reformats the form through Formata_Campos or
' looks a typed code up in the database, filling the matching description label and flagging the
' box through the main form's ErrorProvider. Width and length validation also recalculate the
' served area when the product's unit asks for it. Each KeyDown handler opens its search form when
' the key equal to Cd_Campo_Pesq is pressed, by calling the matching button handler.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each key typed into a decimal box goes to NumerosD as its character code, along with the
    ''' current text of whichever control has focus. The character it returns replaces the typed
    ''' key, so the box must hold focus while typing for the right text to be checked.
    ''' </summary>
    Private Sub txt_NrDensidade_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrDensidade.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' When the text equals txt_DescCampo, validation ends before any formatting or conversion is
    ''' done.
    ''' </summary>
    Private Sub txt_NrDensidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDensidade.Validating

        Try

            If txt_NrDensidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos runs before the numeric test, so the value CDbl reads is the one
            ' after reformatting.
            Formata_Campos()

            ' When the text is not a number, CDbl raises an exception and the handler below
            ' reports it. For zero or a negative value no call is made, so any marker already on
            ' the box stays.
            If CDbl(txt_NrDensidade.Text) > 0 Then
                ' An empty message is passed here, the same call the code lookups make when a code
                ' is found.
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrDensidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The error text joins the exception message with the running method's name, read by
            ' reflection, so the report names the handler that failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrConcentracao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConcentracao.GotFocus

        ComFocus(Me, txt_NrConcentracao, "Concentração do Produto.", 0)

    End Sub
    Private Sub txt_NrConcentracao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConcentracao.LostFocus

        SemFocus(Me, txt_NrConcentracao, 2)

    End Sub
    Private Sub txt_NrConcentracao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrConcentracao.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Follows the same rules as the density box: stop on txt_DescCampo, format, then call
    ''' Provider_Erro with an empty message only for a value above zero.
    ''' </summary>
    Private Sub txt_NrConcentracao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrConcentracao.Validating

        Try

            If txt_NrConcentracao.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            If CDbl(txt_NrConcentracao.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrConcentracao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The technical details form opens only for a material that is already stored. The code must
    ''' be numeric and Busca_Count must find at least one TBL_MATERIAIS row with that CD_MATERIAL.
    ''' </summary>
    Private Sub btn_Informacoes_Tecnicas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacoes_Tecnicas.Click

        If IsNumeric(txt_Codigo.Text) Then
            ' The code text goes straight into the filter, which is why the IsNumeric check above
            ' has to come first.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                Centra_Detalhamento(frm_Materiais_Informacoes_Tecnicas, 3)
            End If
        End If

    End Sub
    Private Sub txt_NrAltura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAltura.GotFocus

        ComFocus(Me, txt_NrAltura, "Altura do Produto.", 0)

    End Sub
    Private Sub txt_NrAltura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAltura.LostFocus

        SemFocus(Me, txt_NrAltura, 2)

    End Sub
    Private Sub txt_NrAltura_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrAltura.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Height only reformats the form; unlike density and concentration, it makes no Provider_Erro
    ''' call.
    ''' </summary>
    Private Sub txt_NrAltura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrAltura.Validating

        Try

            If txt_NrAltura.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_NrLargura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura.GotFocus

        ComFocus(Me, txt_NrLargura, "Largura do Produto.", 0)

    End Sub
    Private Sub txt_NrLargura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura.LostFocus

        SemFocus(Me, txt_NrLargura, 2)

    End Sub
    Private Sub txt_NrLargura_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrLargura.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Width validation recalculates the area first. The calculation therefore runs even when the
    ''' text equals txt_DescCampo and the rest of the handler is skipped.
    ''' </summary>
    Private Sub txt_NrLargura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura.Validating
        Try

            ' CalcularAreaAtendida has no handler of its own, so a failed conversion or query
            ' inside it is reported by this handler's Catch.
            Call CalcularAreaAtendida()

            If txt_NrLargura.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets txtAreaAtendida to width times length, but only when the unit typed in txt_Unidade is
    ''' marked in TBL_MATERIAIS_UNIDADE to be calculated by total area. It is called from both the
    ''' width and the length validation, so the area follows whichever dimension was edited last.
    ''' </summary>
    Private Sub CalcularAreaAtendida()

        ' Either dimension being blank stops the calculation before any query, so the area keeps
        ' its previous value.
        If txt_NrLargura.Text = "" OrElse txt_NrComprimento.Text = "" Then Return

        Dim repo As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase
        ' An empty unit box is sent as code 0. Any other unit text is converted with CLng, which
        ' raises an exception for text that is not a whole number.
        Dim realizarCalculo = repo.BuscarPorQuery(Of Boolean)(
            $"SELECT X_REALIZAR_CALCULO_PELA_AREA_TOTAL FROM TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = {If(txt_Unidade.Text = "", 0, CLng(txt_Unidade.Text))}"
            )

        ' When the flag query returns false the area is left untouched and is not cleared.
        If realizarCalculo Then
            ' The product is assigned straight to the Text property. For example, a width of 2.5
            ' and a length of 4 give 10, which Formata_Campos then reformats.
            txtAreaAtendida.Text = CDbl(txt_NrLargura.Text) * CDbl(txt_NrComprimento.Text)
            Formata_Campos()
        End If

    End Sub

    Private Sub txt_NrComprimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento.GotFocus

        ComFocus(Me, txt_NrComprimento, "Comprimento do Produto.", 0)

    End Sub
    Private Sub txt_NrComprimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento.LostFocus

        SemFocus(Me, txt_NrComprimento, 2)

    End Sub
    Private Sub txt_NrComprimento_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrComprimento.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Mirrors width validation: the area is recalculated before the txt_DescCampo check, then the
    ''' form is reformatted.
    ''' </summary>
    Private Sub txt_NrComprimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrComprimento.Validating

        Try


            Call CalcularAreaAtendida()

            If txt_NrComprimento.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrEspessura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEspessura.GotFocus

        ComFocus(Me, txt_NrEspessura, "Espessura do Produto.", 0)

    End Sub
    Private Sub txt_NrEspessura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEspessura.LostFocus

        SemFocus(Me, txt_NrEspessura, 2)

    End Sub
    Private Sub txt_NrEspessura_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrEspessura.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_NrEspessura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrEspessura.Validating

        Try

            If txt_NrEspessura.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Conta_Ctb_APrazo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Ctb_APrazo.GotFocus

        ComFocus(Me, txt_Conta_Ctb_APrazo, "Código da Conta Contábil de Crédito para vendas a Prazo.", 0)

    End Sub
    ''' <summary>
    ''' Pressing the key stored in Cd_Campo_Pesq in the account box has the same effect as clicking
    ''' its search button. The key event arguments are passed on as plain EventArgs.
    ''' </summary>
    Private Sub txt_Conta_Ctb_APrazo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Conta_Ctb_APrazo.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ContaCtb_APrazo_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' frm_Nome gets the form name plus "_APrazo" before the chart-of-accounts search opens. The
    ''' shared variable must be set before Centra_Pesquisa is called.
    ''' </summary>
    Private Sub btn_ContaCtb_APrazo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ContaCtb_APrazo.Click

        Try

            frm_Nome = Me.Name & "_APrazo"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Account codes take only the characters Numeros returns, with no current text passed as there
    ''' is for decimal boxes.
    ''' </summary>
    Private Sub txt_Conta_Ctb_APrazo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Conta_Ctb_APrazo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Conta_Ctb_APrazo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Ctb_APrazo.LostFocus

        SemFocus(Me, txt_Conta_Ctb_APrazo, 1)

    End Sub
    ''' <summary>
    ''' Looks the typed account up for the current company and fills its description label. An
    ''' unknown numeric code sets e.Cancel, so focus stays in the box until the code is fixed. A
    ''' blank or non-numeric entry clears the label and the error and lets focus move on.
    ''' </summary>
    Private Sub txt_Conta_Ctb_APrazo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Ctb_APrazo.Validating

        Try

            If txt_Conta_Ctb_APrazo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Ctb_APrazo.Text) = True Then
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil a Prazo."
                Application.DoEvents()

                Dim Tb_Localiza As New Recordset
                Dim Sql As String

                With Tb_Localiza

                    .ActiveConnection = CnBanco
                    ' A client-side ADO cursor fills RecordCount with the real row count, which
                    ' the zero test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The typed text is joined straight into the SQL, so the IsNumeric check above
                    ' is what keeps the statement well formed. Only rows with X_TIPO = 0 for
                    ' Codigo_Empresa match.
                    Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Ctb_APrazo.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Localiza, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb_APrazo, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        ' Only the first returned row supplies the description.
                        lbl_Conta_Ctb_APrazo.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb_APrazo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb_Localiza = Nothing

                End With

            Else
                ' This branch also covers an empty box, so clearing the code clears the
                ' description without an error.
                lbl_Conta_Ctb_APrazo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb_APrazo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Tipo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus

        ComFocus(Me, txt_Tipo, "Código do Tipo de Produto.", 0)

    End Sub
    Private Sub txt_Tipo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus

        SemFocus(Me, txt_Tipo, 1)

    End Sub
    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Tipo.KeyDown

        Try

            ' The product-type box opens its search the same way, through btn_Tipo_Click.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Tipo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Uses the same lookup pattern as the account box, against TBL_MATERIAIS_TIPOS and with no
    ''' company filter. A missing code cancels the focus change, and a non-numeric entry clears
    ''' lbl_Tipo.
    ''' </summary>
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating

        Try

            If txt_Tipo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tipo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo."
                Application.DoEvents()

                Dim Tb_Localiza As New Recordset
                Dim Sql As String

                With Tb_Localiza

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' IsNumeric guards this concatenation just as it does for the account code.
                    Sql = "SELECT DS_TIPO FROM DBO.TBL_MATERIAIS_TIPOS WHERE CD_TIPO = " & txt_Tipo.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Localiza, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Tipo.Text = .Fields("DS_TIPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb_Localiza = Nothing

                End With

            Else
                lbl_Tipo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Tipo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Tipo.Click

        Try

            ' Type and form searches both open frm_PesqPadrao. They differ only in the suffix
            ' written to frm_Nome and in the form name passed as the second argument, so both must
            ' change together.
            frm_Nome = Me.Name & "_Tipos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tipos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Forma_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Forma.GotFocus

        ComFocus(Me, txt_Forma, "Código da Forma.", 0)

    End Sub
    Private Sub txt_Forma_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Forma.LostFocus

        SemFocus(Me, txt_Forma, 1)

    End Sub
    Private Sub txt_Forma_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Forma.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Forma_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Forma_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Forma.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' The form lookup repeats the type lookup against TBL_MATERIAIS_FORMAS. An unknown numeric
    ''' code sets e.Cancel, and a blank or non-numeric entry clears lbl_Forma and the error.
    ''' </summary>
    Private Sub txt_Forma_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Forma.Validating

        Try

            If txt_Forma.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Forma.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma."
                Application.DoEvents()

                Dim Tb_Localiza As New Recordset
                Dim Sql As String

                With Tb_Localiza

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_FORMA FROM DBO.TBL_MATERIAIS_FORMAS WHERE CD_FORMA = " & txt_Forma.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Localiza, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Forma.Text = .Fields("DS_FORMA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb_Localiza = Nothing

                End With

            Else
                lbl_Forma.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Forma, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the "_Formas" suffix and "frm_Materiais_Formas" with the shared search form, matching
    ''' the pair used for types.
    ''' </summary>
    Private Sub btn_Forma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Forma.Click

        Try

            frm_Nome = Me.Name & "_Formas"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Formas", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Finame_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Finame.GotFocus

        ComFocus(Me, txt_Finame, "Número do Finame.", 0)

    End Sub
    Private Sub txt_Finame_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Finame.KeyPress

        ' The Finame number accepts only the characters Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Finame_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Finame.LostFocus

        SemFocus(Me, txt_Finame, 1)

    End Sub
    ''' <summary>
    ''' Gated like the technical details button: a numeric code with at least one stored
    ''' TBL_MATERIAIS row is needed before the specific entities form opens.
    ''' </summary>
    Private Sub btn_EntidadesEspecificas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_EntidadesEspecificas.Click

        If IsNumeric(txt_Codigo.Text) Then
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                Centra_Detalhamento(frm_Materiais_Entidades_Especificas, 3)
            End If
        End If

    End Sub
    Private Sub txt_PrMargem_ST_Emp_Simples_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST_Emp_Simples.GotFocus

        ComFocus(Me, txt_PrMargem_ST_Emp_Simples, "Percentual Margem Situação Tributária - MVA Empresas Simples Nacional.", 0)

    End Sub
    Private Sub txt_PrMargem_ST_Emp_Simples_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_PrMargem_ST_Emp_Simples.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_PrMargem_ST_Emp_Simples_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST_Emp_Simples.LostFocus

        SemFocus(Me, txt_PrMargem_ST_Emp_Simples, 1)

    End Sub
    ''' <summary>
    ''' Formatting is skipped when the text equals txt_DescCampo; otherwise the whole form is
    ''' reformatted.
    ''' </summary>
    Private Sub txt_PrMargem_ST_Emp_Simples_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST_Emp_Simples.Validating

        Try

            If txt_PrMargem_ST_Emp_Simples.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Lucro_Estimado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Estimado.GotFocus

        ComFocus(Me, txt_Lucro_Estimado, "Informe o % Lucro Estimado.", 0)

    End Sub
    Private Sub txt_Lucro_Estimado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Estimado.LostFocus

        SemFocus(Me, txt_Lucro_Estimado, 1)

    End Sub
    Private Sub txt_Lucro_Estimado_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Lucro_Estimado.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Profit validation calls Formata_Campos with no txt_DescCampo check and no Try block, so an
    ''' exception raised there is not reported through Trata_Erros by this handler.
    ''' </summary>
    Private Sub txt_Lucro_Estimado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lucro_Estimado.Validating

        Formata_Campos()

    End Sub
    Private Sub txt_Lucro_Minimo_Estimado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Minimo_Estimado.GotFocus

        ComFocus(Me, txt_Lucro_Minimo_Estimado, "Informe o % Lucro Mínimo Estimado.", 0)

    End Sub
    Private Sub txt_Lucro_Minimo_Estimado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Minimo_Estimado.LostFocus

        SemFocus(Me, txt_Lucro_Minimo_Estimado, 1)

    End Sub
    Private Sub txt_Lucro_Minimo_Estimado_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Lucro_Minimo_Estimado.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    ''' <summary>
    ''' Same as the estimated profit box: formatting always runs and nothing is caught here.
    ''' </summary>
    Private Sub txt_Lucro_Minimo_Estimado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lucro_Minimo_Estimado.Validating

        Formata_Campos()

    End Sub
    ''' <summary>
    ''' The supplier box passes 1 as the last ComFocus argument, where the other boxes in this file
    ''' pass 0.
    ''' </summary>
    Private Sub txt_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus

        ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)

    End Sub
    Private Sub txt_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus

        SemFocus(Me, txt_Fornecedor, 1)

    End Sub
    Private Sub txt_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Fornecedor.KeyPress

        ' The supplier box filters through Letras with True rather than a digit-only filter, and
        ' the returned value is converted back to a single character.
        e.KeyChar = CChar(Letras(e.KeyChar, True))

    End Sub
    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key calls btn_Fornecedor_Click directly with the key event
    ''' arguments, and any failure there is reported through Trata_Erros under this handler's name.
    ''' </summary>
    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Fornecedor.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Fornecedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
