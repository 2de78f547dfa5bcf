' The searches of registration screens that no file held, over the shared search screen
' Pesquisa_Tabela: the view each screen loads its record from (by the code column its own
' Localizar reads Codigo_Pesquisado into) and a description column the screen itself shows; the
' screen loads the chosen Codigo_Pesquisado.

''' <summary>Horas Trabalhadas dos Veículos (SEL_VEICULOS_HORAS_TRABALHADAS), for frm_Veiculos_Horas_Trabalhadas.</summary>
Public Class frm_PesqVeiculos_Horas_Trabalhadas
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Horas Trabalhadas dos Veículos", "SEL_VEICULOS_HORAS_TRABALHADAS", "CD_LANCAMENTO", "DS_OBS", "Codigo")
    End Sub
End Class

''' <summary>Ordens de Produção de Terceiros (SEL_ORDEM_PRODUCAO_TERCEIROS), for frm_Ordem_Producao_Terceiros.</summary>
Public Class frm_PesqOrdem_Producao_Terceiros
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Ordens de Produção de Terceiros", "SEL_ORDEM_PRODUCAO_TERCEIROS", "CD_ENTRADA", "DS_ENTIDADE", "Codigo")
    End Sub
End Class

''' <summary>Tabelas de Redução da Base de Cálculo do ICMS (SEL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS), for frm_Materiais_Reducao_Base_Calculo_ICMS.</summary>
Public Class frm_PesqMateriais_Reducao_Base_Calculo_ICMS
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Tabelas de Redução da Base de Cálculo do ICMS", "SEL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS", "CD_TABELA_REDUCAO", "DS_TABELA_REDUCAO", "Codigo")
    End Sub
End Class

''' <summary>Contagens de Estoque (SEL_MATERIAIS_CONTAGEM_ESTOQUE), for frm_Materiais_Contagem_Estoque.</summary>
Public Class frm_PesqMateriais_Contagem_Estoque
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Contagens de Estoque", "SEL_MATERIAIS_CONTAGEM_ESTOQUE", "CD_LANCAMENTO", "DS_OBS", "Codigo")
    End Sub
End Class

''' <summary>Impostos (SEL_IMPOSTOS), for frm_Impostos.</summary>
Public Class frm_PesqImpostos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Impostos", "SEL_IMPOSTOS", "CD_ID", "DS_OBS", "Codigo")
    End Sub
End Class

''' <summary>Títulos a Pagar (SEL_FINANCEIRO_TITULOS_APAGAR), for frm_Financeiro_Titulos_APagar.</summary>
Public Class frm_PesqFinanceiro_Titulos_APagar
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Títulos a Pagar", "SEL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO", "DS_HISTORICO", "Codigo")
    End Sub
End Class

''' <summary>Recibos (SEL_FINANCEIRO_RECIBO), for frm_Financeiro_Recibos.</summary>
Public Class frm_PesqFinanceiro_Recibo
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Recibos", "SEL_FINANCEIRO_RECIBO", "CD_RECIBO", "DS_ENTIDADE", "Codigo")
    End Sub
End Class

''' <summary>Lançamentos Diários (SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS), for frm_Financeiro_Lancamentos_Diarios.</summary>
Public Class frm_PesqFinanceiro_Lancamentos_Diarios
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Lançamentos Diários", "SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_LANCAMENTO", "DS_HISTORICO", "Codigo")
    End Sub
End Class

''' <summary>Extratos Bancários (SEL_FINANCEIRO_EXTRATO_BANCARIO), for frm_Financeiro_Extrato_Bancario.</summary>
Public Class frm_PesqFinanceiro_Extrato_Bancario
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Extratos Bancários", "SEL_FINANCEIRO_EXTRATO_BANCARIO", "CD_EXTRATO_BANCARIO", "DS_CONTA_CORRENTE", "Codigo")
    End Sub
End Class

''' <summary>Cheques Recebidos (SEL_FINANCEIRO_CHEQUES_RECEBIDOS), for frm_Financeiro_Cheques_Recebidos.</summary>
Public Class frm_PesqFinanceiro_Cheques_Recebidos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Cheques Recebidos", "SEL_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_LANCAMENTO", "DS_EMISSOR_CHEQUE", "Codigo")
    End Sub
