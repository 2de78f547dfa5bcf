' A WPF user control for choosing a payment method by its numeric code. A numeric code that
' differs from the one held in Tag is looked up directly in the database. Any other text opens the
' shared search form, whose SelectionConcluido event fills in the code and description. Tag always
' holds the last confirmed code, and the lookup and the search form both update it.
Imports System.ComponentModel
Imports System.Windows.Controls

Public Class ucPesquisaFormaPagamento
    Implements INotifyPropertyChanged

    Public Event Enter()
    Public WithEvents frmPesqPadrao As frm_PesqPadrao

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Fills both fields from the search result and stores the code in Tag, so a later check sees
    ''' it as already confirmed.
    ''' </summary>
    Public Sub frmPesqPadrao_Selecionar(params As Dictionary(Of String, String)) Handles frmPesqPadrao.SelecionarConcluido
        txtCodFormaPagamento.Text = params("cod")
        txbDescFormaPagamento.Text = params("desc")
        Tag = txtCodFormaPagamento.Text
    End Sub

    Private Sub UserControl_Loaded(sender As Object, e As Windows.RoutedEventArgs)
        frmPesqPadrao = New frm_PesqPadrao
    End Sub

    Private Sub btnBuscarFormaPagamento_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnBuscarFormaPagamento.Click
        Try
            ' A lookup runs only when the code changed. With Tag = 3, the text "3" does nothing,
            ' while "7" triggers a query. The IsNumeric test runs first, so CInt never sees
            ' non-numeric text.
            If IsNumeric(txtCodFormaPagamento.Text) AndAlso
             IIf(String.IsNullOrWhiteSpace(txtCodFormaPagamento.Text), 0, CInt(txtCodFormaPagamento.Text)) <>
             IIf(IsNothing(Tag), 0, CInt(Tag)) Then
                obterFormaPagamento()
            Else
                If Not IsNumeric(txtCodFormaPagamento.Text) Then
                    ' The search form may have been disposed after it was last closed, so a fresh
                    ' instance is needed before showing it again.
                    If frmPesqPadrao.IsDisposed Then
                        frmPesqPadrao = New frm_PesqPadrao
                    End If

                    Centra_Pesquisa(frmPesqPadrao, "frm_Forma_Pagamento", False, True)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub obterFormaPagamento()
        Dim rsForma As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

            Dim sql As String

            With rsForma
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' CInt ensures that only an integer is formatted into the query text.
            sql = String.Format("SELECT DS_FORMA_PAGAMENTO, CD_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = {0}) ", CInt(txtCodFormaPagamento.Text))

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, rsForma, sql)
            sql = String.Empty

            If rsForma.RecordCount = 0 Then
                txbDescFormaPagamento.Text = "NENHUM REGISTRO ENCONTRADO COM O CÓDIGO FORNECIDO."
                ' Clearing Tag makes the next attempt with the same code query again.
                Tag = Nothing
            Else
                ' The text is rewritten with the stored code, so input such as "007" becomes "7".
                txtCodFormaPagamento.Text = rsForma.Fields("CD_FORMA_PAGAMENTO").Value
                txbDescFormaPagamento.Text = rsForma.Fields("DS_FORMA_PAGAMENTO").Value
                Tag = rsForma.Fields("CD_FORMA_PAGAMENTO").Value
            End If

            rsForma.Close()
            rsForma = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        Finally
            ' This runs on both success and error, so the recordset is released either way.
            Fechar_Recordset(rsForma)
        End Try
    End Sub

    Private Sub pressF5()
        Try
            If Not IsNumeric(txtCodFormaPagamento.Text) Then

                If frmPesqPadrao.IsDisposed Then
                    frmPesqPadrao = New frm_PesqPadrao
                End If

                Centra_Pesquisa(frmPesqPadrao, "frm_Forma_Pagamento", False, True)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Public Sub limpar()
        txtCodFormaPagamento.Text = String.Empty
        txbDescFormaPagamento.Text = String.Empty
        Tag = Nothing
    End Sub


    Private Sub TextBlock_KeyDown(sender As Object, e As Windows.Input.KeyEventArgs)
        ' Return is passed to the host through the Enter event. F5 opens the search only when the
        ' text is not numeric.
        If e.Key.ToString = "Return" Then
            RaiseEvent Enter()
        ElseIf e.Key.ToString = "F5" Then
            pressF5()
        End If
    End Sub

    Private Sub txtCodFormaPagamento_LostFocus(sender As Object, e As Windows.RoutedEventArgs)
        ' An empty field resets the selection instead of running a search.
        If Not String.IsNullOrWhiteSpace(txtCodFormaPagamento.Text) Then
            btnBuscarFormaPagamento_Click(Nothing, Nothing)
        Else
            Tag = Nothing
            txbDescFormaPagamento.Text = String.Empty
        End If
    End Sub
End Class
