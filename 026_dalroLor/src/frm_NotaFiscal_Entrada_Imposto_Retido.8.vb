' Reads company and branch settings into form-level variables and validates the withheld-tax
' fields of an inbound invoice against the database. The PIS, Cofins, IRRF and CSLL code boxes
' each follow one pattern. Typed characters pass through Numeros, the search key opens the shared
' withheld-tax search form, and Validating looks the code up in TBL_IMPOSTOS_RETIDOS and copies
' VL_VARIACAO_IMPOSTO into the matching txt_Imposto_ box. The accounting-table box is checked
' against SEL_CONTABIL_TABELA_CONTABIL and can start Gravar(0), while the payment-date boxes are
' checked by Format_Data. All queries run on the shared CnBanco connection through
' Abrir_RecordSet, and every caught exception goes to Trata_Erros with the current method name.
Imports System.ComponentModel
Imports AutoMapper
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Entities.EF
Imports Mivorio.FormBase

Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the decimal-place counts for quantities and unit values of the branch typed on
    ''' frm_NotaFiscal_Entrada, for the company in Codigo_Empresa, into
    ''' Numero_Casas_Decimais_Quantidade and Numero_Casas_Decimais_Vl_Unitario.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try

            Dim rst As New Recordset()

            With rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
            End With

            Dim sSQL As String

            ' The branch code is parsed with the current culture but written into the SQL with the
            ' invariant culture. An empty or non-numeric txt_Filial throws here, skips the query
            ' and lands in the catch, so both decimal counts keep their previous values.
            Dim Codigo_Filial As Long = Long.Parse(frm_NotaFiscal_Entrada.txt_Filial.Text.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.CurrentCulture)

            sSQL = "SELECT " &
                    "NR_CASAS_DECIMAIS_QUANTIDADES, " &
                    "NR_CASAS_DECIMAIS_VALOR_UNITARIO " &
                   "FROM " &
                    "DBO.TBL_EMPRESAS_FILIAIS " &
                   "WHERE " &
                     "CD_FILIAL = " & Codigo_Filial.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND " &
                     "CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, sSQL)

            sSQL = String.Empty

            ' Each count is assigned only when the column holds something IsNumeric accepts. A
            ' NULL column leaves the earlier value in place instead of setting it to zero.
            If IsNumeric(rst.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                Numero_Casas_Decimais_Quantidade = rst.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
            End If

            If IsNumeric(rst.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                Numero_Casas_Decimais_Vl_Unitario = rst.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
            End If

            rst.Close()

            rst = Nothing

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Sets Usa_Controle_por_Lote from the company flag X_USA_CONTROLE_LOTES, storing it as 1 when
    ''' the column equals True and 0 otherwise. The rest of the form can then test an integer
    ''' instead of the database value.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            Dim rst As New Recordset()

            With rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
            End With

            Dim sSQL As String

            sSQL = "SELECT " &
                   "X_USA_CONTROLE_LOTES " &
                   "FROM " &
                    "DBO.TBL_EMPRESAS " &
                   "WHERE " &
                     "CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, sSQL)

            sSQL = String.Empty

            ' Only a value that compares equal to True gives 1. Any other value that compares
            ' without error, such as False, gives 0.
            If rst.Fields("X_USA_CONTROLE_LOTES").Value = True Then
                Usa_Controle_por_Lote = 1
            Else
                Usa_Controle_por_Lote = 0
            End If

            rst.Close()

            rst = Nothing

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' The PIS box is the only one here that passes 1 as the last argument to ComFocus. The other
    ''' boxes pass 0 with their hint text.
    ''' </summary>
    Private Sub txt_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_PIS.GotFocus
        Call ComFocus(Me, txt_PIS, "Código do PIS.", 1)
    End Sub

    Private Sub txt_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_PIS.LostFocus
        Call SemFocus(Me, txt_PIS, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key whose code equals Cd_Campo_Pesq opens the same search as the button. The
    ''' KeyEventArgs is passed on as the EventArgs that the click handler takes.
    ''' </summary>
    Private Sub txt_PIS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PIS.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_PIS_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_PIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PIS.KeyPress
        ' Every typed character is replaced by the character whose code Numeros returns for the
        ' original code. This is how the box restricts what can be entered.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the PIS code when focus leaves the box. A found code fills txt_Imposto_PIS and clears
    ''' the error marker, and an unknown numeric code sets the marker and cancels, so focus stays in
    ''' the box.
    ''' </summary>
    Private Sub txt_PIS_Validating(sender As Object, e As CancelEventArgs) Handles txt_PIS.Validating
        Try

            ' When the text equals txt_DescCampo, the handler returns at once, with no query, no
            ' marker change and no cancel.
            If txt_PIS.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_PIS.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Imposto PIS."
                ' DoEvents lets the status-bar text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rst As New Recordset()
                Dim sSQL As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                End With

                ' The typed text goes into the WHERE clause unquoted. This only runs after
                ' IsNumeric has accepted it.
                sSQL = "SELECT CD_IMPOSTO, VL_VARIACAO_IMPOSTO FROM DBO.TBL_IMPOSTOS_RETIDOS " &
                   "WHERE CD_IMPOSTO = " & txt_PIS.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, sSQL)

                sSQL = String.Empty

                If rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PIS, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the rate column VL_VARIACAO_IMPOSTO of the first returned row is
                    ' copied. CD_IMPOSTO is selected but not read.
                    txt_Imposto_PIS.Text = rst.Fields("VL_VARIACAO_IMPOSTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PIS, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst.Close()

                rst = Nothing

            Else

                ' Text that is not numeric, including an empty box, clears the marker and lets
                ' focus leave without a lookup.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PIS, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub btn_PIS_Click(sender As Object, e As EventArgs) Handles btn_PIS.Click
        Try
            ' frm_Nome is set to the form name plus "_PIS" before the search form opens, so a name
            ' X gives "X_PIS". The Cofins, IRRF and CSLL buttons differ only in that suffix.
            frm_Nome = Me.Name & "_PIS"
            Call Centra_Pesquisa(frm_PesqImpostos_Retido, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub


    Private Sub btn_Cofins_Click(sender As Object, e As EventArgs) Handles btn_Cofins.Click
        Try
            frm_Nome = Me.Name & "_COFINS"
            Call Centra_Pesquisa(frm_PesqImpostos_Retido, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Cofins.GotFocus
        Call ComFocus(Me, txt_Cofins, "Código do Cofins.", 0)
    End Sub

    Private Sub txt_Cofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Cofins.LostFocus
        Call SemFocus(Me, txt_Cofins, 1)
    End Sub

    Private Sub txt_Cofins_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cofins.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cofins_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Cofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cofins.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup as for PIS, but the rate goes to txt_Imposto_Cofins and an unknown code shows
    ''' "Nenhum Registro Encontrado com este Código.".
    ''' </summary>
    Private Sub txt_Cofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cofins.Validating
        Try

            If txt_Cofins.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Cofins.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Imposto Cofins."
                Application.DoEvents()

                Dim rst As New Recordset()
                Dim sSQL As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                End With

                sSQL = "SELECT CD_IMPOSTO, VL_VARIACAO_IMPOSTO FROM DBO.TBL_IMPOSTOS_RETIDOS " &
                   "WHERE CD_IMPOSTO = " & txt_Cofins.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, sSQL)

                sSQL = String.Empty

                If rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cofins, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    txt_Imposto_Cofins.Text = rst.Fields("VL_VARIACAO_IMPOSTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cofins, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst.Close()

                rst = Nothing

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cofins, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub


    Private Sub txt_IRRF_GotFocus(sender As Object, e As EventArgs) Handles txt_IRRF.GotFocus
        Call ComFocus(Me, txt_IRRF, "Código do IRRF.", 0)
    End Sub

    Private Sub txt_IRRF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_IRRF.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_IRRF_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_IRRF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IRRF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_IRRF_LostFocus(sender As Object, e As EventArgs) Handles txt_IRRF.LostFocus
        Call SemFocus(Me, txt_IRRF, 1)
    End Sub

    ''' <summary>
    ''' Same lookup as for PIS, but the rate goes to txt_Imposto_IRRF and an unknown code cancels
    ''' with the "no record" message.
    ''' </summary>
    Private Sub txt_IRRF_Validating(sender As Object, e As CancelEventArgs) Handles txt_IRRF.Validating


        Try

            If txt_IRRF.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_IRRF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Imposto IRRF."
                Application.DoEvents()

                Dim rst As New Recordset()
                Dim sSQL As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                End With

                sSQL = "SELECT CD_IMPOSTO, VL_VARIACAO_IMPOSTO FROM DBO.TBL_IMPOSTOS_RETIDOS " &
                   "WHERE CD_IMPOSTO = " & txt_IRRF.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, sSQL)

                sSQL = String.Empty

                If rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_IRRF, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    txt_Imposto_IRRF.Text = rst.Fields("VL_VARIACAO_IMPOSTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_IRRF, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst.Close()

                rst = Nothing

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IRRF, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try


    End Sub

    Private Sub btn_IRRF_Click(sender As Object, e As EventArgs) Handles btn_IRRF.Click
        Try
            frm_Nome = Me.Name & "_IRRF"
            ' IRRF is the only tax search that passes this form's name as the second argument of
            ' Centra_Pesquisa. The PIS, Cofins and CSLL buttons pass an empty string.
            Call Centra_Pesquisa(frm_PesqImpostos_Retido, "frm_NotaFiscal_Entrada_Imposto_Retido", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CSLL_GotFocus(sender As Object, e As EventArgs) Handles txt_CSLL.GotFocus
        Call ComFocus(Me, txt_CSLL, "Código da CSLL.", 0)
    End Sub

    Private Sub txt_CSLL_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CSLL.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CSLL_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_CSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CSLL.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CSLL_LostFocus(sender As Object, e As EventArgs) Handles txt_CSLL.LostFocus
        Call SemFocus(Me, txt_CSLL, 1)
    End Sub

    ''' <summary>
    ''' Same lookup as for PIS, but the rate goes to txt_Imposto_CSLL. An unknown code cancels
    ''' validation and keeps focus in txt_CSLL.
    ''' </summary>
    Private Sub txt_CSLL_Validating(sender As Object, e As CancelEventArgs) Handles txt_CSLL.Validating

        Try

            If txt_CSLL.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_CSLL.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Imposto CSLL."
                Application.DoEvents()

                Dim rst As New Recordset()
                Dim sSQL As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                End With

                sSQL = "SELECT CD_IMPOSTO, VL_VARIACAO_IMPOSTO FROM DBO.TBL_IMPOSTOS_RETIDOS " &
                   "WHERE CD_IMPOSTO = " & txt_CSLL.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, sSQL)

                sSQL = String.Empty

                If rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CSLL, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    txt_Imposto_CSLL.Text = rst.Fields("VL_VARIACAO_IMPOSTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CSLL, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst.Close()

                rst = Nothing

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CSLL, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_CSLL_Click(sender As Object, e As EventArgs) Handles btn_CSLL.Click
        Try
            frm_Nome = Me.Name & "_CSLL"
            Call Centra_Pesquisa(frm_PesqImpostos_Retido, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaCTB_GotFocus(sender As Object, e As EventArgs) Handles txt_TabelaCTB.GotFocus
        Call ComFocus(Me, txt_TabelaCTB, "Código da Tabela Contábil.", 0)
    End Sub

    Private Sub txt_TabelaCTB_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TabelaCTB.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_TabelaCTB_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Sub txt_TabelaCTB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TabelaCTB.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaCTB_LostFocus(sender As Object, e As EventArgs) Handles txt_TabelaCTB.LostFocus
        Call SemFocus(Me, txt_TabelaCTB, 1)
    End Sub

    ''' <summary>
    ''' Validates the accounting-table code against SEL_CONTABIL_TABELA_CONTABIL and shows its
    ''' description in lbl_TabelaCTB. A valid code also offers to save, so leaving this box is the
    ''' step that can start Gravar(0).
    ''' </summary>
    Private Sub txt_TabelaCTB_Validating(sender As Object, e As CancelEventArgs) Handles txt_TabelaCTB.Validating

        Try

            If txt_TabelaCTB.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TabelaCTB.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Dim rst As New Recordset()
                Dim sSQL As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                End With

                sSQL = "SELECT CD_TABELA_CONTABIL, DS_TABELA_CONTABIL FROM DBO.SEL_CONTABIL_TABELA_CONTABIL " &
                   "WHERE CD_TABELA_CONTABIL = " & txt_TabelaCTB.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, sSQL)

                sSQL = String.Empty

                If rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaCTB, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_TabelaCTB.Text = rst.Fields("DS_TABELA_CONTABIL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaCTB, "", ErrorIconAlignment.MiddleLeft)
                    ' The save question appears each time validation finds the code, so tabbing
                    ' out of the box twice with a valid code asks twice. Answering No keeps the
                    ' description filled and focus free to move without saving.
                    If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If

                rst.Close()

                rst = Nothing

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaCTB, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_TabelaCTB_Click(sender As Object, e As EventArgs) Handles btn_TabelaCTB.Click
        Try

            ' Unlike the tax buttons, this sets both frm_Chamou and frm_Nome to the plain form
            ' name with no suffix before opening the accounting-table search.
            frm_Chamou = Me.Name
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtPagamento_INSS_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_INSS.GotFocus
        Call ComFocus(Me, txt_DtPagamento_INSS, "Data de Pagamento.", 0)
    End Sub

    Private Sub txt_DtPagamento_INSS_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_INSS.LostFocus
        Call SemFocus(Me, txt_DtPagamento_INSS, 1)
    End Sub

    Private Sub txt_DtPagamento_INSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento_INSS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only date is accepted as is. Otherwise Format_Data receives both the
    ''' box and its text, and a False result cancels validation so focus stays on the date.
    ''' </summary>
    Private Sub txt_DtPagamento_INSS_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento_INSS.Validating
        Try

            If Trim(txt_DtPagamento_INSS.Text) <> "" Then
                If Not Format_Data(txt_DtPagamento_INSS, txt_DtPagamento_INSS.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtPagamento_ISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_ISSQN.GotFocus
        Call ComFocus(Me, txt_DtPagamento_ISSQN, "Data de Pagamento ISSQN.", 0)
    End Sub

    Private Sub txt_DtPagamento_ISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento_ISSQN.LostFocus
        Call SemFocus(Me, txt_DtPagamento_ISSQN, 1)
    End Sub

    ''' <summary>
    ''' The ISSQN date box uses the same Numeros key mapping as the INSS date box, so only the
    ''' characters Numeros lets through can be typed.
    ''' </summary>
    Private Sub txt_DtPagamento_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento_ISSQN.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


End Class
