' Event handlers for the department, sub-department and work ("obra") code boxes on the
' service-quote form, plus the item-deletion buttons and automatic installment generation. Each
' code box passes keystrokes through Numeros, opens a lookup form on the Cd_Campo_Pesq key or its
' button, and on Validating reads the typed code through an ADODB recordset on CnBanco. A found
' code fills its description label; a missing one shows an error icon and cancels validation. Both
' deletion buttons end with the item grid reloaded from Carrega_Grid_Itens.
Imports ADODB
Imports System.ComponentModel

Imports Application = System.Windows.Forms.Application
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Orcamentos_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub txt_Departamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Departamento.Validating
        Try
            ' When the text equals txt_DescCampo the handler returns before any lookup, leaving
            ' the label and error icon as they were.
            If txt_Departamento.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Departamento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rst As Recordset = New Recordset
                Dim szSQL As String = ""

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real row count,
                    ' which the zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    szSQL = "SELECT DS_DEPARTAMENTO " & _
                            "FROM DBO.TBL_DEPARTAMENTOS " & _
                            "WHERE CD_DEPARTAMENTO = " & txt_Departamento.Text

                    ' Abrir_RecordSet receives the current method name and form name along with
                    ' the recordset and the query.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, szSQL)
                    szSQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a code that exists is typed or
                        ' the text becomes non-numeric.
                        e.Cancel = True
                    Else
                        ' Only the first returned row is read.
                        lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                ' Non-numeric text, including an empty box, skips the query, clears the
                ' description and error, and lets focus leave.
                lbl_Departamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' An exception is reported through Trata_Erros with the method name; validation is not
            ' cancelled, so focus can still leave.
            Trata_Erros(ex.Message + vbCrLf + _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Departamento_Click(sender As Object, e As EventArgs) Handles btn_Departamento.Click
        Try
            ' frm_Nome is assigned before Centra_Pesquisa runs, so during the lookup it holds this
            ' form's name plus the field suffix.
            frm_Nome = Me.Name & "_Departamentos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_SubDepartamento_GotFocus(sender As Object, e As EventArgs) Handles txt_SubDepartamento.GotFocus
        ComFocus(Me, txt_SubDepartamento, "Código do Sub-Departamento.", 0)
    End Sub
    Private Sub txt_SubDepartamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubDepartamento.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same lookup as the button, with the key
            ' event passed as its arguments.
            If e.KeyCode = Cd_Campo_Pesq Then _
                btn_SubDepartamento_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_SubDepartamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubDepartamento.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_SubDepartamento_LostFocus(sender As Object, e As EventArgs) Handles txt_SubDepartamento.LostFocus
        SemFocus(Me, txt_SubDepartamento, 1)
    End Sub
    Private Sub txt_SubDepartamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubDepartamento.Validating
        Try
            If txt_SubDepartamento.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_SubDepartamento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sub-Departamento."
                Application.DoEvents()

                Dim Rst As Recordset = New Recordset
                Dim szSQL As String = ""

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The query reads the sub-department together with its parent department, so
                    ' one lookup fills both fields.
                    szSQL = "SELECT CD_DEPARTAMENTO, " & _
                            "DS_DEPARTAMENTO, " & _
                            "DS_SUBDEPARTAMENTO " & _
                            "FROM DBO.SEL_SUBDEPARTAMENTOS " & _
                            "WHERE CD_SUBDEPARTAMENTO = " & txt_SubDepartamento.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, szSQL)
                    szSQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Setting txt_Departamento.Text here does not raise that box's Validating
                        ' event; the department label is filled directly from the same row
                        ' instead.
                        txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                        lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                        lbl_SubDepartamento.Text = .Fields("DS_SUBDEPARTAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_SubDepartamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_SubDepartamento_Click(sender As Object, e As EventArgs) Handles btn_SubDepartamento.Click
        Try
            frm_Nome = Me.Name & "_SubDepartamento"
            ' Unlike the department and work lookups, this one opens a dedicated form and passes
            ' an empty string as the second argument.
            Centra_Pesquisa(frm_PesqSubDepartamentos, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' The key named by Busca_Descricao_Tecla(Cd_Excluir) is wrapped in braces and sent to
            ' the active control, so deletion runs through that key's handler. For example, a
            ' description "DELETE" gives "{DELETE}".
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            ' A merged quote blocks multiple deletion before the form opens, so the renumbering
            ' and reload below do not run.
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Information, _
                       My.Application.Info.Title)
                Exit Sub
            End If

            frm_Nome = Me.Name
            ' frm_Nome is set to the bare form name before the multiple-deletion form is shown.
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' Item codes are renumbered for this quote before the grid reloads, so the grid shows
            ' the renumbered codes. An empty or non-numeric quote number skips the renumbering.
            Dim cdOrcamento As Integer
            If Integer.TryParse(ed_Orcamento.Text, cdOrcamento) Then _
                ReordenarCodigoItens("TBL_ORCAMENTOS_SERVICOS", String.Format("CD_ORCAMENTO = {0}", cdOrcamento))

            ' The grid reloads even when renumbering was skipped.
            Carrega_Grid_Itens()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Obra"
    ''' <summary>
    ''' The work-code handlers follow the same pattern as the sub-department ones, but validation
    ''' also closes the recordset in a Finally block.
    ''' </summary>
    Private Sub txt_obra_GotFocus(sender As Object, e As EventArgs) Handles txt_obra.GotFocus
        ComFocus(Me, txt_obra, "Código da Obra.", 0)
    End Sub

    Private Sub txt_obra_LostFocus(sender As Object, e As EventArgs) Handles txt_obra.LostFocus
        SemFocus(Me, txt_obra, 1)
    End Sub

    Private Sub txt_obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_obra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then _
                btn_obra_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_obra.Validating
        ' Rst is declared outside the Try so Finally can reach it. On the normal path it is
        ' already Nothing when Fechar_Recordset runs; after an exception it still references the
        ' recordset opened inside the Try.
        Dim Rst As Recordset = Nothing
        Try
            If txt_obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_obra.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Rst = New Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is appended only after IsNumeric has accepted the text.
                    Dim szSQL As String = "SELECT DS_OBRA FROM TBL_OBRAS WHERE CD_OBRA = " & txt_obra.Text & " "

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, szSQL)
                    szSQL = String.Empty
                    If .RecordCount = 0 Then
                        ' This message text differs slightly from the department and
                        ' sub-department ones.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_obra.Text = .Fields("DS_OBRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing

            Else
                lbl_obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(Rst)
        End Try
    End Sub

    Private Sub btn_obra_Click(sender As Object, e As EventArgs) Handles btn_obra.Click
        Try
            ' The "_Obras" suffix on frm_Nome and the "frm_Obras" argument select the work lookup
            ' in the shared search form.
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Builds a receivables payment service for this quote and asks it to generate the
    ''' installments.
    ''' </summary>
    Private Sub GerarParcelasAutomaticamente()
        Try
            ' Convert.ToInt32 throws on an empty or non-numeric quote number. The exception is
            ' then reported and _lancamentoServico keeps whatever object it held before.
            _lancamentoServico = New PagamentoLancamentoServico(
                OrigemPagamento.OrcamentoServico,
                Enumeradores.TipoPagamento.Receber,
                Convert.ToInt32(ed_Orcamento.Text))

            ' The instance stays in _lancamentoServico after generation, so other code on the form
            ' can reach the installments it produced.
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
