''' <summary>
''' Asks DeclaracaoImportacaoView for the invoice data of the invoice it generates from the declaration:
''' document type, portfolio, form of payment and freight codes. OK hands them to the view's fields.
''' </summary>
Public Class DeclaracaoImportacaoDadosNFView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The four code boxes, which are read back only in OnBtnConfirmarClick.
    ''' </summary>
    Private ReadOnly txtTipoDocumento As New TextBox
    Private ReadOnly txtCarteira As New TextBox
    Private ReadOnly txtPagamento As New TextBox
    Private ReadOnly txtFrete As New TextBox
    ''' <summary>
    ''' WithEvents lets its Click reach OnBtnConfirmarClick. It has no DialogResult of its own, so
    ''' the form stays open until every box is valid.
    ''' </summary>
    Private WithEvents btnConfirmar As New Button With {.Text = "Confirmar"}
    ''' <summary>
    ''' Its DialogResult closes the dialog as Cancel and leaves DeclaracaoImportacaoView untouched.
    ''' </summary>
    Private ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Dados da Nota Fiscal"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Size(300, 170)
        Dim linha As Integer = 12
        ' Each tuple pairs a caption with its box. Rows are 30 pixels apart, and each label sits 3
        ' pixels lower to line up with the text.
        For Each campo In {("Tipo Documento", txtTipoDocumento), ("Carteira", txtCarteira), ("Forma Pagamento", txtPagamento), ("Frete", txtFrete)}
            Controls.Add(New Label With {.Text = campo.Item1, .Location = New Point(12, linha + 3), .AutoSize = True})
            campo.Item2.Location = New Point(130, linha)
            campo.Item2.Width = 150
            Controls.Add(campo.Item2)
            linha += 30
        Next
        ' The buttons go 5 pixels below the last row, using linha as the loop left it.
        btnConfirmar.Location = New Point(124, linha + 5)
        btnCancelar.Location = New Point(205, linha + 5)
        Controls.AddRange({btnConfirmar, btnCancelar})
        ' Enter acts like Confirmar and Esc like Cancelar.
        AcceptButton = btnConfirmar
        CancelButton = btnCancelar
    End Sub

    Private Sub OnBtnConfirmarClick(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        For Each campo As TextBox In {txtTipoDocumento, txtCarteira, txtPagamento, txtFrete}
            ' The first box without a number gets the message and the focus, and no value is
            ' written until all four pass.
            If Not IsNumeric(campo.Text) Then
                MsgBox("Informe os Códigos de Tipo de Documento, Carteira, Forma de Pagamento e Frete.", vbExclamation, My.Application.Info.Title)
                campo.Focus()
                Exit Sub
            End If
        Next
        ' The values go to DeclaracaoImportacaoView's fields before DialogResult is set, so the
        ' caller finds them once the dialog returns OK.
        DeclaracaoImportacaoView.cdTipoDocumento = CInt(txtTipoDocumento.Text)
        DeclaracaoImportacaoView.cdCarteira = CInt(txtCarteira.Text)
        DeclaracaoImportacaoView.cdPagamento = CInt(txtPagamento.Text)
        DeclaracaoImportacaoView.cdFrete = CInt(txtFrete.Text)
        ' Setting DialogResult closes the modal dialog with OK.
        DialogResult = DialogResult.OK
    End Sub

End Class
