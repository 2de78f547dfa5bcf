Imports ADODB

Partial Public Class frm_Outras_Notas_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Abre o cabeçalho da nota de frm_Outras_Notas (SEL_NOTAS_EMITIDAS), que o bloqueio do registro
    ''' e o cabeçalho da tela leem.
    ''' </summary>
    Private Sub CarregaRecordNota()
        If TbNotaEmitidaCabecalho Is Nothing Then Exit Sub
        If TbNotaEmitidaCabecalho.State = ObjectStateEnum.adStateOpen Then TbNotaEmitidaCabecalho.Close()

        Dim Consulta As New Command With {.ActiveConnection = ConexaoBd.CnBanco, .CommandType = CommandTypeEnum.adCmdText,
                                          .CommandText = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = ?"}
        Consulta.Parameters.Append(Consulta.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(Val(frm_Outras_Notas.lbl_Cod.Text))))
        TbNotaEmitidaCabecalho.Open(Consulta, Nothing, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
    End Sub

End Class
