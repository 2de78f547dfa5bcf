' Holds part of the services form: a menu handler that opens the supplier-code detail form, two
' checks on the identification code, and input handling for two percentage fields. The duplicate
' check queries TBL_MATERIAIS directly through an ADO recordset, reports a match to the user and
' marks or clears the field. The validating and key-press pairs share one pattern: keys are
' filtered as typed, and Formata_Campos reformats the field when focus leaves it.
Imports System.ComponentModel

Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub CódigoDoServiçoNoFornecedorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CódigoDoServiçoNoFornecedorToolStripMenuItem.Click

        ' A non-numeric code means the service has not been saved yet, so the detail form is not
        ' opened.
        If Not IsNumeric(txt_Codigo.Text) Then

            MsgBox("É necessário salvar os dados do serviço", MsgBoxStyle.Exclamation, "Mivorio Sistemas")
            Exit Sub

        End If

        Call Centra_Detalhamento(frmCodigoServicoFornecedor, 3)

    End Sub

    Private Function ObterPermitirCodigoIdentificacaoDuplicado() As Boolean

        ' Obter as configurações padrão do sistema
        Dim oConfiguracoesSistema As Mivorio.Empresarial.Entities.Padroes.ConfiguracoesPadraoSistema =
            RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Entities.Padroes.ConfiguracoesPadraoSistema)(1)

        ' Retornar se o código de identificação duplicado é permitido
        Return Not If(oConfiguracoesSistema?.xPermitirCodIdentificacaoIgualDetalhamento, False)

    End Function

    Private Function ObterCodigoIdentificacaoDuplicado() As Boolean

        Dim x_Select As String
        Dim Rst_Select As ADODB.Recordset = New ADODB.Recordset
        Dim vRetorno As Boolean = False

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
        Call Application.DoEvents()

        With Rst_Select
            .ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes RecordCount hold the real row count used below.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        ' Single quotes are doubled to keep the text a valid SQL literal. Val turns empty or
        ' non-numeric text into 0, so for an unsaved service any other row with the same code
        ' matches.
        x_Select = "SELECT CD_MATERIAL, X_SERVICO FROM DBO.TBL_MATERIAIS WHERE (CD_IDENTIFICACAO = '" & _
            Replace(txt_CodIdentificacao.Text, "'", "''") & "' AND CD_MATERIAL <> " & CStr(Val(txt_Codigo.Text)) & ")"

        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Select, x_Select)

        x_Select = String.Empty

        ' Only the first matching row is reported.
        If Rst_Select.RecordCount > 0 Then  'Verificar Existencia

            ' For a service, the text is kept and an error icon marks the field. For a product,
            ' the field is cleared instead. Both cases return True.
            If Rst_Select.Fields("X_SERVICO").Value = True Then

                MsgBox("O Serviço " & Rst_Select.Fields("CD_MATERIAL").Value & " já está cadastrado cadastrado com o Código de Identificação Digitado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao, "Código de Identificação já existe.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                vRetorno = True

            Else

                MsgBox("O Produto " & Rst_Select.Fields("CD_MATERIAL").Value & " já está cadastrado com o Código Digitado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_CodIdentificacao.Text = ""

                vRetorno = True

            End If

        Else

            ' An empty message removes any earlier error icon from the field.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        End If

        Rst_Select.Close()

        Rst_Select = Nothing

        Return vRetorno

    End Function

    Private Sub txt_PrReducao_Compra_Governamental_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrReducao_Compra_Governamental.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is left unformatted.
            If txt_PrReducao_Compra_Governamental.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_PrReducao_Compra_Governamental_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrReducao_Compra_Governamental.KeyPress
        ' NumerosD receives the key code and the text of the focused control, which is this box
        ' while it is typing. The character it returns replaces the pressed key.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrAliquota_Imposto_Seletivo_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrAliquota_Imposto_Seletivo.Validating
        Try
            If txt_PrAliquota_Imposto_Seletivo.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrAliquota_Imposto_Seletivo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrAliquota_Imposto_Seletivo.KeyPress
        ' Uses the same filtering as the reduction field above.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

End Class
