' Holds three helpers of the billing form. The first reports whether a payment method's payment
' type is zero. The second copies one branch's settings into form-level flags that other parts of
' the form read, such as the DANFE layout chosen in Relatorio_Danfe. The third opens the boleto
' form only for a billed entry whose wallet allows printing. Each one shows progress on the main
' status bar and sends failures to Trata_Erros.
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports System.Text
Imports Mivorio.Empresarial.TalsaRo
Imports jalneMex.Contabilizacao
Imports Mivorio.Empresarial.Design.ViewModels.Requisicoes
Imports System.Linq

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the method's CD_TIPO_PAGAMENTO is 0. If the code has no row, reading
    ''' Fields at EOF raises an error, and the catch then returns False.
    ''' </summary>
    Public Function Verifica_Forma_Pagamento(ByVal Cd_Forma_Pagamento As Long) As Boolean
        Dim Bx_Caixa As Boolean
        Dim RegFormas As ADODB.Recordset = Nothing
        Dim SQl As String
        Bx_Caixa = False
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Application.DoEvents()
            RegFormas = New ADODB.Recordset
            With RegFormas
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With
            ' The lookup uses the payment code passed in by the caller.
            SQl = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RegFormas, SQl)
            SQl = ""
            If RegFormas.Fields("CD_TIPO_PAGAMENTO").Value = 0 Then
                Bx_Caixa = True
            Else
                Bx_Caixa = False
            End If
            RegFormas.Close()
            RegFormas = Nothing
            frm_Principal.st_Status.Text = "Pronto."
            Return Bx_Caixa
        Catch ex As Exception
            ' A State other than 0 means the recordset was opened, so it is closed before the
            ' error is reported.
            If RegFormas IsNot Nothing AndAlso RegFormas.State <> 0 Then RegFormas.Close()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
            Return Bx_Caixa
        End Try
    End Function

    ''' <summary>
    ''' Reads the single settings row for Codigo_Filial and Codigo_Empresa. If no row exists, every
    ''' flag keeps the value it already had.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            Dim SQl As String
            Dim Tb_Configuracao As ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Filial."
            Application.DoEvents()
            Tb_Configuracao = New ADODB.Recordset
            With Tb_Configuracao
                .ActiveConnection = CnBanco
                ' Cursor location 3 is the ADO client-side cursor, which makes RecordCount below
                ' return the real row count.
                .CursorLocation = 3
            End With
            SQl = "SELECT DS_URL_ARMAZENAMENTO_XML, X_DANFE_PAI_RET, X_USA_CONTROLE_ENTREGA, DS_SOFTWARE_NFSE, X_DATA_HORA_SAIDA_NF FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Configuracao, SQl)
            SQl = ""
            If Tb_Configuracao.RecordCount > 0 Then
                ' The branch's delivery-control setting becomes X_Gera_Creditos.
                If Tb_Configuracao.Fields("X_USA_CONTROLE_ENTREGA").Value = False Then
                    X_Gera_Creditos = False
                Else
                    X_Gera_Creditos = True
                End If
                If Tb_Configuracao.Fields("X_DANFE_PAI_RET").Value = False Then
                    ' A value of 0 makes Relatorio_Danfe use the portrait DANFE layout, and 1
                    ' makes it use the landscape layout.
                    X_Gera_Danfe_Paisagem_Retrato = 0
                Else
                    X_Gera_Danfe_Paisagem_Retrato = 1
                End If
                ' A null NFS-e software name becomes an empty string, so later string use does not
                ' meet DBNull.
                If Not IsDBNull(Tb_Configuracao.Fields("DS_SOFTWARE_NFSE").Value) Then
                    Ds_Software_NFSE = Tb_Configuracao.Fields("DS_SOFTWARE_NFSE").Value
                Else
                    Ds_Software_NFSE = ""
                End If
                If Tb_Configuracao.Fields("X_DATA_HORA_SAIDA_NF").Value = False Then
                    X_Data_Hora_Saida_NF = False
                Else
                    X_Data_Hora_Saida_NF = True
                End If
                If Not IsDBNull(Tb_Configuracao.Fields("DS_URL_ARMAZENAMENTO_XML").Value) Then
                    ' When the branch has no XML storage address, a fixed default address is used.
                    Ds_URL_Armazena_XML = Tb_Configuracao.Fields("DS_URL_ARMAZENAMENTO_XML").Value
                Else
                    Ds_URL_Armazena_XML = "http://armazenamento.example/nArmazenaXML"
                End If
            End If
            Tb_Configuracao.Close()
            Tb_Configuracao = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ImprimirBoleto()
        ' Boletos are printed only for entries in the billed status.
        If _statusLancamento <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.LancamentoFaturado Then
            MsgBox("Lançamento Atual ainda não está Faturado.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If
        ' Val turns a blank or non-numeric wallet field into 0. The wallet's X_IMPRIME_BOLETO must
        ' be True before the boleto form opens.
        If retornarValorConsulta(Of Boolean)(String.Format("SELECT X_IMPRIME_BOLETO FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {0}", Val(txt_Carteira.Text)), False, False) = False Then
            MsgBox("A Carteira Atual não Permite Impressão de Boletos.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If
        ' frm_Chamou records this form as the caller before the boleto form is shown.
        frm_Chamou = Me.Name
        Call Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Boletos)
    End Sub
End Class
