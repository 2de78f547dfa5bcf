Imports dalroLor
Imports Xunit

''' <summary>
''' The contract value update (Manutencao_Contratos, as frm_Contratos_Manutencao runs it for each ticked line) against a
''' schema of this test, the log database being the same connection (SQL Server's dialect translated: no dbo, GETDATE).
''' </summary>
Public Class Manutencao_Contratos_Tests

    ''' <summary>
    ''' The fixed service 4 of contract 7 goes from 100 to 110: the change log reads 110 as the current value and 100 as
    ''' the previous one.
    ''' </summary>
    <Fact>
    Public Sub Log_do_valor_fixo_guarda_o_novo_como_atual()
        Dim Linhas As String() = Nothing
        Dim Log_Anterior = ConexaoBd.CnBanco_Log
        Dim Mensagens = Tela_Teste.Na_Filial("manutencao_contratos_1",
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE TBL_CONTRATOS_GESTAO_VALORES_FIXOS (CD_CONTRATO INT, CD_SERVICO INT, VL_VALOR NUMERIC(15,2), CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP, DT_REAJUSTE_VALOR TIMESTAMP); " &
            "INSERT INTO TBL_CONTRATOS_GESTAO_VALORES_FIXOS (CD_CONTRATO, CD_SERVICO, VL_VALOR) VALUES (7, 4, 100); " &
            "CREATE TABLE TBL_FORMULARIOS (CD_FORMULARIO INT, DS_NOMEFORM VARCHAR(60)); " &
            "INSERT INTO TBL_FORMULARIOS VALUES (12, 'frm_Contratos_Gestao_Valores_Fixos'); " &
            "CREATE TABLE TBL_LOG (CD_USUARIO INT, CD_CHAVE_TABELA INT, CD_FORMULARIO INT, DS_FORMULARIO VARCHAR(60), DS_NOMEFORM VARCHAR(60), DS_DATABASE_LOG VARCHAR(60), " &
            "DT_LOG TIMESTAMP, DS_CAMPO VARCHAR(60), DS_DADOS_ATUAIS VARCHAR(60), DS_DADOS_ANTERIORES VARCHAR(60), DS_TABELA VARCHAR(60), DS_LOGIN VARCHAR(60)); " &
            "CREATE TABLE TBL_CONTRATOS_HISTORICO_VALORES (CD_CONTRATO INT, CD_SERVICO INT, DS_ORIGEM_MUDANCA VARCHAR(20), CD_USUARIOAT INT, VL_ANTERIOR NUMERIC(15,2), VL_NOVO NUMERIC(15,2))",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                ConexaoBd.CnBanco_Log = ConexaoBd.CnBanco
                Try
                    Dim Linha As New Manutencao_Contratos With {.Cd_Usuario = 1, .Cd_Contrato = 7, .Cd_Servico = 4, .Cd_Id_Servico_Fixo = 3,
                                                                .Ds_Tipo_Servico = "FIXO", .Vl_Servico = 100, .Vl_Servico_Atualizado = 110}
                    Linha.atualizaDados()
                    Linhas = Tela_Teste.Linhas("SELECT DS_DADOS_ATUAIS || ' ' || DS_DADOS_ANTERIORES FROM TBL_LOG")
                Finally
                    ConexaoBd.CnBanco_Log = Log_Anterior
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"110 100"}, Linhas)
    End Sub

End Class
