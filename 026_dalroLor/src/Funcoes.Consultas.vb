Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions

Partial Public Module Funcoes

    ''' <summary>Valores da primeira coluna da consulta, unidos pelo separador (ex.: "1;5;9").</summary>
    Public Function RetornarListaPesquisaConcatenada(ByVal Sql As String, ByVal Separador As String) As String
        Dim valores As New List(Of String)
        Dim Rst As New ADODB.Recordset
        Try
            Rst.ActiveConnection = ConexaoBd.CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "Funcoes", 0, Rst, Sql)
            Do While Rst.State = 1 AndAlso Not Rst.EOF
                If Not IsDBNull(Rst.Fields(0).Value) Then valores.Add(CStr(Rst.Fields(0).Value))
                Rst.MoveNext()
            Loop
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        Finally
            If Rst.State = 1 Then Rst.Close()
        End Try
        Return String.Join(Separador, valores)
    End Function

    ''' <summary>True quando o texto tem a forma nome@dominio.ext.</summary>
    Public Function Valida_Email(ByVal Email As String) As Boolean
        Return Regex.IsMatch(Trim(Email), "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    ''' <summary>Descrição da conta corrente pelo código; vazio quando não existe.</summary>
    Public Function ObterDescricaoContaCorrente(ByVal Codigo_Conta_Corrente As Integer) As String
        Return Valor_Consulta("SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = ?", Codigo_Conta_Corrente)
    End Function

    ''' <summary>Alíquota de ISS do serviço na filial logada (ponto decimal); vazio sem cadastro.</summary>
    Public Function BuscarAliquotaIssServicoFilial(ByVal Codigo_Servico As Integer) As String
        Return Valor_Consulta("SELECT AL_ISS FROM DBO.TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL WHERE CD_FILIAL = ? AND CD_SERVICO = ?", CInt(Codigo_Filial), Codigo_Servico)
    End Function

    ''' <summary>
    ''' Confere o desconto do campo com o máximo do vendedor (TBL_ENTIDADES) para o tipo da forma de
    ''' pagamento: CD_TIPO_PAGAMENTO 0 usa PR_MAXIMO_DESCONTO_AVISTA, os demais _APRAZO. Os dois
    ''' máximos em zero, ou vendedor/forma/desconto não numéricos, liberam o desconto.
    ''' </summary>
    Public Function Verifica_Desconto_Vendedor(ByVal Cod_FrPagto As String, ByVal Cod_Vendedor As String, ByVal Campo_Desconto As TextBox, Optional ByVal Cod_Origem As Integer = 0) As Boolean
        If Not IsNumeric(Cod_Vendedor) OrElse Not IsNumeric(Cod_FrPagto) OrElse Not IsNumeric(Campo_Desconto.Text) Then Return True
        Dim maximoAVista As Double = Val(Valor_Consulta("SELECT PR_MAXIMO_DESCONTO_AVISTA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(Cod_Vendedor)))
        Dim maximoAPrazo As Double = Val(Valor_Consulta("SELECT PR_MAXIMO_DESCONTO_APRAZO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(Cod_Vendedor)))
        If maximoAVista = 0 AndAlso maximoAPrazo = 0 Then Return True
        Dim tipoPagamento As Double = Val(Valor_Consulta("SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", CLng(Cod_FrPagto)))
        Dim maximo As Double = If(tipoPagamento = 0, maximoAVista, maximoAPrazo)
        If CDbl(Campo_Desconto.Text) <= maximo Then Return True
        MsgBox("Desconto maior que o permitido para o Vendedor!" & vbNewLine & "Desconto Máximo: " & Format(maximo, "Standard") & "%", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Return False
    End Function

    ''' <summary>Primeiro valor da consulta parametrizada como texto (ponto decimal); vazio sem valor.</summary>
    Private Function Valor_Consulta(ByVal Sql As String, ByVal ParamArray Valores() As Object) As String
        Try
            Return Convert.ToString(Busca_Valor_Parametros(Sql, Valores), CultureInfo.InvariantCulture)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function

End Module

Partial Public Module Procedures

    ''' <summary>Aplica a configuração de colunas salva (TBL_CONFIGURACOES_GRID) a cada grid da tela.</summary>
    Public Sub Configura_Colunas_Grid_Normal(ByVal Formulario As Form)
        Formulario_Pesquisa = Formulario
        Dim pendentes As New Stack(Of Control)(Formulario.Controls.Cast(Of Control)())
        Do While pendentes.Count > 0
            Dim c As Control = pendentes.Pop()
            If TypeOf c Is DataGridView Then ConfigurarExibicaoColunasGrid(Formulario.Name, CType(c, DataGridView), False)
            For Each filho As Control In c.Controls
                pendentes.Push(filho)
            Next
        Loop
    End Sub

    ''' <summary>Grava o erro no histórico, no banco de log quando a empresa usa um (X_Database_Log).</summary>
    Public Sub Grava_Erro(ByVal X_Database_Log As Boolean, ByVal Cn_Log As ADODB.Connection, ByVal Erro As String, ByVal Ds_Formulario As String)
        Gravar_Historico_Erros(Erro, Ds_Formulario, If(X_Database_Log, Cn_Log, Nothing))
    End Sub

End Module
