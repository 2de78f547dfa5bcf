' Shows and keeps the installments (parcelas) of one issued note, chosen by the number typed in
' ed_Nota: the NotaEmitida row supplies VlTotalNF for ed_VlTotal, and the NotaEmitidaParcelas rows
' fill dgv_Detalhamento and Nav_Bar through one BindingSource. Carrega_Totais_Parcelas drives a
' load, calling Carrega_Dat_Parcelas for the grid and then Formata_Campos for currency display,
' while Atualiza_Numero_Parcelas renumbers the stored rows. The shared ADODB recordsets get their
' connection and client cursor in Shown before any open, and FormClosed closes them. Keys held in
' the Cd_* values pick the actions, and FormClosing can refuse the close when totals disagree or
' validation fails.
Imports ADODB

Partial Public Class frm_Outras_Notas_Parcelas
    Inherits System.Windows.Forms.Form

#Region " Funcoes Proprias do Form "
    ''' <summary>
    ''' Opens TbNotaEmitida_Total only on the first call, then requeries it on every call so the
    ''' total follows the database before the grid is reloaded and the fields are formatted.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()
        Dim StrSql As String
        Try
            st_Status.Text = "Carregando as Parcelas..."
            System.Windows.Forms.Application.DoEvents()
            ' An empty Source means the recordset was never opened. After the first open, later
            ' calls skip this block and rely on the Requery below.
            If TbNotaEmitida_Total.Source = "" Then
                With TbNotaEmitida_Total
                    If .State = 1 Then .Close()
                    ' Val keeps only the leading numeric part of ed_Nota, and CStr turns it back
                    ' into digits, so the filter is always a number. For example, "123abc" gives
                    ' 123 and "abc" gives 0.
                    StrSql = "SELECT * " + _
                            "FROM NotaEmitida " + _
                            "WHERE " + _
                            "NotaEmitida.Nota = " + CStr(Val(ed_Nota.Text)) + ";"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNotaEmitida_Total, StrSql)
                    StrSql = String.Empty
                End With
            End If

            ' Preenche os compos de totais
            With TbNotaEmitida_Total
                .Requery()
                ' If no row matches, reading VlTotalNF raises an error, and control jumps to the
                ' handler. The grid load and the formatting below are then skipped.
                ed_VlTotal.Text = .Fields("VlTotalNF").Value
            End With

            Call Carrega_Dat_Parcelas()

            Call Formata_Campos()

        Catch Err As Exception
            ' Every handler in this form sends the message, " em {", the method name and the form
            ' name to Trata_Erros instead of letting the exception escape the event.
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid's data on each call with a new DataSet, adapter and BindingSource. It then
    ''' tries to reselect the installment whose number is in ed_NrParcela.
    ''' </summary>
    Private Sub Carrega_Dat_Parcelas()
        Dim BindOrc As System.Windows.Forms.BindingSource
        Dim DsOrc As New System.Data.DataSet
        Dim DaOrc As System.Data.OleDb.OleDbDataAdapter
        Dim strsqlOrc As String
        Try
            ' Carrega o DataGrid com as Notas

            strsqlOrc = "SELECT * " + _
                            "FROM NotaEmitidaParcelas " + _
                            "WHERE " + _
                            "NotaEmitidaParcelas.Nota = " + CStr(Val(ed_Nota.Text)) + _
                            " ORDER BY Parcela;"

            st_Status.Text = "Carregando as Parcelas..."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            BindOrc = New System.Windows.Forms.BindingSource

            ' The adapter is built from CnBanco's connection string, so it uses its own OleDb
            ' connection, which Fill opens and closes. The ADODB recordsets are not involved.
            DaOrc = New System.Data.OleDb.OleDbDataAdapter(strsqlOrc, CnBanco.ConnectionString)

            Dim numRows As Integer
            numRows = DaOrc.Fill(DsOrc, "NotaEmitidaParcelas")

            BindOrc.DataSource = DsOrc
            BindOrc.DataMember = DsOrc.Tables("NotaEmitidaParcelas").TableName

            '' Bind navigation toolstrip first
            Nav_Bar.BindingSource = BindOrc

            '' Bind grid
            dgv_Detalhamento.DataSource = BindOrc

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Pronto"
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' The number in ed_NrParcela is 1-based and row indexes are 0-based, and anything
                ' past the end is clamped to the last row. With 3 rows, "5" selects index 2 and
                ' "2" selects index 1.
                If IsNumeric(ed_NrParcela.Text) = True Then
                    If CDbl(ed_NrParcela.Text) > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(CDbl(dgv_Detalhamento.RowCount - 1)).Selected = True
                    Else
                        dgv_Detalhamento.Rows(CDbl(ed_NrParcela.Text) - 1).Selected = True
                    End If
                End If
                dgv_Detalhamento.Focus()
            End If
            Call Loading_Fim(False)
            ' Libera a used da consulta.
            strsqlOrc = String.Empty

            st_Status.Text = "Pronto"

        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try


    End Sub

    ''' <summary>
    ''' Puts zero into any field that is not numeric, so Format always gets numeric text. It then
    ''' shows the installment value and the total in the current culture's currency form.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Formatando Campos Numéricos..."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            If Not IsNumeric(txt_VlParcela.Text) Then txt_VlParcela.Text = 0

            txt_VlParcela.Text = Format(txt_VlParcela.Text, "Currency")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Currency")

            st_Status.Text = "Pronto"
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns the first three column headers, so the grid must already have at least three columns.
    ''' Otherwise Columns(2) raises an error and the handler runs.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With auto generation off, later bindings add no column for each table field. Only
            ' the columns already in the grid show data.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers this note's installments in the database in their current Parcela order. For
    ''' example, stored numbers 1, 3, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()
        Dim TbParcelas As ADODB.Recordset
        Dim StrSql As String
        Dim Contador As Integer
        Try
            TbParcelas = New ADODB.Recordset
            With TbParcelas
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount hold the real row count, which the check
                ' below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                StrSql = "SELECT * " + _
                        "FROM NotaEmitidaParcelas " + _
                        "WHERE " + _
                        "NotaEmitidaParcelas.Nota = " + CStr(Val(ed_Nota.Text)) + _
                        " ORDER BY Parcela;"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbParcelas, StrSql)
                StrSql = String.Empty

                ' The loop reads the recordset as a fixed snapshot and writes each change straight
                ' through CnBanco.Execute, so the open recordset is never edited. InvariantCulture
                ' keeps "." as the decimal mark in the SQL whatever the user's culture is.
                If .RecordCount > 0 Then
                    Contador = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ' Each row is matched by Nota, its current Parcela and VlParcela, so Parcela
                        ' numbers run from 1 upward in the order of the current Parcela numbers.
                        CnBanco.Execute("UPDATE NotaEmitidaParcelas SET " & _
                                        "NotaEmitidaParcelas.Parcela = " & Contador & _
                                        " WHERE NotaEmitidaParcelas.Nota = " & Val(ed_Nota.Text) & _
                                        " AND NotaEmitidaParcelas.Parcela = " & Convert.ToString(.Fields("Parcela").Value, System.Globalization.CultureInfo.InvariantCulture) & _
                                        " AND NotaEmitidaParcelas.VlParcela = " & Convert.ToString(.Fields("VlParcela").Value, System.Globalization.CultureInfo.InvariantCulture) & ";")
                        Contador = Contador + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
                TbParcelas = Nothing
            End With
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region " Funcoes Padrao "
    ''' <summary>
    ''' Releases the shared recordsets when the form closes. State 1 is adStateOpen, and the check
    ''' avoids calling Close on a recordset that was never opened.
    ''' </summary>
    Private Sub frm_Outras_Notas_Parcelas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNotaEmitidaParcelas.State = 1 Then TbNotaEmitidaParcelas.Close()
            TbNotaEmitidaParcelas = Nothing

            If TbNotaEmitida_Total.State = 1 Then TbNotaEmitida_Total.Close()
            TbNotaEmitida_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch acts only when the pressed key equals one of the configured Cd_* codes without
    ''' Shift. Exit Sub makes one key press run at most one action.
    ''' </summary>
    Private Sub frm_Outras_Notas_Parcelas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = CInt(Cd_Novo) And e.Shift = 0 Then
                e.Handled = False
                ' After Novo(0), focus goes to the installment value only if that field is
                ' enabled. Focusing a disabled control would do nothing useful.
                Call Novo(0)
                If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()
                Exit Sub
            End If

            If e.KeyCode = CInt(Cd_Salvar) And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = CInt(Cd_Imprimir) And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = CInt(Cd_Editar) And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = CInt(Cd_Excluir) And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            ' Focus moves to txt_VlParcela before Cancelar runs, while the field is still enabled.
            If e.KeyCode = CInt(Cd_Cancelar) And e.Shift = 0 Then
                e.Handled = False
                If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = CInt(Cd_InfoTab) And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, 1874132, "Outras Notas Fiscais - Parcelas")
                Exit Sub
            End If

            If e.KeyCode = CInt(Cd_Sair) And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Parcelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every character typed anywhere on the form is passed to Enter_Tab together with its
            ' event arguments.
            Call Enter_Tab(Me, e)
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Setup runs in a fixed order: permissions, toolbar hints, images, saved settings and focus
    ''' helpers first. Then both recordsets get CnBanco and a client cursor, which
    ''' Carrega_Totais_Parcelas needs before its first open.
    ''' </summary>
    Private Sub frm_Outras_Notas_Parcelas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbNotaEmitidaParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbNotaEmitida_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

            Call Alinha_Header()

            ' When the form was opened from frm_Outras_Notas with a searched code, Localizar runs
            ' and setup stops. The header, the totals and maximizing are skipped.
            Select Case Variaveis.frm_Nome
                Case "frm_Outras_Notas"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Parcelas()

            ' Status 2 or 99 on the parent form forces Codigo_Pesquisado to 1 and runs Localizar
            ' after the normal load. VB converts the Text to a number for these comparisons.
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
                Call Localizar()
            End If

            Me.WindowState = FormWindowState.Maximized

        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Parcelas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' An empty grid closes with no checks. Otherwise the total check, the save prompt and the
    ''' ErrorProvider check below can each set e.Cancel and keep the form open.
    ''' </summary>
    Private Sub frm_Outras_Notas_Parcelas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If Me.dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            If frm_Outras_Notas.ed_Status.Text <> 2 And frm_Outras_Notas.ed_Status.Text <> 99 Then
                If Verifica_Parcelas(CLng(ed_FrPagto.Text)) = True Then
                    ' For example, if the installments add up to 900 and the note's ed_VlTotalNF
                    ' shows 1000, the message appears and the close is cancelled. This applies
                    ' only when Verifica_Parcelas returns True for ed_FrPagto.
                    If CDbl(ed_VlTotal.Text) <> CDbl(frm_Outras_Notas.ed_VlTotalNF.Text) Then
                        MsgBox("Valor Total da Parcela está Incorreto e não coincide com o da Nota Fiscal!", MsgBoxStyle.Critical, My.Application.Info.Title)
                        st_Status.Text = "Pronto"
                        Application.DoEvents()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            If TbPermissoes.Fields("Selecione").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter keeps the form open. Yes
                    ' saves through Gravar(0), and No discards the changes.
                    Select Case MsgBox(Me.Text & ", deseja editar os dados atuais?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            Exit Select
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' The form is disposed right away only when the close comes from the
                            ' MDI parent closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                            Exit Select
                    End Select
                End If
                ' e.Cancel takes the result of Verifica_ErrorProvider. That result also applies
                ' after Yes or No, and when btn_Editar is enabled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " Funcoes de Botoes "
    ''' <summary>
    ''' Sends the key bound to Cd_Novo to the keyboard queue with a Shift prefix ("+") instead of
    ''' calling Novo directly. Busca_Descricao_Tecla supplies the key's name for SendKeys.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("+{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("+{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("+{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("+{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("+{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Like the other buttons, this one sends its Shift-prefixed configured key, here Cd_Cancelar,
    ''' through SendKeys.
    ''' </summary>
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("+{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & " em {" & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