End Class

''' <summary>Espécies de Boletos (SEL_FINANCEIRO_BOLETOS_ESPECIES), for frm_Financeiro_Boletos_Especies.</summary>
Public Class frm_PesqFinanceiro_Boletos_Especies
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Espécies de Boletos", "SEL_FINANCEIRO_BOLETOS_ESPECIES", "CD_ESPECIE", "DS_ESPECIE", "Codigo")
    End Sub
End Class

''' <summary>Comandos de Boletos (SEL_FINANCEIRO_BOLETOS_COMANDOS), for frm_Financeiro_Boletos_Comando.</summary>
Public Class frm_PesqFinanceiro_Boletos_Comandos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Comandos de Boletos", "SEL_FINANCEIRO_BOLETOS_COMANDOS", "CD_COMANDO", "DS_COMANDO", "Codigo")
    End Sub
End Class

''' <summary>Carteiras de Boletos (SEL_FINANCEIRO_BOLETOS_CARTEIRAS), for frm_Financeiro_Boletos_Carteira.</summary>
Public Class frm_PesqFinanceiro_Boletos_Carteiras
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Carteiras de Boletos", "SEL_FINANCEIRO_BOLETOS_CARTEIRAS", "CD_CARTEIRA", "DS_CARTEIRA", "Codigo")
    End Sub
End Class

''' <summary>E-mails Enviados (SEL_EMAIL_ENVIADO), for frm_Email_Enviado.</summary>
Public Class frm_PesqEmail_Enviado
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de E-mails Enviados", "SEL_EMAIL_ENVIADO", "CD_EMAIL", "DS_EMAIL_REMETENTE", "Codigo")
    End Sub
End Class

''' <summary>Correções de Apontamentos de Produção (SEL_CORRECAO_APONTAMENTOS_PRODUCAO), for frm_Correcao_Apontamentos_Producao.</summary>
Public Class frm_PesqCorrecao_Apontamentos_Producao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Correções de Apontamentos de Produção", "SEL_CORRECAO_APONTAMENTOS_PRODUCAO", "CD_CORRECAO", "DS_MATERIAL", "Codigo")
    End Sub
End Class

''' <summary>Controles de Entrega (SEL_CONTROLE_ENTREGAS), for frm_Controle_Entrega.</summary>
Public Class frm_PesqControle_Entrega
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Controles de Entrega", "SEL_CONTROLE_ENTREGAS", "CD_LANCAMENTO", "DS_ENTIDADE", "Codigo")
    End Sub
End Class

''' <summary>Valores Variáveis dos Contratos (SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS), for frm_Contratos_Gestao_Valores_Variaveis.</summary>
Public Class frm_PesqContratos_Gestao_Valores_Variaveis
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Valores Variáveis dos Contratos", "SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS", "CD_VALOR_VARIAVEL", "DS_ENTIDADE", "Codigo")
    End Sub
End Class

''' <summary>Lançamentos Contábeis (SEL_CONTABIL_LANCAMENTOS_CTB), for frm_Contabil_Lancamentos_CTB.</summary>
Public Class frm_PesqContabil_Lancamentos_CTB
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Lançamentos Contábeis", "SEL_CONTABIL_LANCAMENTOS_CTB", "CD_ID", "DS_HISTORICO", "Codigo")
    End Sub
End Class

''' <summary>Reduções Z (SEL_PDV_REDUCAO_Z), for frm_PDV_ReducaoZ.</summary>
Public Class frm_PesqPDV_ReducaoZ
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Reduções Z", "SEL_PDV_REDUCAO_Z", "CD_LANCAMENTO", "DS_IMPRESSORA", "Codigo")
    End Sub
End Class

''' <summary>Grades Tributárias (SEL_GRADE_TRIBUTARIA), for frm_Grade_Tributaria.</summary>
Public Class frm_PesqGrade_Tributaria
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Grades Tributárias", "SEL_GRADE_TRIBUTARIA", "CD_GRADE", "DS_GRADE", "Codigo")
    End Sub
