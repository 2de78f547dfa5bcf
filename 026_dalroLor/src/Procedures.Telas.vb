Imports System.Reflection

Partial Public Module Procedures

    ''' <summary>Chaves que cercam o nome da tecla enviada por SendKeys (ex.: {F5}).</summary>
    Public Const Abre_Chaves As String = "{"
    Public Const Fecha_Chaves As String = "}"

    ''' <summary>
    ''' Configuração das colunas das pesquisas pelo nome antigo: grava/restaura as colunas dos grids
    ''' da tela (Configura_Colunas_Pesquisa_XML), por usuário ou pelo grupo do usuário.
    ''' </summary>
    Public Sub Configura_Colunas_Pesquisa(ByVal Formulario As Form, Optional ByVal X_Configurar_Grupo As Boolean = False)
        Configura_Colunas_Pesquisa_XML(Formulario, False, X_Configurar_Grupo)
    End Sub

    ''' <summary>
    ''' Abre uma tela de pendências (pedidos, ordens, aviso de estoque mínimo) como filha da tela
    ''' principal, no tamanho em que foi desenhada e à frente das outras.
    ''' </summary>
    Public Sub CentraBusca_Pendencias(ByVal Form_Pai As Form, ByVal Form_Filho As Form)
        Try
            Form_Filho.MdiParent = Form_Pai
            Form_Filho.KeyPreview = True
            Form_Filho.WindowState = FormWindowState.Normal
            Form_Filho.Show()
            Form_Filho.BringToFront()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

End Module

Partial Public Module Funcoes

    ''' <summary>
    ''' Calcula no servidor a fórmula de uma regra de observação (valores já com ponto decimal) e
    ''' devolve o resultado como texto; fórmula vazia ou que não calcula volta como veio.
    ''' </summary>
    Public Function Get_Calculo_SQL(ByVal Ds_Formula As String) As String
        If Trim(Ds_Formula) = "" Then Return Ds_Formula
        Dim Rst As New ADODB.Recordset
        Try
            Rst.ActiveConnection = ConexaoBd.CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "Funcoes", 0, Rst, "SELECT " & Ds_Formula & " AS NR_CALCULO")
            If Rst.RecordCount > 0 AndAlso Not IsDBNull(Rst.Fields("NR_CALCULO").Value) Then Return CStr(Rst.Fields("NR_CALCULO").Value)
            Return Ds_Formula
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds_Formula
        Finally
            If Rst.State = 1 Then Rst.Close()
        End Try
    End Function

End Module
