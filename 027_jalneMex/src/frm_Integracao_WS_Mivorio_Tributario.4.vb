' Validates the company and branch codes typed on this form and runs a batch that sends each
' matching invoice to Mivorio_Tributario. The Validating handlers look codes up in Empresas
' through the shared ADODB connection Variaveis.CnBanco and set or clear ErrorProvider marks with
' Provider_Erro. Gerar_Arquivo_Saidas_Vendas checks those marks with Verifica_ErrorProvider, then
' builds a WHERE clause from the form fields and reads cd_controle values from
' Faturamento_View_Sintegra. It then calls LctoFisSai_Faturamento once per invoice, updating the
' caption, txt_Processados and the progress bar between calls.
Imports ADODB
Imports System.Data.OleDb

Imports System
Imports FirebirdSql.Data.FirebirdClient
Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

#Region "Controles"

#Region "Controles Comuns a Todos os Cadastros"
    '----------------------------------------------------------------------------------------------------
    ' CONTROLES COMUNS A TODOS OS CADASTROS
    '----------------------------------------------------------------------------------------------------

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try

            ' When the text equals Variaveis.txt_DescCampo, the check is skipped and lbl_Empresa
            ' and the error mark keep their current state.
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) = True Then
                Dim Consulta As String

                Dim Rst_Validating As ADODB.Recordset = New ADODB.Recordset
                With Rst_Validating
                    .ActiveConnection = Variaveis.CnBanco
                    ' A client-side cursor makes RecordCount hold the real number of rows, which
                    ' the zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Consulta = "Select Cd_Empresa, Nm_RazaoSocial From Empresas Where Cd_Empresa = " & txt_Empresa.Text
                Rst_Validating.Open(Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Consulta = vbNullString
                If Rst_Validating.RecordCount = 0 Then
                    Provider_Erro(Variaveis.ErrorProvider, txt_Empresa, "Empresa não Cadastrada")
                    ' An unknown numeric code cancels validation, so focus stays on the field. A
                    ' non-numeric entry in the Else branch only sets the error mark and lets focus
                    ' leave.
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Rst_Validating.Fields("Nm_RazaoSocial").Value
                    Provider_Erro(Variaveis.ErrorProvider, txt_Empresa, vbNullString)
                End If
                Rst_Validating.Close()
                Rst_Validating = Nothing
            Else
                lbl_Empresa.Text = vbNullString
                Provider_Erro(Variaveis.ErrorProvider, txt_Empresa, "Codigo da Empresa não Cadastrada")
            End If
        Catch ex As Exception
            ' Errors are not rethrown. Trata_Erros gets the message plus the handler name, and the
            ' form stays open.
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' The shared Variaveis.frm_Nome holds this form's name while the search form opened by
            ' Centra_Pesquisa is in use.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "Empresas")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ComFocus(txt_Filial, "Empresas", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is passed through Numeros and replaced by the character code it
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same branch search as
            ' the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' An empty branch code gets an error mark but does not cancel validation. Only an
            ' unknown numeric code keeps focus here.
            If txt_Filial.Text = "" Then
                Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "Filial não informada")
                Exit Sub
            End If

            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then
                Dim Consulta As String

                Dim Rst_Validating As ADODB.Recordset = New ADODB.Recordset
                With Rst_Validating
                    .ActiveConnection = Variaveis.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The branch must belong to Variaveis.Codigo_Empresa, not to the code currently
                ' typed in txt_Empresa. Its name comes from Nm_Empresa, while the company label
                ' uses Nm_RazaoSocial.
                Consulta = "Select Cd_Empresa, Nm_Empresa From Empresas Where Cd_Empresa = " & txt_Filial.Text & _
                           " And Cd_EmpresaPai = " & Variaveis.Codigo_Empresa
                Rst_Validating.Open(Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Consulta = vbNullString
                If Rst_Validating.RecordCount = 0 Then
                    Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "Filial não Cadastrada para essa Empresa")
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst_Validating.Fields("Nm_Empresa").Value
                    Provider_Erro(Variaveis.ErrorProvider, txt_Filial, vbNullString)
                End If
                Rst_Validating.Close()
                Rst_Validating = Nothing
            Else
                lbl_Filial.Text = vbNullString
                Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "Filial não informada")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "Filial")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        ComFocus(txt_NrDocumento_Inicial, "Documento Inicial", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' The document number fields filter keys through NumerosP, not the Numeros used for the
        ' branch code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        SemFocus(txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        ComFocus(txt_NrDocumento_Final, "Documento Final", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        SemFocus(txt_NrDocumento_Final, 1)
    End Sub

#End Region

#Region "Funções Vendas"

    Private Sub Gerar_Arquivo_Saidas_Vendas()
        Try

            ' Answering No leaves before any validation, so no error marks are set.
            If MsgBox("Confirma Integração dos Lançamentos para o Mivorio Web e Mivorio Tributário ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' None of these four checks exits early. Every invalid field is marked in one pass,
            ' and the Verifica_ErrorProvider test below decides whether to stop.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(Variaveis.ErrorProvider, txt_DtInicial, "Data Inválida")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(Variaveis.ErrorProvider, txt_DtFinal, "Data Inválida")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(Variaveis.ErrorProvider, txt_Empresa, "Empresa em Branco!")
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(Variaveis.ErrorProvider, txt_Filial, "Filial em Branco!")
            End If

            If Verifica_ErrorProvider(Me, Variaveis.ErrorProvider) = True Then
                MsgBox("Existem Campos de preenchimento obrigatório!" _
                   , MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Seta_Foco_Erro(Variaveis.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Consulta As String

            ' Company and branch are concatenated straight into the SQL. The numeric checks above
            ' are what keep them from being arbitrary text.
            Consulta = " Fc.cd_filial = " & txt_Filial.Text & " And Fc.cd_empresa = " & txt_Empresa.Text


            ' Both dates are written day first as dd/MM/yyyy inside quotes, so the comparison
            ' relies on the database reading that format.
            Consulta = Consulta & " And dt_emissao between '" & Format(CDate(txt_DtInicial.Text), "dd/MM/yyyy") & _
                                   "' and '" & Format(CDate(txt_DtFinal.Text), "dd/MM/yyyy") & "'"

            ' Without a numeric series, every series is included.
            If IsNumeric(txt_SerieNF.Text) = True Then
                Consulta = Consulta & " And Fc.Nm_SerieNota = " & txt_SerieNF.Text
            End If


            ' The number range is added only when both ends are numeric. A single filled end is
            ' ignored, leaving the range open.
            If IsNumeric(txt_NrDocumento_Inicial.Text) = True And IsNumeric(txt_NrDocumento_Final.Text) = True Then
                Consulta = Consulta & " And Fc.Nr_NotaFiscal between " & txt_NrDocumento_Inicial.Text & _
                                       " And " & txt_NrDocumento_Final.Text
            End If
            Dim Rst_ID As ADODB.Recordset = New ADODB.Recordset
            With Rst_ID
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQl As String
            ' Rows are read in descending cd_controle order, so the highest control number is sent
            ' first.
            SQl = "Select fc.cd_controle From Faturamento_View_Sintegra fc Where " & Consulta & " order by fc.cd_controle Desc"
            Rst_ID.Open(SQl, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQl = vbNullString

            If Rst_ID.RecordCount > 0 Then


                ' Nr_Registro and Nr_Registro_Atual are class-level fields used only for the
                ' progress text. For example, with 4 rows the caption shows 25.00% on the first
                ' invoice and 100.00% on the last.
                Nr_Registro = Rst_ID.RecordCount

                Nr_Registro_Atual = 1

                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ' Maximum equals the row count, and Value grows by one per processed row, so it
                ' reaches Maximum exactly after the last invoice.
                ProgressBar.Maximum = Rst_ID.RecordCount
                'atualiza a progressbar

                Application.DoEvents()

                ' A single Mivorio_Tributario instance is reused for every invoice in the batch.
                Dim Obj As New Mivorio_Tributario

                Rst_ID.MoveFirst()

                ' Loading_Inicia is matched by Loading_Fim after the loop, which runs only when
                ' the loop finishes normally.
                Loading_Inicia()

                Do Until Rst_ID.EOF = True

                    ' The percentage is computed before the invoice is sent, so it counts the
                    ' invoice currently being processed.
                    Text = "Integração de Lançamentos - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "0.00") & "%"

                    txt_Processados.Text = "Numero de Registros Processados " & Nr_Registro_Atual & " de " & Nr_Registro _
                                           & " - Nota Fiscal - " & Rst_ID.Fields("Cd_Controle").Value
                    ' DoEvents lets the caption and label repaint before the call, which may take
                    ' a while.
                    Application.DoEvents()

                    ' An exception here ends the loop. Later invoices are not sent and the
                    ' success message is skipped; the recordset is still closed.
                    Try
                        ' Each call receives one cd_controle value together with the fixed flags
                        ' False and True.
                        Obj.LctoFisSai_Faturamento(Rst_ID.Fields("Cd_Controle").Value, False, True)
                    Catch
                        Rst_ID.Close()
                        Throw
                    End Try

                    ProgressBar.Value += 1
                    Nr_Registro_Atual += 1
                    ' Pumping events again after each invoice keeps the progress bar current and
                    ' the form responsive during long batches.
                    Application.DoEvents()
                    Rst_ID.MoveNext()

                Loop

                Loading_Fim()
                MsgBox("Integração Concluída com Sucesso!" _
                       , MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            Else
                MsgBox("Sem Lançamentos que Atendam aos Requisitos Informados!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            ' This close runs both after a full loop and when no rows matched.
            Rst_ID.Close()
            Rst_ID = Nothing

        Catch Ex As Exception
            ' Errors reach this handler from validation, the query, and any invoice failure
            ' rethrown inside the loop. All of them are reported through Trata_Erros with this
            ' method's name.
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
