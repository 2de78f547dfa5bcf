' Handles part of the frm_CME form: it checks the IPI and PIS/COFINS tax situation codes (exit and
' entry) and the document type code, and it recalculates purchase note taxes in bulk for the
' current code. Each code field follows the same path. GotFocus and LostFocus pass the box to
' ComFocus and SemFocus, KeyPress filters typed characters, and the Cd_Campo_Pesq key opens the
' same search as the field's button. Validating then looks the code up through ADODB on the shared
' CnBanco connection and shows the description in the matching label. Field errors go to
' frm_Principal's ErrorProvider through Provider_Erro, and exceptions go to Trata_Erros. Two combo
' boxes enable or disable dependent fields.
Imports ADODB
Imports System.ComponentModel

Imports nMivorio.ClassesGlobais.Classes_Banco_de_Dados
Imports nMivorio.ClassesGlobais.Classes_Diversas.Rotinas_Diversas
Imports nMivorio.ClassesGlobais.Classes_Diversas

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

#Region "SITUAÇÃO TRIBUTÁRIA IPI"

    ''' <summary>
    ''' Runs when the IPI exit code box is validated. An empty box is only flagged as required. A
    ''' numeric code is looked up and its description copied to lbl_SitTributaria_IPI_Saida. A
    ''' non-numeric one clears the label and is flagged. Only an unknown numeric code sets e.Cancel,
    ''' which in Windows Forms keeps focus in the box, so after empty or non-numeric input the user
    ''' can leave with the error icon still shown.
    ''' </summary>
    Private Sub txt_SitTributaria_IPI_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_SitTributaria_IPI_Saida.Validating
        Dim Rst As New Recordset
        Try

            If txt_SitTributaria_IPI_Saida.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Saida, "Código da Situação Tributária IPI é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the text equals txt_DescCampo the handler returns before any lookup, leaving
            ' the label and the error icon as they were.
            If txt_SitTributaria_IPI_Saida.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SitTributaria_IPI_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária IPI Saída."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' 3 is the ADODB client-side cursor location; with it RecordCount holds the
                    ' real row count, which the zero test below relies on.
                    .CursorLocation = 3
                    Sql = "SELECT DS_SITTRIBUTARIA_IPI FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_IPI WHERE CD_SITTRIBUTARIA_IPI = " & txt_SitTributaria_IPI_Saida.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    ' A count of 0 means the code has no row in the IPI table; typing a code with
                    ' no matching row keeps the user in the box with the "Nenhuma Situação
                    ' Tributária" message shown.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Saida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first returned row's description is copied to the label.
                        lbl_SitTributaria_IPI_Saida.Text = .Fields("DS_SITTRIBUTARIA_IPI").Value
                        ' Calling Provider_Erro with an empty message is how a previous error icon
                        ' on the box is cleared after a successful lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Saida, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_SitTributaria_IPI_Saida.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Saida, "Código da Situação Tributária IPI é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' On failure the recordset opened above is handed to Fechar_Recordset before
            ' Trata_Erros reports the message with the handler name appended.
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared frm_Nome to this form's name plus a suffix for this field, then shows the
    ''' generic frm_PesqPadrao through Centra_Pesquisa. Each tax code button uses the same search
    ''' form but its own suffix in frm_Nome.
    ''' </summary>
    Private Sub btn_SitTributaria_IPI_Saida_Click(sender As Object, e As EventArgs) Handles btn_SitTributaria_IPI_Saida.Click
        Try
            frm_Nome = Me.Name & "_SitTributaria_IPI_Saida_IPI"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "SITUAÇÃO TRIBUTÁRIA PIS/COFINS"

    ''' <summary>
    ''' Focus entry and exit pass this box to ComFocus with a hint text and to SemFocus; nothing
    ''' else on the form is touched here.
    ''' </summary>
    Private Sub txt_SitTributaria_PIS_COFINS_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_PIS_Saida.GotFocus
        ComFocus(Me, txt_SitTributaria_PIS_Saida, "Código da Situação Tributária PIS/COFINS.", 0)
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_PIS_Saida.LostFocus
        SemFocus(Me, txt_SitTributaria_PIS_Saida, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key whose code equals Cd_Campo_Pesq opens the search exactly as a click on the
    ''' PIS exit button does, passing the KeyEventArgs as the click's EventArgs. Other keys have no
    ''' effect.
    ''' </summary>
    Private Sub txt_SitTributaria_PIS_COFINS_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SitTributaria_PIS_Saida.KeyDown
        Try
            Select Case CInt(e.KeyCode)
                Case Cd_Campo_Pesq
                    Call btn_SitTributaria_PIS_COFINS_Saida_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SitTributaria_PIS_Saida.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed one, so what reaches the box is whatever Numeros maps the key to.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same flow as the IPI check, but against the PIS/COFINS table. Empty input is flagged and
    ''' left, unknown numeric codes cancel validation, and known ones fill
    ''' lbl_SitTributaria_PIS_Saida.
    ''' </summary>
    Private Sub txt_SitTributaria_PIS_COFINS_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_SitTributaria_PIS_Saida.Validating
        Dim Rst As New Recordset
        Try

            If txt_SitTributaria_PIS_Saida.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Saida, "Código da Situação Tributária PIS/COFINS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_SitTributaria_PIS_Saida.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SitTributaria_PIS_Saida.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária PIS/COFINS Saída."
                System.Windows.Forms.Application.DoEvents()
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    Sql = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & txt_SitTributaria_PIS_Saida.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Saida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SitTributaria_PIS_Saida.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Saida, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_SitTributaria_PIS_Saida.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Saida, "Código da Situação Tributária PIS/COFINS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SitTributaria_PIS_COFINS_Saida_Click(sender As Object, e As EventArgs) Handles btn_SitTributaria_PIS_Saida.Click
        Try
            frm_Nome = Me.Name & "_SitTributaria_PIS_COFINS_Saida_PIS_COFINS"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "SITUAÇÃO TRIBUTÁRIA PIS/COFINS ENTRADA"

    Private Sub txt_SitTributaria_PIS_COFINS_Entrada_GotFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_PIS_Entrada.GotFocus
        ComFocus(Me, txt_SitTributaria_PIS_Entrada, "Código da Situação Tributária PIS.", 0)
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Entrada_LostFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_PIS_Entrada.LostFocus
        SemFocus(Me, txt_SitTributaria_PIS_Entrada, 1)
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SitTributaria_PIS_Entrada.KeyDown
        Try
            Select Case CInt(e.KeyCode)
                Case Cd_Campo_Pesq
                    Call btn_SitTributaria_PIS_COFINS_Entrada_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SitTributaria_PIS_COFINS_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SitTributaria_PIS_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Entry-side PIS check. It queries the same PIS/COFINS table as the exit field, so one code
    ''' list serves both; only the label, status text and messages differ.
    ''' </summary>
    Private Sub txt_SitTributaria_PIS_COFINS_Entrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_SitTributaria_PIS_Entrada.Validating
        Dim Rst As New Recordset
        Try

            If txt_SitTributaria_PIS_Entrada.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Entrada, "Código da Situação Tributária PIS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_SitTributaria_PIS_Entrada.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SitTributaria_PIS_Entrada.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária PIS Entrada."
                System.Windows.Forms.Application.DoEvents()
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    Sql = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & txt_SitTributaria_PIS_Entrada.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Entrada, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SitTributaria_PIS_Entrada.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Entrada, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_SitTributaria_PIS_Entrada.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Entrada, "Código da Situação Tributária PIS/COFINS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SitTributaria_PIS_COFINS_Entrada_Click(sender As Object, e As EventArgs) Handles btn_SitTributaria_PIS_Entrada.Click
        Try
            ' This suffix differs from the exit button's only in naming the entry field; both open
            ' the same frm_PesqPadrao.
            frm_Nome = Me.Name & "_SitTributaria_PIS_COFINS_Entrada_PIS_COFINS"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "COPIAR REGISTRO"

    ''' <summary>
    ''' Delegates to Copiar_Registro with no checks of its own.
    ''' </summary>
    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

#End Region

#Region "EXTENSÃO CONTÁBIL - A VISTA DIF PISCOFINS"

    ''' <summary>
    ''' The last ComFocus argument is 1 here and for the document type, but 0 for the tax code
    ''' fields and the regulated-operation field.
    ''' </summary>
    Private Sub txt_Extensao_Contabil_AVista_GotFocus(sender As Object, e As EventArgs) Handles txt_Extensao_Contabil_AVista.GotFocus
        ComFocus(Me, txt_Extensao_Contabil_AVista, "Código da Extensão Contábil Mivorio a Vista.", 1)
    End Sub

    Private Sub txt_Extensao_Contabil_AVista_LostFocus(sender As Object, e As EventArgs) Handles txt_Extensao_Contabil_AVista.LostFocus
        SemFocus(Me, txt_Extensao_Contabil_AVista, 1)
    End Sub

#End Region

#Region "ATUALIZAR NOTA DE COMPRAS"

    ''' <summary>
    ''' Recalculates taxes on every purchase entry note item tied to the CME code in txt_Codigo.
    ''' After a Yes answer it reads the matching rows of
    ''' SEL_CALCULA_ESTOQUE_COMPRAS_NOTAFISCAL_ENTRADA and runs two stored procedures on CnBanco for
    ''' each row.
    ''' </summary>
    Private Sub btn_Atualizar_Impostos_Compras_Entradas_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Impostos_Compras_Entradas.Click
        Dim Rst As Recordset = Nothing
        Try

            ' An empty or non-numeric code ends the handler silently, before the prompt appears.
            If IsNumeric(txt_Codigo.Text) = False Then Exit Sub
            ' vbDefaultButton2 makes No the default button, so pressing Enter cancels the update.
            Dim r As MsgBoxResult = MsgBox("Confirma Atualização de Todas as Notas de Compras Itens Vinculadas a esse Código de Natureza? " & txt_Codigo.Text & "", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
            If r = vbNo Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Notas de Compras Entradas."
            System.Windows.Forms.Application.DoEvents()

            ' Rst starts as Nothing and is created only after confirmation, so a failure before
            ' this point passes Nothing to Fechar_Recordset.
            Rst = New Recordset
            Dim Sql As String
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Sql = "SELECT * FROM DBO.SEL_CALCULA_ESTOQUE_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_CME = " & txt_Codigo.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                Sql = Nothing

                Me.Cursor = Cursors.WaitCursor
                Do Until .EOF
                    ' Progress is AbsolutePosition divided by RecordCount, times 100, formatted
                    ' "Standard" with two decimals. The 3rd of 12 rows shows 25.00%, and the last
                    ' row shows 100.00% because the text is written before that row is processed.
                    frm_Principal.st_Status.Text = "Notas de Entradas: - " & Format(CInt(.AbsolutePosition) / CDbl(.RecordCount) * 100, "Standard") & "% Concluído"
                    System.Windows.Forms.Application.DoEvents()
                    ' The item's taxes are recalculated first, using the entry, item, CME and
                    ' material codes, and then the whole entry's totals. This order makes the
                    ' totals include the item just updated. An entry with several listed items has
                    ' its totals recomputed once per item row.
                    CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & .Fields("CD_ENTRADA").Value & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_CME").Value & "," & .Fields("CD_MATERIAL").Value)
                    CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & .Fields("CD_ENTRADA").Value)
                    .MoveNext()
                Loop
                ' The "Pronto." status, the default cursor and the success message are reached
                ' only after every row has completed; any failure goes to the catch block instead.
                frm_Principal.st_Status.Text = "Pronto."
                Me.Cursor = Cursors.Default
                .Close()
            End With
            MsgBox("Atualiazação Realizada com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
        Catch ex As Exception
            ' The cursor is restored and an open recordset is closed on failure. The status bar
            ' keeps the last progress text.
            Me.Cursor = Cursors.Default
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Código da Operação - Tipo de Documento"

    Private Sub txt_TipoDoc_GotFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.GotFocus
        ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub

    Private Sub txt_TipoDoc_LostFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.LostFocus
        SemFocus(Me, txt_TipoDoc, 1)
    End Sub

    Private Sub txt_TipoDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            Select Case CInt(e.KeyCode)
                Case Cd_Campo_Pesq
                    Call btn_TipoDoc_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TipoDoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the tax code fields, an empty document type also clears lbl_TipoDoc before returning.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(sender As Object, e As CancelEventArgs) Handles txt_TipoDoc.Validating
        Dim Rst As New Recordset
        Try
            If txt_TipoDoc.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_TipoDoc.Text = ""
                Exit Sub
            End If

            If txt_TipoDoc.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_TipoDoc.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Documento."
                System.Windows.Forms.Application.DoEvents()
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    ' The lookup is limited to CD_OPERACAO = 2 and the current Codigo_Empresa. A
                    ' code that exists only for another company or operation is therefore reported
                    ' as not found and cancels validation.
                    Sql = "SELECT DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & ") AND (CD_OPERACAO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_TipoDoc.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Here frm_Nome is just the form name, and the dedicated frm_PesqTipo_Documentos is shown with
    ''' "frm_Tipo_Documentos" as its second argument instead of the generic search form.
    ''' </summary>
    Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Ties the deduction combo to cmb_Zera_Base_Valor_ICMS. At index 0 the deduction combo is
    ''' reset to its own index 0 and locked along with its label. Any other index only unlocks them,
    ''' keeping whatever was selected before.
    ''' </summary>
    Private Sub cmb_Zera_Base_Valor_ICMS_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Zera_Base_Valor_ICMS.SelectedValueChanged

        If cmb_Zera_Base_Valor_ICMS.SelectedIndex = 0 Then
            cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.SelectedIndex = 0
            cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = False
            lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = False
        Else
            cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = True
            lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = True
        End If

    End Sub

    Private Sub cmb_Venda_Ordem_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Venda_Ordem.SelectedValueChanged

        ' At index 0 the document type box, button and labels are disabled and emptied, and any
        ' error icon left by txt_TipoDoc_Validating is cleared, so a disabled field shows no
        ' pending error. Other indexes re-enable the controls but don't restore earlier text.
        If cmb_Venda_Ordem.SelectedIndex = 0 Then
            txt_TipoDoc.Enabled = False
            btn_TipoDoc.Enabled = False
            lbl_TipoDoc.Enabled = False
            lab_TipoDoc.Enabled = False
            txt_TipoDoc.Text = ""
            lbl_TipoDoc.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
        Else
            txt_TipoDoc.Enabled = True
            btn_TipoDoc.Enabled = True
            lbl_TipoDoc.Enabled = True
            lab_TipoDoc.Enabled = True
        End If

    End Sub

    Private Sub txt_Operacao_ANP_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao_ANP.GotFocus
        Call ComFocus(Me, txt_Operacao_ANP, "Código de Operação para Regulados.", 0)
    End Sub

    Private Sub txt_Operacao_ANP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operacao_ANP.KeyPress
        ' Letras receives the typed character with False, and its return value replaces the key,
        ' so the box accepts whatever Letras lets through.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Operacao_ANP_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao_ANP.LostFocus
        SemFocus(Me, txt_Operacao_ANP, 1)
    End Sub

End Class
