' Form code for a materials/stock report screen. A button opens the form-registration screen
' positioned on this form's own entry, and a status combo re-runs product validation. BuscarNome
' fills a name label from a typed code and flags unknown codes. State passes between screens
' through globals such as Codigo_Pesquisado and frm_Nome, and field errors go through the main
' form's shared ErrorProvider. InformacoesNota is a separate plain data holder for invoice
' details.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Botões"

    Private Sub btn_Abrir_Programa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Abrir_Programa.Click

        Try

            'Muda a Mensagem do Status Bar
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."

            'Muda o Cursor para Abrir Relógio
            System.Windows.Forms.Application.DoEvents()

            ' Looks up this form's registration code by matching its Name against DS_NOMEFORM in
            ' TBL_FORMULARIOS.
            Dim Codigo As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                           "",
                                                           "CD_FORMULARIO",
                                                           "TBL_FORMULARIOS",
                                                           "DS_NOMEFORM = '" & Me.Name & "'",
                                                           "",
                                                           "") 'Busca o Código do Formulário

            ' A missing or non-numeric result becomes 0 so the numeric comparison below cannot
            ' fail on text.
            If IsNumeric(Codigo) = False Then
                Codigo = 0
            End If

            If Codigo > 0 Then

                ' The code and the caller marker are set in globals before the child is opened, so
                ' they are already in place when frm_Formularios loads as an MDI child.
                Codigo_Pesquisado = Codigo
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Formularios, 8) 'Chama MDI

            Else
                MsgBox("Programa não Encontrado!",
                               MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)
            End If

        Catch ex As Exception

            ' Any failure is passed to Trata_Erros together with the handler's name and this
            ' form's Name.
            Trata_Erros(ex.Message & vbNewLine &
                               "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name,
                               Name,
                               Nothing)
        End Try

    End Sub

#End Region

#Region "Controles"

    Private Sub cmb_Status_Produto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Status_Produto.SelectedIndexChanged

        ' A fresh CancelEventArgs lets the product validation run as if the field had just been
        ' left; any Cancel it sets is ignored here.
        Dim ee As New CancelEventArgs

        txt_Produto_Validating(Me, ee)

    End Sub

#End Region

#Region "Rotinas"

    ''' <summary>
    ''' Resolves the name for a typed code in three cases. Empty text clears both the label and the
    ''' error mark. A list such as "12;15" shows SELEÇÃO MULTIPLA without any lookup and leaves the
    ''' current error mark untouched. Otherwise the secondary search fills the label, and the error
    ''' icon is set or cleared by its result.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox,
                           ByRef campoNome As Label,
                           ByVal nomeTabela As String,
                           ByVal campoPesquisa As String,
                           ByVal campoPesquisaNome As String,
                           ByVal textoErrorProvider As String,
                           Optional ByVal filtroAdicional As String = "")

        If campoCodigo.Text = "" Then
            campoNome.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider,
                          campoCodigo,
                          "",
                          ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If campoCodigo.Text.Contains(";") Then

            campoNome.Text = "SELEÇÃO MULTIPLA"

            Exit Sub

        End If

        Dim pesquisou As Boolean = BuscaNomePesquisaSecundaria(campoCodigo.Text,
                                                               nomeTabela,
                                                               campoNome,
                                                               campoCodigo,
                                                               campoPesquisaNome,
                                                               campoPesquisa,
                                                               filtroAdicional,
                                                               False,
                                                               False)

        If pesquisou = False Then

            Provider_Erro(frm_Principal.ErrorProvider,
                          campoCodigo,
                          textoErrorProvider,
                          ErrorIconAlignment.MiddleLeft)

            Exit Sub

        End If

        ' Reached only after a successful lookup; clears any earlier error on the field.
        Provider_Erro(frm_Principal.ErrorProvider,
                      campoCodigo,
                      "",
                      ErrorIconAlignment.MiddleLeft)


    End Sub

#End Region

End Class

''' <summary>
''' Plain holder for one invoice's identifiers, value, recipient and issue date; it has no behaviour
''' of its own.
''' </summary>
Public Class InformacoesNota

    Public numeroNotaFiscal As String
    Public numeroRps As String

    Public serieDanfe As String
    Public valorNota As Decimal
    Public chaveNota As String
    Public especie As Integer

    Public email As String
    Public nome As String
    Public dataEmissao As Date

    Public NumeroDocumento As String

    Public Observacao As String

End Class
