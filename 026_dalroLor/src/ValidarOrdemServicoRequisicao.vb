''' <summary>
''' The service-order check a requisition passes before it is finalized (frm_Requisicao and
''' FrmManutencaoRequisicao). The setting is the branch's X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA in
''' TBL_CONFIGURACOES_REQUISICAO, the one frm_Requisicao loads into X_Gerar_Item_OS; with it on, the
''' order must be open (status 1 or 3), as frm_Requisicao.Permite_Utilizar_OS rules.
''' </summary>
Public Class ValidarOrdemServicoRequisicao

    Public Shared Function ObterConfiguracaoInformarItensDetalhamento() As Boolean
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA FROM DBO.TBL_CONFIGURACOES_REQUISICAO WHERE CD_EMPRESA = ? AND CD_FILIAL = ?",
                                                      CLng(Codigo_Empresa), CLng(Codigo_Filial))
        Dim Valor As Boolean = False
        If Not Rs.EOF AndAlso Not IsDBNull(Rs.Fields("X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA").Value) Then Valor = CBool(Rs.Fields("X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA").Value)
        Rs.Close()
        Return Valor
    End Function

    Public Shared Function Validar(ByVal Dados As DadosConstrutoresValidarOrdemServicoRequisicao.DadosConstrutoresValidarOrdemServicoRequisicaoCaller) As Boolean
        Try
            Dim Gerar_Item_OS As Boolean = ObterConfiguracaoInformarItensDetalhamento()

            If Not IsNumeric(Dados.Txt_Ordem_Servico) Then
                ' For the operation at index 1, with the setting on, the requisition requires a service order.
                If Gerar_Item_OS AndAlso Dados.Cmb_Operacao = 1 Then
                    MsgBox("É necessário informar a Ordem de Serviço para finalizar a requisição " & Dados.Lbl_Cod & ".", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Return False
                End If
                Return True
            End If

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT CD_STATUS FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = ?", CLng(Dados.Txt_Ordem_Servico))
            If Rs.EOF Then
                Rs.Close()
                MsgBox("Ordem de Serviço " & Dados.Txt_Ordem_Servico & " não localizada.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Return False
            End If
            Dim Cd_Status As Integer = CInt(Rs.Fields("CD_STATUS").Value)
            Rs.Close()

            If Gerar_Item_OS AndAlso Cd_Status <> 1 AndAlso Cd_Status <> 3 Then
                MsgBox("O Status da Ordem de Serviço " & Dados.Txt_Ordem_Servico & " não permite sua utilização.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Return False
            End If

            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Dados.NomeFormulario, Nothing)
            Return False
        End Try
    End Function

End Class

Public Class DadosConstrutoresValidarOrdemServicoRequisicao

    ''' <summary>What the calling screen hands the check: requisition code, service order, operation index, form name.</summary>
    Public Class DadosConstrutoresValidarOrdemServicoRequisicaoCaller
        Public Property Lbl_Cod As String
        Public Property Txt_Ordem_Servico As String
        Public Property Cmb_Operacao As Integer
        Public Property NomeFormulario As String
    End Class

End Class

''' <summary>Binds a screen's data to the check; callValidar runs it.</summary>
Public Class OrdemServicoRequisicaoCaller

    Public ReadOnly callValidar As Func(Of Boolean)

    Public Sub New(ByVal Dados As DadosConstrutoresValidarOrdemServicoRequisicao.DadosConstrutoresValidarOrdemServicoRequisicaoCaller)
        callValidar = Function() ValidarOrdemServicoRequisicao.Validar(Dados)
    End Sub

End Class