End Class

''' <summary>Instruções de Boletos (SEL_FINANCEIRO_BOLETOS_INSTRUCOES), for frm_Financeiro_Boletos_Intrucoes.</summary>
Public Class frm_PesqFinanceiro_Boletos_Instrucoes
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Instruções de Boletos", "SEL_FINANCEIRO_BOLETOS_INSTRUCOES", "CD_INSTRUCAO", "DS_INSTRUCAO", "Codigo")
    End Sub
End Class

''' <summary>Correções de Apontamentos de Estoque (SEL_CORRECAO_APONTAMENTOS_ESTOQUE), for frm_Correcao_Apontamentos_Estoque.</summary>
Public Class frm_PesqCorrecao_Apontamentos_Estoque
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Correções de Apontamentos de Estoque", "SEL_CORRECAO_APONTAMENTOS_ESTOQUE", "CD_CORRECAO", "DS_MATERIAL", "Codigo")
    End Sub
End Class

''' <summary>Valores Fixos dos Contratos (SEL_CONTRATOS_GESTAO_VALORES_FIXOS), for frm_Contratos_Gestao_Valores_Fixos.</summary>
Public Class frm_PesqContratos_Gestao_Valores_Fixos
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Valores Fixos dos Contratos", "SEL_CONTRATOS_GESTAO_VALORES_FIXOS", "CD_VALOR_FIXO", "DS_ENTIDADE", "Codigo")
    End Sub
End Class

''' <summary>Promoções (SEL_MATERIAIS_PROMOCAO), for frm_Materiais_Promocao.</summary>
Public Class frm_PesqMateriais_Promocao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Promoções", "SEL_MATERIAIS_PROMOCAO", "CD_ID", "DS_MATERIAL", "Codigo")
    End Sub
End Class

''' <summary>Operações Fiscais (SEL_OPERACAO_FISCAL), for frm_Contabilidade_Cadastro_de_Complementares.</summary>
Public Class frm_PesqContabil_Cadastro_de_Complementares
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Operações Fiscais", "SEL_OPERACAO_FISCAL", "CD_OPERACAO_FISCAL", "DS_OPERACAO_FISCAL", "Codigo")
    End Sub
End Class

''' <summary>Compromissos (SEL_AGENDA_COMPROMISSOS), for frm_Agenda_Compromissos_Itens.</summary>
Public Class frm_PesqAgenda_Compromissos_Itens
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Compromissos", "SEL_AGENDA_COMPROMISSOS", "CD_COMPROMISSO", "DS_ASSUNTO", "Codigo")
    End Sub
End Class

''' <summary>Apurações de Estoque de Terceiros (SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS), for frm_Apuracao_Estoque_Terceiros.</summary>
Public Class frm_PesqApuracao_Estoque_Terceiros
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Apurações de Estoque de Terceiros", "SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS", "CD_LANCAMENTO", "DS_ENTIDADE", "Codigo")
    End Sub
End Class

''' <summary>Contabilização das Naturezas de Estoque (SEL_CME_CONTABILIZACAO), for frm_CME_Contabilizacao.</summary>
Public Class frm_PesqCME_Contabilizacao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Contabilização das Naturezas de Estoque", "SEL_CME_CONTABILIZACAO", "CD_CME", "DS_TABELA_CONTABIL", "Codigo")
    End Sub
End Class

''' <summary>Ocorrências PEFIN (SEL_FINANCEIRO_PEFIN_OCORRENCIAS), for frm_Financeiro_PEFIN_Ocorrencias.</summary>
Public Class frm_PesqFinanceiro_PEFIN_Ocorrencias
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Ocorrências PEFIN", "SEL_FINANCEIRO_PEFIN_OCORRENCIAS", "CD_PEFIN", "DS_ENTIDADE", "Codigo")
    End Sub
End Class
