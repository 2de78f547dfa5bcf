' Drives the web-order integration form. The two billing date fields validate each other, so a
' valid date in one fills its partner when the partner holds no valid date. The company code field
' is looked up in PEDIDO_WEB through an ADODB recordset, and its handle is shown in a label. The
' execute button connects, loads configurations and then runs the integration and exclusion-check
' pair for each ticked option. Most handlers pass exceptions to Trata_Erros along with the current
' method name.
Option Explicit On
#Disable Warning BC42105, BC42106, BC42107, BC42016, BC42353, BC42426, BC42505, BC42529, BC42596, BC42622

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

#Region "Variaveis Formulario"
#End Region

    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            ' An empty start date only sets the error message and does not cancel, so focus can
            ' still leave the field; Exit Sub skips the date checks below.
            If txt_DtInicial.Text = "" Then
                Provider_Erro(ErrorProvider, txt_DtInicial, "Obrigat칩rio, Data Inicial do Faturamento (!)")

                Exit Sub
            End If

            ' Text that is not empty here but trims to nothing is whitespace only, and it falls to
            ' the Else, which blanks the end date.
            If Trim(txt_DtInicial.Text) <> "" Then

                ' When Format_Data reports False, setting Cancel keeps focus in the field until
                ' the user corrects it.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True

                    Exit Sub
                End If

                ' If the end date is blank or invalid, it takes the start date. For example,
                ' typing only a start date gives a range where both dates are the same day.
                If IsDate(txt_DtFinal.Text) = False Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else

                txt_DtFinal.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ", Ocoreu o Erro na Sub: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.GotFocus

        ComFocus(txt_DtFinal, "Data Final do Faturamento", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.LostFocus

        SemFocus(txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress

        ' Every typed character is replaced by the character Numeros returns for its code, so
        ' Numeros decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            ' As with the start date, an empty end date is flagged but not cancelled; only a
            ' Format_Data failure holds focus.
            If txt_DtFinal.Text = "" Then
                Provider_Erro(ErrorProvider, txt_DtFinal, "Obrigat칩rio, Data Final do Faturamento (!)")
            Else

                If Trim(txt_DtFinal.Text) <> "" Then

                    If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                        e.Cancel = True

                        Exit Sub
                    End If

                    ' This mirrors the start-date handler: a blank or invalid start date takes the
                    ' end date.
                    If IsDate(txt_DtInicial.Text) = False Then
                        txt_DtInicial.Text = txt_DtFinal.Text
                    End If
                Else

                    txt_DtFinal.Text = ""
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ", Ocoreu o Erro na Sub: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.GotFocus

        Try

            ComFocus(txt_Empresa, "C칩digo da Empresa Pedido Web", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & ", Ocoreu o Erro na Sub: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.LostFocus

        Try

            SemFocus(txt_Empresa, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & ", Ocoreu o Erro na Sub: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same company search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ", Ocoreu o Erro na Sub: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' When the text equals txt_DescCampo, all validation is skipped and the label and
            ' error message stay as they were.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa.Text) = True Then

                Dim rsConsulta As New Recordset
                With rsConsulta
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Cons As String
                    ' IsNumeric has already passed, so the query only receives a number. CDec with
                    ' the invariant culture writes any decimal separator as a dot whatever the
                    ' machine locale, and "12" becomes 12.
                    Cons = "SELECT CD_PEDIDO_WEB, DS_HANDLE_PEDIDO_WEB FROM PEDIDO_WEB WHERE CD_PEDIDO_WEB = " & CDec(txt_Empresa.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)

                    .Open(Cons, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    Try
                    Cons = ""

                    ' If no row is found, the error is shown and focus is held. If a row is found,
                    ' the label takes DS_HANDLE_PEDIDO_WEB and an empty message clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(ErrorProvider, txt_Empresa, "C칩digo da Empresa Pedido Web  N칚o Cadastrado. Favor Verificar!!!")
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_HANDLE_PEDIDO_WEB").Value
                        Provider_Erro(ErrorProvider, txt_Empresa, "")
                    End If

                    Finally
                        ' Finally closes the recordset even if reading the field throws; the
                        ' exception then reaches the outer Catch.
                        .Close()
                    End Try
                    rsConsulta = Nothing
                End With

            Else

                ' Non-numeric input clears the label and shows an error but does not cancel, so
                ' focus can leave the field.
                lbl_Empresa.Text = ""
                Provider_Erro(ErrorProvider, txt_Empresa, "C칩digo da Empresa Pedido Web Inv치lida. Favor Verificar!!!")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ", Ocoreu o Erro na Sub: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As System.EventArgs) Handles btn_Empresa.Click

        Try

            ' frm_Nome is set to this form's name before the search form is shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "Empresas Cadastradas")
        Catch ex As Exception
            Trata_Erros(ex.Message & ", Ocoreu o Erro na Sub: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Executar_Click_1(sender As Object, e As System.EventArgs) Handles btn_Executar.Click

        ' Clearing the tree first means the highlight loop below only sees nodes added by this
        ' run.
        TreeView.Nodes.Clear()
        Loading_Inicia()

        ' Ds_Usuario_QE holds the logged-in user for the length of the run and is emptied once all
        ' steps finish.
        Ds_Usuario_QE = frm_Principal.st_Usuario.Text

        Call Conectar_PedidoWeb()

        ' A zero company code after connecting stops the run. Loading_Fim is called here too, so
        ' the loading state still ends.
        If Cod_Empresa_Pedido_Web = 0 Then
            MsgBox("Favor Verificar o Registro da EMPRESA!!!", MsgBoxStyle.Information, My.Application.Info.Title)
            Loading_Fim()
            Exit Sub
        End If

        Call Integrar_Configuracoes()

        ' The position of an item in the list, not its text, selects the routine: indexes 0 to 5
        ' each run one import followed by its exclusion check, in list order. Any item past index
        ' 5 does nothing.
        For i = 0 To ckd_Opcoes.Items.Count - 1

            If ckd_Opcoes.GetItemChecked(i) = True Then

                If i = 0 Then
                    Integrar_Carteira()
                    Validar_Carteiras_Excluidas()
                End If

                If i = 1 Then
                    Integrar_FormaPagamento()
                    Validar_FormaPagamento_Excluidas()
                End If

                If i = 2 Then
                    Integrar_Clientes()
                    Validar_Clientes_Excluidas()
                End If

                If i = 3 Then
                    Integrar_Produtos()
                    Validar_Produtos_Excluidos()
                End If

                If i = 4 Then
                    Integrar_Tabela_de_Preco()
                    Validar_TabelaPreco_Excluido()
                End If

                If i = 5 Then
                    Integrar_Pedido()
                    Validar_Pedido_Cancelado()
                End If
            End If
        Next i

        For i = 0 To TreeView.Nodes.Count - 1

            ' Only top-level nodes are checked. Those whose text starts with the 16 characters
            ' "PEDIDO INTEGRADO" are tinted Lavender.
            If Mid(TreeView.Nodes(i).Text, 1, 16) = "PEDIDO INTEGRADO" Then
                TreeView.Nodes(i).BackColor = Color.Lavender
            End If
        Next i

        Ds_Usuario_QE = ""

        Loading_Fim()
    End Sub
End Class
