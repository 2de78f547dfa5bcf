' Sends the selected boletos in the titles grid by email from a collective print screen. The
' routine checks the form's fields, asks the user to confirm, and then rebuilds the staging table
' TMP_FINANCEIRO_BOLETOS_IMPRESSAO_COLETIVA. It copies one row from
' SRE_FINANCEIRO_BOLETOS_PARCELAS for each marked grid line that has an email address.
' Relatorio_Por_Email runs only after every row is staged, so it works on the finished staging
' table.
Imports System.Linq
Imports System.Data
Imports System.Math
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports CrystalDecisions.CrystalReports.Engine
Imports Biblioteca_Apoio_Relatorios.Biblioteca_Apoio_Relatorios.Relatorio
Imports Biblioteca_Apoio_Relatorios.Biblioteca_Apoio_Relatorios.Emails
Imports Biblioteca_Apoio_Relatorios.Biblioteca_Apoio_Relatorios.Notas_Automaticas

Imports dalroLor.Procedures
Imports dalroLor.Relatorios

Imports System.Net.Mail
Imports dalroLor.Variaveis_Publicas_ConexaoBd

Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

#Region "Rotinas Envio de Boletos por Email"



    ''' <summary>
    ''' Any exception is passed to Trata_Erros together with this method's name, so a failure
    ''' partway through the loop leaves the staging table holding only the rows inserted before the
    ''' error.
    ''' </summary>
    Private Sub Enviar_Remessa_Boletos_Email()
        Dim Sql As String
        Dim CD_LANCAMENTO, NrDocumento, NrParcela As Long
        Dim DsBoletos, DS_EMAIL_BOLETO As String
        DS_EMAIL_BOLETO = ""
        DsBoletos = ""
        Try

            ' An empty grid ends the routine silently, before any validation message or error
            ' marker is shown.
            If dgv_Titulos.RowCount <= 0 Then
                Exit Sub
            End If


            ' These three checks only mark the controls. Execution stops only if
            ' Funcoes.Verifica_ErrorProvider then reports a flagged control on the form.
            If Not IsNumeric(txt_Convenio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrNosso_Numero.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrNosso_Numero, "O Nosso Número é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrCopias.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCopias, "O Número de Cópias é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            Dim Linhas As Integer
            Linhas = 0

            ' Funcoes.Tem_Itens_Selecionados decides, from the grid and Ds_Boletos, whether any
            ' title is marked in X_GERAR. If none is, NaoTemTitulos reports it and nothing is
            ' deleted or sent.
            If Funcoes.Tem_Itens_Selecionados(dgv_Titulos, Ds_Boletos, "X_GERAR") = True Then

                Dim cb As New OleDbCommandBuilder(Dt_Adapter)
                dgv_Titulos.EndEdit()
                Ds_Boletos.Tables(0).GetChanges()

                If dgv_Titulos.RowCount <= 0 Then
                    NaoTemTitulos("")
                    Exit Sub
                End If

                Dim Resultado As Integer = 0

                ' Everything before this prompt leaves the database untouched. Answering No exits
                ' before the staging table is cleared.
                Resultado = MsgBox("Enviar os Boletos para o Destinatário/Cliente com Email Cadastrados?",
                                     MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                If Resultado = MsgBoxResult.No Then Exit Sub

                ' The staging table is emptied of all rows, not only this user's, so the report
                ' sees just the rows inserted by this run.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_IMPRESSAO_COLETIVA")

                ' Every grid row is visited, including unmarked ones. The X_GERAR test below
                ' decides which rows get inserted.
                For Linhas = 0 To dgv_Titulos.RowCount - 1

                    ' Both strings are reset on each row, so neither the email nor the WHERE
                    ' clause carries over from the previous row.
                    DsBoletos = ""
                    DS_EMAIL_BOLETO = ""


                    CD_LANCAMENTO = dgv_Titulos.Rows(Linhas).Cells("CD_LANCAMENTO").Value
                    NrDocumento = dgv_Titulos.Rows(Linhas).Cells("NR_DOCUMENTO").Value
                    NrParcela = dgv_Titulos.Rows(Linhas).Cells("NR_PARCELA").Value

                    ' The address comes from DS_EMAIL_BOLETO first. DS_EMAIL is used only when
                    ' that value is null or blank after trimming.
                    If Not IsDBNull(dgv_Titulos.Rows(Linhas).Cells("DS_EMAIL_BOLETO").Value) Then
                        DS_EMAIL_BOLETO = dgv_Titulos.Rows(Linhas).Cells("DS_EMAIL_BOLETO").Value
                    End If

                    If Trim(DS_EMAIL_BOLETO) = "" Then
                        If Not IsDBNull(dgv_Titulos.Rows(Linhas).Cells("DS_EMAIL").Value) Then
                            DS_EMAIL_BOLETO = dgv_Titulos.Rows(Linhas).Cells("DS_EMAIL").Value
                        End If
                    End If

                    ' This builds a key filter for exactly one parcel. For example, values 10, 500
                    ' and 2 give "CD_LANCAMENTO = 10 AND NR_DOCUMENTO = 500 AND NR_PARCELA = 2".
                    DsBoletos = DsBoletos + String.Format("CD_LANCAMENTO = {0} AND NR_DOCUMENTO = {1} AND NR_PARCELA = {2}", CD_LANCAMENTO, NrDocumento, NrParcela)


                    ' A row is staged only when it has an address and X_GERAR equals 1. VB's And
                    ' evaluates both operands, so X_GERAR is read even when the email is empty.
                    If (Not String.IsNullOrEmpty(DS_EMAIL_BOLETO)) And (dgv_Titulos.Rows(Linhas).Cells("X_GERAR").Value = 1) Then
                        ' INSERT ... SELECT copies the parcel's columns in the same order. The one
                        ' exception is CD_USUARIO, which takes the current user's
                        ' Variaveis.Codigo_Usuario written as a literal into the SELECT list.
                        Sql = "INSERT INTO TMP_FINANCEIRO_BOLETOS_IMPRESSAO_COLETIVA (CD_LANCAMENTO, CD_NOTA_FATURAMENTO, CD_USUARIO, CD_CEDENTE, DS_CEDENTE, CD_SACADO, DS_SACADO, DS_ENDERECO, DS_BAIRRO, DS_LETRA, NR_CEP, NR_NUMERO, DS_COMPLEMENTO, NR_DDD_SACADO, NR_TELEFONE_SACADO, NR_CPFCNPJ_SACADO, DS_CIDADE, DS_UF, DS_ENDERECO_SACADO, DS_BAIRRO_SACADO, DS_LETRA_SACADO, NR_CEP_SACADO, NR_NUMERO_SACADO, DS_COMPLEMENTO_SACADO, DS_CIDADE_SACADO, DS_UF_SACADO, Ds_Email, Nr_Parcela, Nr_Documento, VL_PARCELA, DT_VENCIMENTO, DT_EMISSAO, NR_NOSSO_NUMERO, VL_SALDO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_EMPRESA, CD_CONVENIO, DS_CONVENIO, DS_OBS, DS_REFERENTE, PR_MULTA_BOLETO, PR_JUROS_BOLETO, X_REMESSA_BOLETOS, CD_CARTEIRA_PARCELA, NR_TIPO_DOCUMENTO, PR_DESC_BOLETO, NR_DIAS_DESCONTO_BOLETO, CD_AVALISTA, DS_AVALISTA, NR_CPFCNPJ_AVALISTA, DS_CARTEIRA, DS_FORMA_PAGAMENTO, NR_IDENTIFICADOR, CD_VENDEDOR_SACADO, DS_ENDERECO_CEDENTE, DS_BAIRRO_CEDENTE, DS_LETRA_CEDENTE, NR_CEP_CEDENTE, NR_NUMERO_CEDENTE, DS_COMPLEMENTO_CEDENTE, NR_CPFCNPJ_CEDENTE, NR_IE_CEDENTE, DS_CIDADE_CEDENTE, DS_UF_CEDENTE, NR_MODALIDADE_COBRANCA, CD_ID, X_CEDENTE_AVALISTA, CD_CEDENTE_AVALISTA, NR_NUMERO_NFSE, DS_VENDEDOR, CD_VENDEDOR, NR_PREFIXO_BANCO_CORRESPONDENTE, X_GEROU_REMESSA, NR_MELHOR_DIA, NR_MELHOR_DIA_FORMA_PAGAMENTO)" +
                                   String.Format("SELECT   CD_LANCAMENTO, CD_NOTA_FATURAMENTO, {0}, CD_CEDENTE, DS_CEDENTE, CD_SACADO, DS_SACADO, DS_ENDERECO, DS_BAIRRO, DS_LETRA, NR_CEP, NR_NUMERO, DS_COMPLEMENTO, NR_DDD_SACADO, NR_TELEFONE_SACADO, NR_CPFCNPJ_SACADO, DS_CIDADE, DS_UF, DS_ENDERECO_SACADO, DS_BAIRRO_SACADO, DS_LETRA_SACADO, NR_CEP_SACADO, NR_NUMERO_SACADO, DS_COMPLEMENTO_SACADO, DS_CIDADE_SACADO, DS_UF_SACADO, DS_EMAIL, NR_PARCELA, Nr_Documento, VL_PARCELA, DT_VENCIMENTO, DT_EMISSAO, NR_NOSSO_NUMERO, VL_SALDO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_EMPRESA, CD_CONVENIO, DS_CONVENIO, DS_OBS, DS_REFERENTE, PR_MULTA_BOLETO, PR_JUROS_BOLETO, X_REMESSA_BOLETOS, CD_CARTEIRA_PARCELA, NR_TIPO_DOCUMENTO, PR_DESC_BOLETO, NR_DIAS_DESCONTO_BOLETO, CD_AVALISTA, DS_AVALISTA, NR_CPFCNPJ_AVALISTA, DS_CARTEIRA, DS_FORMA_PAGAMENTO, NR_IDENTIFICADOR, CD_VENDEDOR_SACADO, DS_ENDERECO_CEDENTE, DS_BAIRRO_CEDENTE, DS_LETRA_CEDENTE, NR_CEP_CEDENTE, NR_NUMERO_CEDENTE, DS_COMPLEMENTO_CEDENTE, NR_CPFCNPJ_CEDENTE, NR_IE_CEDENTE, DS_CIDADE_CEDENTE, DS_UF_CEDENTE, NR_MODALIDADE_COBRANCA, CD_ID, X_CEDENTE_AVALISTA, CD_CEDENTE_AVALISTA, NR_NUMERO_NFSE, DS_VENDEDOR, CD_VENDEDOR, NR_PREFIXO_BANCO_CORRESPONDENTE, X_GEROU_REMESSA, NR_MELHOR_DIA, NR_MELHOR_DIA_FORMA_PAGAMENTO", Variaveis.Codigo_Usuario) +
                                   " FROM SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE " + DsBoletos + ""
                        ConexaoBd.CnBanco.Execute(Sql)
                        Sql = ""
                    End If
                Next

                ' This is called once after the loop, even if no row met the insert condition.
                Relatorio_Por_Email()
            Else
                NaoTemTitulos("")
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + _
                                 "Natureza Do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
