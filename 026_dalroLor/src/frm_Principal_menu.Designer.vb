Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart11()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Principal))
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto.Tag = "frm_Rel_Fiscal_Saidas_DIPJProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto.Text = "DIPJ - Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil.Tag = "frm_Rel_Fiscal_Saidas_Policia_Civil"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil.Text = "Polícia Civil"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes.Name = "mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes.Tag = "frm_Rel_Fiscal_Saidas_Retencoes"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Saidas_Retencoes.Text = "Retenções"
        '
        'VendaViajanteDARFToolStripMenuItem
        '
        Me.VendaViajanteDARFToolStripMenuItem.Name = "VendaViajanteDARFToolStripMenuItem"
        Me.VendaViajanteDARFToolStripMenuItem.Size = New System.Drawing.Size(229, 26)
        Me.VendaViajanteDARFToolStripMenuItem.Tag = "FrmRelatorioVendaViajanteDarf"
        Me.VendaViajanteDARFToolStripMenuItem.Text = "Venda Viajante - DARF"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto, Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos})
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas.Size = New System.Drawing.Size(234, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas.Text = "Entradas e Saídas"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento.Tag = "frm_Rel_Fiscal_Entradas_Saidas_Documento"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento.Text = "Documento"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado.Tag = "frm_Rel_Fiscal_Entradas_Saidas_DocumentoDetalhado"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado.Text = "Documento Detalhado"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza.Tag = "frm_Rel_Fiscal_Entradas_Saidas_Documento_Natureza"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza.Text = "Documento Natureza"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto.Tag = "frm_Rel_Fiscal_Entradas_Saidas_DtProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto.Text = "Data Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data.Tag = "frm_Rel_Fiscal_Entradas_Saidas_Data"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data.Text = "Data"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade.Tag = "frm_Rel_Fiscal_Entradas_Saidas_Entidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade.Text = "Entidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP.Tag = "frm_Rel_Fiscal_Entradas_Saidas_CFOP"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP.Text = "CFOP"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto.Tag = "frm_Rel_Fiscal_Entradas_Saidas_CFOPProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto.Text = "CFOP - Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade.Tag = "frm_Rel_Fiscal_Entradas_Saidas_Cidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade.Text = "Cidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade.Tag = "frm_Rel_Fiscal_Entradas_Saidas_DIPJEntidade"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade.Text = "DIPJ - Entidade"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto.Tag = "frm_Rel_Fiscal_Entradas_Saidas_DIPJProduto"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto.Text = "DIPJ - Produto"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos.Name = "mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos.Size = New System.Drawing.Size(229, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos.Tag = "frm_Rel_Fiscal_Entradas_Saidas_Impostos_Previstos"
        Me.mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Impostos_Previstos.Text = "Impostos Previstos"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR.Name = "mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR"
        Me.mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR.Size = New System.Drawing.Size(234, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR.Tag = "frm_Rel_Fiscal_Entradas_Entidade_Extrato_IR"
        Me.mnu_Contabilidade_Relatorios_Fiscais_ExtratoIR.Text = "Extrato IR"
        '
        'mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST
        '
        Me.mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST.Name = "mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST"
        Me.mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST.Size = New System.Drawing.Size(234, 26)
        Me.mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST.Tag = "frm_Rel_Fiscal_Entradas_Saidas_Ressarcimento_ICMSST"
        Me.mnu_Contabilidade_Relatorios_Fiscais_RessarcimentoICMSST.Text = "Ressarcimento ICMS ST"
        '
        'mnu_Contabilidade_Plano_Contas_SKC
        '
        Me.mnu_Contabilidade_Plano_Contas_SKC.Name = "mnu_Contabilidade_Plano_Contas_SKC"
        Me.mnu_Contabilidade_Plano_Contas_SKC.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Contabilidade_Plano_Contas_SKC.Tag = "frm_Plano_Contas_AFI_OT"
        Me.mnu_Contabilidade_Plano_Contas_SKC.Text = "Tabela Relacional AFI/OT - Conta Contábil"
        '
        'mnu_NFE
        '
        Me.mnu_NFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_NFE_ConsultaStatusServiço, Me.mnu_NFE_ConsultaStatusServicoContingencia, Me.mnu_NFE_Consulta_Relacao_Documentos_Destinados, Me.mnu_NFE_Disponibilizar_Arquivos_OnLine, Me.mnu_NFE_Gerenciamento, Me.mnu_NFE_Inutilizacao, Me.btnCteEventoPrestacaoServicoDesacordo, Me.mnu_NFE_Importar_XML_NFe, Me.mnu_NFe_Importar_Xml_NFCom, Me.mnu_NFE_Manifestacao_Destinatario, Me.mnu_NFE_Motivos_Cancelamento, Me.mnu_NFE_SelecionarCertificado, Me.mnu_NFE_WebServices, Me.EventosReformaTributáriaToolStripMenuItem, Me.ToolStripMenuItem36, Me.mnu_NFe_Configuracao, Me.ToolStripMenuItem35, Me.mnu_NFe_Relatorios})
        Me.mnu_NFE.Name = "mnu_NFE"
        Me.mnu_NFE.Size = New System.Drawing.Size(50, 21)
        Me.mnu_NFE.Tag = "frm_Notas_Faturamento|frm_Notas_Faturamento_Simplificado"
        Me.mnu_NFE.Text = "NF-e"
        '
        'mnu_NFE_ConsultaStatusServiço
        '
        Me.mnu_NFE_ConsultaStatusServiço.Name = "mnu_NFE_ConsultaStatusServiço"
        Me.mnu_NFE_ConsultaStatusServiço.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_ConsultaStatusServiço.Text = "Consulta Status Serviço"
        '
        'mnu_NFE_ConsultaStatusServicoContingencia
        '
        Me.mnu_NFE_ConsultaStatusServicoContingencia.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_NFE_ConsultaStatusServicoContingencia_Scan, Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCAN, Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCRS})
        Me.mnu_NFE_ConsultaStatusServicoContingencia.Name = "mnu_NFE_ConsultaStatusServicoContingencia"
        Me.mnu_NFE_ConsultaStatusServicoContingencia.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_ConsultaStatusServicoContingencia.Text = "Consulta Status Serviço - Contingência"
        '
        'mnu_NFE_ConsultaStatusServicoContingencia_Scan
        '
        Me.mnu_NFE_ConsultaStatusServicoContingencia_Scan.Name = "mnu_NFE_ConsultaStatusServicoContingencia_Scan"
        Me.mnu_NFE_ConsultaStatusServicoContingencia_Scan.Size = New System.Drawing.Size(137, 26)
        Me.mnu_NFE_ConsultaStatusServicoContingencia_Scan.Text = "SCAN"
        '
        'mnu_NFE_ConsultaStatusServicoContingencia_SVCAN
        '
        Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCAN.Name = "mnu_NFE_ConsultaStatusServicoContingencia_SVCAN"
        Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCAN.Size = New System.Drawing.Size(137, 26)
        Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCAN.Text = "SVC-AN"
        '
        'mnu_NFE_ConsultaStatusServicoContingencia_SVCRS
        '
        Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCRS.Name = "mnu_NFE_ConsultaStatusServicoContingencia_SVCRS"
        Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCRS.Size = New System.Drawing.Size(137, 26)
        Me.mnu_NFE_ConsultaStatusServicoContingencia_SVCRS.Text = "SVC-RS"
        '
        'mnu_NFE_Consulta_Relacao_Documentos_Destinados
        '
        Me.mnu_NFE_Consulta_Relacao_Documentos_Destinados.Name = "mnu_NFE_Consulta_Relacao_Documentos_Destinados"
        Me.mnu_NFE_Consulta_Relacao_Documentos_Destinados.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_Consulta_Relacao_Documentos_Destinados.Tag = "frm_NFe_Consulta_Documentos_Destinados"
        Me.mnu_NFE_Consulta_Relacao_Documentos_Destinados.Text = "Consulta Relação de Documentos Destinados"
        '
        'mnu_NFE_Disponibilizar_Arquivos_OnLine
        '
        Me.mnu_NFE_Disponibilizar_Arquivos_OnLine.Name = "mnu_NFE_Disponibilizar_Arquivos_OnLine"
        Me.mnu_NFE_Disponibilizar_Arquivos_OnLine.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_Disponibilizar_Arquivos_OnLine.Tag = "frm_NFe_Armazena_XML"
        Me.mnu_NFE_Disponibilizar_Arquivos_OnLine.Text = "Disponibilizar Arquivos NF-e OnLine"
        '
        'mnu_NFE_Gerenciamento
        '
        Me.mnu_NFE_Gerenciamento.Name = "mnu_NFE_Gerenciamento"
        Me.mnu_NFE_Gerenciamento.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_Gerenciamento.Tag = "frm_NFe_Gerenciamento"
        Me.mnu_NFE_Gerenciamento.Text = "Gerenciamento NF-e"
        '
        'mnu_NFE_Inutilizacao
        '
        Me.mnu_NFE_Inutilizacao.Name = "mnu_NFE_Inutilizacao"
        Me.mnu_NFE_Inutilizacao.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_Inutilizacao.Tag = "frm_Nfe_Inutilizacao"
        Me.mnu_NFE_Inutilizacao.Text = "Inutilização de NF-e"
        '
        'btnCteEventoPrestacaoServicoDesacordo
        '
        Me.btnCteEventoPrestacaoServicoDesacordo.Name = "btnCteEventoPrestacaoServicoDesacordo"
        Me.btnCteEventoPrestacaoServicoDesacordo.Size = New System.Drawing.Size(412, 26)
        Me.btnCteEventoPrestacaoServicoDesacordo.Tag = "FrmCteEventoPrestacaoServicoDesacordo"
        Me.btnCteEventoPrestacaoServicoDesacordo.Text = "CT-e Evento de Prestação do Serviço em Desacordo"
        '
        'mnu_NFE_Importar_XML_NFe
        '
        Me.mnu_NFE_Importar_XML_NFe.Name = "mnu_NFE_Importar_XML_NFe"
        Me.mnu_NFE_Importar_XML_NFe.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_Importar_XML_NFe.Tag = "frm_Importar_NFe"
        Me.mnu_NFE_Importar_XML_NFe.Text = "Importar XML NF-e"
        '
        'mnu_NFe_Importar_Xml_NFCom
        '
        Me.mnu_NFe_Importar_Xml_NFCom.Name = "mnu_NFe_Importar_Xml_NFCom"
        Me.mnu_NFe_Importar_Xml_NFCom.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFe_Importar_Xml_NFCom.Text = "Importar XML NFCom"
        '
        'mnu_NFE_Manifestacao_Destinatario
        '
        Me.mnu_NFE_Manifestacao_Destinatario.Name = "mnu_NFE_Manifestacao_Destinatario"
        Me.mnu_NFE_Manifestacao_Destinatario.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_Manifestacao_Destinatario.Tag = "frm_NFE_Manifesto_Destinatario"
        Me.mnu_NFE_Manifestacao_Destinatario.Text = "Manifestação do Destinatário NF-e"
        '
        'mnu_NFE_Motivos_Cancelamento
        '
        Me.mnu_NFE_Motivos_Cancelamento.Name = "mnu_NFE_Motivos_Cancelamento"
        Me.mnu_NFE_Motivos_Cancelamento.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_Motivos_Cancelamento.Tag = "frm_NFe_Motivos_Cancelamento"
        Me.mnu_NFE_Motivos_Cancelamento.Text = "Motivos de Cancelamento"
        '
        'mnu_NFE_SelecionarCertificado
        '
        Me.mnu_NFE_SelecionarCertificado.Name = "mnu_NFE_SelecionarCertificado"
        Me.mnu_NFE_SelecionarCertificado.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_SelecionarCertificado.Tag = ""
        Me.mnu_NFE_SelecionarCertificado.Text = "Selecionar Certificado"
        '
        'mnu_NFE_WebServices
        '
        Me.mnu_NFE_WebServices.Name = "mnu_NFE_WebServices"
        Me.mnu_NFE_WebServices.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFE_WebServices.Tag = "frm_NFe_WebServices"
        Me.mnu_NFE_WebServices.Text = "WebServices"
        '
        'EventosReformaTributáriaToolStripMenuItem
        '
        Me.EventosReformaTributáriaToolStripMenuItem.Name = "EventosReformaTributáriaToolStripMenuItem"
        Me.EventosReformaTributáriaToolStripMenuItem.Size = New System.Drawing.Size(412, 26)
        Me.EventosReformaTributáriaToolStripMenuItem.Text = "Eventos Reforma Tributária"
        '
        'ToolStripMenuItem36
        '
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.ToolStripMenuItem36.Size = New System.Drawing.Size(409, 6)
        '
        'mnu_NFe_Configuracao
        '
        Me.mnu_NFe_Configuracao.Name = "mnu_NFe_Configuracao"
        Me.mnu_NFe_Configuracao.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFe_Configuracao.Tag = "frm_NFe_Configuracoes"
        Me.mnu_NFe_Configuracao.Text = "Configurações"
        '
        'ToolStripMenuItem35
        '
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(409, 6)
        '
        'mnu_NFe_Relatorios
        '
        Me.mnu_NFe_Relatorios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_NFe_Relatorios_Inutilizadas, Me.mnu_NFe_Relatorios_Status, Me.mnu_Carta_Correcao})
        Me.mnu_NFe_Relatorios.Name = "mnu_NFe_Relatorios"
        Me.mnu_NFe_Relatorios.Size = New System.Drawing.Size(412, 26)
        Me.mnu_NFe_Relatorios.Text = "Relatórios"
        '
        'mnu_NFe_Relatorios_Inutilizadas
        '
        Me.mnu_NFe_Relatorios_Inutilizadas.Name = "mnu_NFe_Relatorios_Inutilizadas"
        Me.mnu_NFe_Relatorios_Inutilizadas.Size = New System.Drawing.Size(208, 26)
        Me.mnu_NFe_Relatorios_Inutilizadas.Tag = "frm_Rel_NFe_Inutilizadas"
        Me.mnu_NFe_Relatorios_Inutilizadas.Text = "Inutilizadas"
        '
        'mnu_NFe_Relatorios_Status
        '
        Me.mnu_NFe_Relatorios_Status.Name = "mnu_NFe_Relatorios_Status"
        Me.mnu_NFe_Relatorios_Status.Size = New System.Drawing.Size(208, 26)
        Me.mnu_NFe_Relatorios_Status.Tag = "frm_Rel_NFe_Status"
        Me.mnu_NFe_Relatorios_Status.Text = "Status"
        '
        'mnu_Carta_Correcao
        '
        Me.mnu_Carta_Correcao.Name = "mnu_Carta_Correcao"
        Me.mnu_Carta_Correcao.Size = New System.Drawing.Size(208, 26)
        Me.mnu_Carta_Correcao.Tag = "frm_Rel_Carta_Correcao"
        Me.mnu_Carta_Correcao.Text = "Cartas de Correção"
        '
        'mnu_NFSe
        '
        Me.mnu_NFSe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_NFSe_WebServices, Me.mnu_NFSe_SelecionarCertificado, Me.ToolStripMenuItem38, Me.mnu_NFSe_Configuracao, Me.ToolStripMenuItem37})
        Me.mnu_NFSe.Name = "mnu_NFSe"
        Me.mnu_NFSe.Size = New System.Drawing.Size(58, 21)
        Me.mnu_NFSe.Tag = "frm_Notas_Faturamento|frm_Notas_Faturamento_NFSe"
        Me.mnu_NFSe.Text = "NFS-e"
        '
        'mnu_NFSe_WebServices
        '
        Me.mnu_NFSe_WebServices.Name = "mnu_NFSe_WebServices"
        Me.mnu_NFSe_WebServices.Size = New System.Drawing.Size(219, 26)
        Me.mnu_NFSe_WebServices.Tag = "frm_NFSe_WebServices"
        Me.mnu_NFSe_WebServices.Text = "WebServices"
        '
        'mnu_NFSe_SelecionarCertificado
        '
        Me.mnu_NFSe_SelecionarCertificado.Name = "mnu_NFSe_SelecionarCertificado"
        Me.mnu_NFSe_SelecionarCertificado.Size = New System.Drawing.Size(219, 26)
        Me.mnu_NFSe_SelecionarCertificado.Text = "Selecionar Certificado"
        '
        'ToolStripMenuItem38
        '
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        Me.ToolStripMenuItem38.Size = New System.Drawing.Size(216, 6)
        '
        'mnu_NFSe_Configuracao
        '
        Me.mnu_NFSe_Configuracao.Name = "mnu_NFSe_Configuracao"
        Me.mnu_NFSe_Configuracao.Size = New System.Drawing.Size(219, 26)
        Me.mnu_NFSe_Configuracao.Tag = "frm_NFSe_Configuracoes"
        Me.mnu_NFSe_Configuracao.Text = "Configurações"
        '
        'ToolStripMenuItem37
        '
        Me.ToolStripMenuItem37.Name = "ToolStripMenuItem37"
        Me.ToolStripMenuItem37.Size = New System.Drawing.Size(216, 6)
        '
        'mnu_Administracao
        '
        Me.mnu_Administracao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Administracao_AgendaDeCompromissos, Me.mnu_Administracao_AgendaTelefonica, Me.mnu_Administracao_Cadastros, Me.mnu_Administracao_ConsultaBancoDeDados, Me.mnu_Administracao_Email, Me.mnu_Administracao_Backup, Me.mnu_Administracao_Programas, Me.mnu_Administracao_Script, Me.mnu_Administracao_Mensagens_Mobile, Me.mnu_Administracao_Duplicar_Registros_Empresa, Me.mnuCentralCertificado, Me.ToolStripMenuItem32, Me.mnu_Administracao_ConfiguracoesPadrao, Me.mnu_Administracao_Configuracoes_Contrato_Venda, Me.ToolStripMenuItem31, Me.mnu_Administracao_Calculadora, Me.mnu_Administracao_Alterar_Senha_Usuario, Me.tsmInformarSenhaInternetProxy, Me.mnu_Administracao_SeparadorScriptsAtualizacao, Me.mnu_Administracao_ScriptsAtualizacao})
        Me.mnu_Administracao.Name = "mnu_Administracao"
        Me.mnu_Administracao.Size = New System.Drawing.Size(107, 21)
        Me.mnu_Administracao.Text = "&Administração"
        '
        'mnu_Administracao_AgendaDeCompromissos
        '
        Me.mnu_Administracao_AgendaDeCompromissos.Name = "mnu_Administracao_AgendaDeCompromissos"
        Me.mnu_Administracao_AgendaDeCompromissos.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_AgendaDeCompromissos.Tag = "frm_Agenda_Compromissos"
        Me.mnu_Administracao_AgendaDeCompromissos.Text = "Agenda de Compromissos"
        '
        'mnu_Administracao_AgendaTelefonica
        '
        Me.mnu_Administracao_AgendaTelefonica.Name = "mnu_Administracao_AgendaTelefonica"
        Me.mnu_Administracao_AgendaTelefonica.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_AgendaTelefonica.Tag = "frm_Agenda_Telefonica"
        Me.mnu_Administracao_AgendaTelefonica.Text = "Agenda Telefônica"
        '
        'mnu_Administracao_Cadastros
        '
        Me.mnu_Administracao_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Administracao_Cadastros_Cidades, Me.mnu_Administracao_Cadastros_Estados, Me.mnu_Administracao_Cadastros_Paises})
        Me.mnu_Administracao_Cadastros.Name = "mnu_Administracao_Cadastros"
        Me.mnu_Administracao_Cadastros.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Cadastros.Text = "Cadastros"
        '
        'mnu_Administracao_Cadastros_Cidades
        '
        Me.mnu_Administracao_Cadastros_Cidades.Name = "mnu_Administracao_Cadastros_Cidades"
        Me.mnu_Administracao_Cadastros_Cidades.Size = New System.Drawing.Size(138, 26)
        Me.mnu_Administracao_Cadastros_Cidades.Tag = "frm_Cidades"
        Me.mnu_Administracao_Cadastros_Cidades.Text = "Cidades"
        '
        'mnu_Administracao_Cadastros_Estados
        '
        Me.mnu_Administracao_Cadastros_Estados.Name = "mnu_Administracao_Cadastros_Estados"
        Me.mnu_Administracao_Cadastros_Estados.Size = New System.Drawing.Size(138, 26)
        Me.mnu_Administracao_Cadastros_Estados.Tag = "frm_Estados"
        Me.mnu_Administracao_Cadastros_Estados.Text = "Estados"
        '
        'mnu_Administracao_Cadastros_Paises
        '
        Me.mnu_Administracao_Cadastros_Paises.Name = "mnu_Administracao_Cadastros_Paises"
        Me.mnu_Administracao_Cadastros_Paises.Size = New System.Drawing.Size(138, 26)
        Me.mnu_Administracao_Cadastros_Paises.Tag = "frm_Pais"
        Me.mnu_Administracao_Cadastros_Paises.Text = "Países"
        '
        'mnu_Administracao_ConsultaBancoDeDados
        '
        Me.mnu_Administracao_ConsultaBancoDeDados.Name = "mnu_Administracao_ConsultaBancoDeDados"
        Me.mnu_Administracao_ConsultaBancoDeDados.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_ConsultaBancoDeDados.Tag = "frm_Consulta_SQL"
        Me.mnu_Administracao_ConsultaBancoDeDados.Text = "Consulta Banco de Dados"
        '
        'mnu_Administracao_Email
        '
        Me.mnu_Administracao_Email.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Administracao_Configuracao_Email, Me.mnu_Administracao_EmailEnviados, Me.mnu_Administracao_EnviarEmail})
        Me.mnu_Administracao_Email.Name = "mnu_Administracao_Email"
        Me.mnu_Administracao_Email.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Email.Text = "Email"
        '
        'mnu_Administracao_Configuracao_Email
        '
        Me.mnu_Administracao_Configuracao_Email.Name = "mnu_Administracao_Configuracao_Email"
        Me.mnu_Administracao_Configuracao_Email.Size = New System.Drawing.Size(206, 26)
        Me.mnu_Administracao_Configuracao_Email.Tag = "frm_Email_Configuracao"
        Me.mnu_Administracao_Configuracao_Email.Text = "Configuração Email"
        '
        'mnu_Administracao_EmailEnviados
        '
        Me.mnu_Administracao_EmailEnviados.Name = "mnu_Administracao_EmailEnviados"
        Me.mnu_Administracao_EmailEnviados.Size = New System.Drawing.Size(206, 26)
        Me.mnu_Administracao_EmailEnviados.Tag = "frm_Email_Enviado"
        Me.mnu_Administracao_EmailEnviados.Text = "Email Enviados"
        '
        'mnu_Administracao_EnviarEmail
        '
        Me.mnu_Administracao_EnviarEmail.Name = "mnu_Administracao_EnviarEmail"
        Me.mnu_Administracao_EnviarEmail.Size = New System.Drawing.Size(206, 26)
        Me.mnu_Administracao_EnviarEmail.Tag = "frm_Email"
        Me.mnu_Administracao_EnviarEmail.Text = "Enviar Email"
        '
        'mnu_Administracao_Backup
        '
        Me.mnu_Administracao_Backup.Name = "mnu_Administracao_Backup"
        Me.mnu_Administracao_Backup.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Backup.Tag = "frm_Backup"
        Me.mnu_Administracao_Backup.Text = "Gerar / Restaurar Backup"
        '
        'mnu_Administracao_Programas
        '
        Me.mnu_Administracao_Programas.Name = "mnu_Administracao_Programas"
        Me.mnu_Administracao_Programas.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Programas.Tag = "frm_Formularios"
        Me.mnu_Administracao_Programas.Text = "Programas"
        '
        'mnu_Administracao_Script
        '
        Me.mnu_Administracao_Script.Name = "mnu_Administracao_Script"
        Me.mnu_Administracao_Script.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Script.Tag = "frm_ScriptSQL"
        Me.mnu_Administracao_Script.Text = "Script de Atualização"
        '
        'mnu_Administracao_Mensagens_Mobile
        '
        Me.mnu_Administracao_Mensagens_Mobile.Name = "mnu_Administracao_Mensagens_Mobile"
        Me.mnu_Administracao_Mensagens_Mobile.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Mensagens_Mobile.Tag = "frm_Mensagem_Mobile"
        Me.mnu_Administracao_Mensagens_Mobile.Text = "Mensagens Mobile"
        '
        'mnu_Administracao_Duplicar_Registros_Empresa
        '
        Me.mnu_Administracao_Duplicar_Registros_Empresa.Name = "mnu_Administracao_Duplicar_Registros_Empresa"
        Me.mnu_Administracao_Duplicar_Registros_Empresa.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Duplicar_Registros_Empresa.Tag = "frmDuplicarRegistroEmpresa"
        Me.mnu_Administracao_Duplicar_Registros_Empresa.Text = "Duplicar Registros por Empresa"
        '
        'mnuCentralCertificado
        '
        Me.mnuCentralCertificado.Name = "mnuCentralCertificado"
        Me.mnuCentralCertificado.Size = New System.Drawing.Size(306, 26)
        Me.mnuCentralCertificado.Text = "Central de Certificados (...)"
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(303, 6)
        '
        'mnu_Administracao_ConfiguracoesPadrao
        '
        Me.mnu_Administracao_ConfiguracoesPadrao.Name = "mnu_Administracao_ConfiguracoesPadrao"
        Me.mnu_Administracao_ConfiguracoesPadrao.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_ConfiguracoesPadrao.Tag = "frm_Configuracao_Padrao_Sistema"
        Me.mnu_Administracao_ConfiguracoesPadrao.Text = "Configurações - Padrão do Sistema"
        '
        'mnu_Administracao_Configuracoes_Contrato_Venda
        '
        Me.mnu_Administracao_Configuracoes_Contrato_Venda.Name = "mnu_Administracao_Configuracoes_Contrato_Venda"
        Me.mnu_Administracao_Configuracoes_Contrato_Venda.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Configuracoes_Contrato_Venda.Tag = "frm_Contrato_Venda_Padrao"
        Me.mnu_Administracao_Configuracoes_Contrato_Venda.Text = "Configurações - Contrato de Venda"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(303, 6)
        '
        'mnu_Administracao_Calculadora
        '
        Me.mnu_Administracao_Calculadora.Name = "mnu_Administracao_Calculadora"
        Me.mnu_Administracao_Calculadora.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Calculadora.Text = "Calculadora"
        '
        'mnu_Administracao_Alterar_Senha_Usuario
        '
        Me.mnu_Administracao_Alterar_Senha_Usuario.Name = "mnu_Administracao_Alterar_Senha_Usuario"
        Me.mnu_Administracao_Alterar_Senha_Usuario.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_Alterar_Senha_Usuario.Text = "Alterar Senha - Usuário Atual"
        '
        'tsmInformarSenhaInternetProxy
        '
        Me.tsmInformarSenhaInternetProxy.Name = "tsmInformarSenhaInternetProxy"
        Me.tsmInformarSenhaInternetProxy.Size = New System.Drawing.Size(306, 26)
        Me.tsmInformarSenhaInternetProxy.Text = "Informar Senha Internet Proxy"
        '
        'mnu_Administracao_SeparadorScriptsAtualizacao
        '
        Me.mnu_Administracao_SeparadorScriptsAtualizacao.Name = "mnu_Administracao_SeparadorScriptsAtualizacao"
        Me.mnu_Administracao_SeparadorScriptsAtualizacao.Size = New System.Drawing.Size(303, 6)
        '
        'mnu_Administracao_ScriptsAtualizacao
        '
        Me.mnu_Administracao_ScriptsAtualizacao.Name = "mnu_Administracao_ScriptsAtualizacao"
        Me.mnu_Administracao_ScriptsAtualizacao.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Administracao_ScriptsAtualizacao.Tag = "frm_ScriptsAtualizacaoSistema"
        Me.mnu_Administracao_ScriptsAtualizacao.Text = "Scripts de Atualização do Sistema"
        '
        'mnu_Exportar
        '
        Me.mnu_Exportar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIntegracaoSyn, Me.mnu_Exportar_Integracao_Contabil, Me.mnu_Exportar_Integracao_Contabil_Mivorio_Direto, Me.mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo, Me.mnu_Arquivos_ExportarRPSNFSe, Me.mnu_Arquivos_Exportar_NF_Paulista, Me.mnu_Arquivos_Gerador_Arquivos_Livro_ISS, Me.mnu_Arquivos_ExportarFCI, Me.ExportarNFModelo2122ToolStripMenuItem, Me.mnu_Arquivos_Gerador_Arquivos, Me.mnu_Arquivos_SPED_Fiscal, Me.mnu_Arquivos_Exportar_Inventario, Me.mnu_Arquivos_Sintegra, Me.menuArquivosSIGA, Me.ToolStripMenuTransmitirReceituarios, Me.ToolStripMenuMovimentacaoDeAgrotoxico, Me.FiscoReduçãoZToolStripMenuItem, Me.ToolStripMenuItem13, Me.mnu_Arquivos_Importar_SPEDFiscal, Me.mnu_Arquivos_Importar_Cotepe, Me.mnu_Arquivos_Importar_IE_SIntegra, Me.mnu_Arquivos_Importar_IBPT, Me.mnu_Arquivos_Importar_Dados, Me.mnu_Importacao_Financeira, Me.mnu_Importar_NFCe_CFe, Me.ImportarRetornoRPSNFSeToolStripMenuItem, Me.IntegracaoAGCOToolStripMenuItem, Me.ConferênciaLançamentosAGCOToolStripMenuItem})
        Me.mnu_Exportar.Name = "mnu_Exportar"
        Me.mnu_Exportar.Size = New System.Drawing.Size(75, 21)
        Me.mnu_Exportar.Text = "Arquivos"
        '
        'mnuIntegracaoSyn
        '
        Me.mnuIntegracaoSyn.Name = "mnuIntegracaoSyn"
        Me.mnuIntegracaoSyn.Size = New System.Drawing.Size(509, 26)
        Me.mnuIntegracaoSyn.Text = "Integração Fiscal/Contábil - SYN"
        '
        'mnu_Exportar_Integracao_Contabil
        '
        Me.mnu_Exportar_Integracao_Contabil.Name = "mnu_Exportar_Integracao_Contabil"
        Me.mnu_Exportar_Integracao_Contabil.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Exportar_Integracao_Contabil.Tag = "frm_Exportar_Contabilidade"
        Me.mnu_Exportar_Integracao_Contabil.Text = "Integração Contábil - Mivorio Tributário - Arquivos"
        '
        'mnu_Exportar_Integracao_Contabil_Mivorio_Direto
        '
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Direto.Name = "mnu_Exportar_Integracao_Contabil_Mivorio_Direto"
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Direto.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Direto.Tag = "frm_Integracao_Mivorio_Tributario"
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Direto.Text = "Integração Contábil - Mivorio Tributário  - Conexão Banco de Dados"
        '
        'mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo
        '
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo.Name = "mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo"
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo.Tag = "frm_Exportar_Contabilidade_Layout_Fixo"
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo.Text = "Integração Contábil - Mivorio Tributário  - Layout Fixo"
        '
        'mnu_Arquivos_ExportarRPSNFSe
        '
        Me.mnu_Arquivos_ExportarRPSNFSe.Name = "mnu_Arquivos_ExportarRPSNFSe"
        Me.mnu_Arquivos_ExportarRPSNFSe.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_ExportarRPSNFSe.Tag = "frm_Exportar_RPS"
        Me.mnu_Arquivos_ExportarRPSNFSe.Text = "Exportar RPS NFS-e"
        '
        'mnu_Arquivos_Exportar_NF_Paulista
        '
        Me.mnu_Arquivos_Exportar_NF_Paulista.Name = "mnu_Arquivos_Exportar_NF_Paulista"
        Me.mnu_Arquivos_Exportar_NF_Paulista.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Exportar_NF_Paulista.Tag = "frm_Exportar_Nota_Paulista"
        Me.mnu_Arquivos_Exportar_NF_Paulista.Text = "Exportar Nota Fiscal Paulista"
        '
        'mnu_Arquivos_Gerador_Arquivos_Livro_ISS
        '
        Me.mnu_Arquivos_Gerador_Arquivos_Livro_ISS.Name = "mnu_Arquivos_Gerador_Arquivos_Livro_ISS"
        Me.mnu_Arquivos_Gerador_Arquivos_Livro_ISS.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Gerador_Arquivos_Livro_ISS.Tag = "frm_Exportar_Arquivo_Livro_ISS_Eletronico"
        Me.mnu_Arquivos_Gerador_Arquivos_Livro_ISS.Text = "Exportar Livro Eletrônico ISS"
        '
        'mnu_Arquivos_ExportarFCI
        '
        Me.mnu_Arquivos_ExportarFCI.Name = "mnu_Arquivos_ExportarFCI"
        Me.mnu_Arquivos_ExportarFCI.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_ExportarFCI.Tag = "frm_Exportar_FCI"
        Me.mnu_Arquivos_ExportarFCI.Text = "Exportar FCI - Ficha de Conteúdo de Importação"
        '
        'ExportarNFModelo2122ToolStripMenuItem
        '
        Me.ExportarNFModelo2122ToolStripMenuItem.Name = "ExportarNFModelo2122ToolStripMenuItem"
        Me.ExportarNFModelo2122ToolStripMenuItem.Size = New System.Drawing.Size(509, 26)
        Me.ExportarNFModelo2122ToolStripMenuItem.Tag = "frm_Exportar_Modelo"
        Me.ExportarNFModelo2122ToolStripMenuItem.Text = "Exportar NF Modelo 21/22"
        '
        'mnu_Arquivos_Gerador_Arquivos
        '
        Me.mnu_Arquivos_Gerador_Arquivos.Name = "mnu_Arquivos_Gerador_Arquivos"
        Me.mnu_Arquivos_Gerador_Arquivos.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Gerador_Arquivos.Tag = "frm_Exportar_Outros"
        Me.mnu_Arquivos_Gerador_Arquivos.Text = "Gerador de Arquivos"
        '
        'mnu_Arquivos_SPED_Fiscal
        '
        Me.mnu_Arquivos_SPED_Fiscal.Name = "mnu_Arquivos_SPED_Fiscal"
        Me.mnu_Arquivos_SPED_Fiscal.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_SPED_Fiscal.Tag = "frm_Exportar_SPED_Fiscal"
        Me.mnu_Arquivos_SPED_Fiscal.Text = "SPED Fiscal"
        '
        'mnu_Arquivos_Exportar_Inventario
        '
        Me.mnu_Arquivos_Exportar_Inventario.Name = "mnu_Arquivos_Exportar_Inventario"
        Me.mnu_Arquivos_Exportar_Inventario.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Exportar_Inventario.Tag = "frm_Exportar_Inventario"
        Me.mnu_Arquivos_Exportar_Inventario.Text = "Exportar Inventário"
        '
        'mnu_Arquivos_Sintegra
        '
        Me.mnu_Arquivos_Sintegra.Name = "mnu_Arquivos_Sintegra"
        Me.mnu_Arquivos_Sintegra.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Sintegra.Tag = "frm_Exportar_Sintegra"
        Me.mnu_Arquivos_Sintegra.Text = "Sintegra"
        '
        'menuArquivosSIGA
        '
        Me.menuArquivosSIGA.Name = "menuArquivosSIGA"
        Me.menuArquivosSIGA.Size = New System.Drawing.Size(509, 26)
        Me.menuArquivosSIGA.Tag = "frmExportarSIGA"
        Me.menuArquivosSIGA.Text = "SIGA"
        Me.menuArquivosSIGA.Visible = False
        '
        'ToolStripMenuTransmitirReceituarios
        '
        Me.ToolStripMenuTransmitirReceituarios.Name = "ToolStripMenuTransmitirReceituarios"
        Me.ToolStripMenuTransmitirReceituarios.Size = New System.Drawing.Size(509, 26)
        Me.ToolStripMenuTransmitirReceituarios.Tag = "FrmTransmitirReceituarios"
        Me.ToolStripMenuTransmitirReceituarios.Text = "Transmitir Receituários"
        '
        'ToolStripMenuMovimentacaoDeAgrotoxico
        '
        Me.ToolStripMenuMovimentacaoDeAgrotoxico.Name = "ToolStripMenuMovimentacaoDeAgrotoxico"
        Me.ToolStripMenuMovimentacaoDeAgrotoxico.Size = New System.Drawing.Size(509, 26)
        Me.ToolStripMenuMovimentacaoDeAgrotoxico.Tag = "FrmTransmitirMovimentacoesAgrotoxicos"
        Me.ToolStripMenuMovimentacaoDeAgrotoxico.Text = "Transmitir Movimentação de Agrotóxico"
        '
        'FiscoReduçãoZToolStripMenuItem
        '
        Me.FiscoReduçãoZToolStripMenuItem.Name = "FiscoReduçãoZToolStripMenuItem"
        Me.FiscoReduçãoZToolStripMenuItem.Size = New System.Drawing.Size(509, 26)
        Me.FiscoReduçãoZToolStripMenuItem.Text = "Fisco Redução Z"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(506, 6)
        '
        'mnu_Arquivos_Importar_SPEDFiscal
        '
        Me.mnu_Arquivos_Importar_SPEDFiscal.Name = "mnu_Arquivos_Importar_SPEDFiscal"
        Me.mnu_Arquivos_Importar_SPEDFiscal.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Importar_SPEDFiscal.Tag = "frm_Importar_SPED"
        Me.mnu_Arquivos_Importar_SPEDFiscal.Text = "Importar - SPED Fiscal"
        '
        'mnu_Arquivos_Importar_Cotepe
        '
        Me.mnu_Arquivos_Importar_Cotepe.Name = "mnu_Arquivos_Importar_Cotepe"
        Me.mnu_Arquivos_Importar_Cotepe.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Importar_Cotepe.Tag = "frm_Importar_Arquivo_MFD_PDV_Cotepe"
        Me.mnu_Arquivos_Importar_Cotepe.Text = "Importar - Cotepe 17/04"
        '
        'mnu_Arquivos_Importar_IE_SIntegra
        '
        Me.mnu_Arquivos_Importar_IE_SIntegra.Name = "mnu_Arquivos_Importar_IE_SIntegra"
        Me.mnu_Arquivos_Importar_IE_SIntegra.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Importar_IE_SIntegra.Tag = "frm_Importar_IE_SINTEGRA"
        Me.mnu_Arquivos_Importar_IE_SIntegra.Text = "Importar - Inscrição Estadual - Sintegra"
        '
        'mnu_Arquivos_Importar_IBPT
        '
        Me.mnu_Arquivos_Importar_IBPT.Name = "mnu_Arquivos_Importar_IBPT"
        Me.mnu_Arquivos_Importar_IBPT.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Importar_IBPT.Tag = "frm_Importar_IBPT"
        Me.mnu_Arquivos_Importar_IBPT.Text = "Importar - IBPT"
        '
        'mnu_Arquivos_Importar_Dados
        '
        Me.mnu_Arquivos_Importar_Dados.Name = "mnu_Arquivos_Importar_Dados"
        Me.mnu_Arquivos_Importar_Dados.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Arquivos_Importar_Dados.Tag = "frm_Importar_Dados"
        Me.mnu_Arquivos_Importar_Dados.Text = "Importação de Dados"
        '
        'mnu_Importacao_Financeira
        '
        Me.mnu_Importacao_Financeira.Name = "mnu_Importacao_Financeira"
        Me.mnu_Importacao_Financeira.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Importacao_Financeira.Tag = "frm_Importacao_Financeira"
        Me.mnu_Importacao_Financeira.Text = "Importação Financeira para Baixas"
        '
        'mnu_Importar_NFCe_CFe
        '
        Me.mnu_Importar_NFCe_CFe.Name = "mnu_Importar_NFCe_CFe"
        Me.mnu_Importar_NFCe_CFe.Size = New System.Drawing.Size(509, 26)
        Me.mnu_Importar_NFCe_CFe.Tag = "frm_Importar_NFCeSAT"
        Me.mnu_Importar_NFCe_CFe.Text = "Importar - NFC-e / CF-e"
        '
        'ImportarRetornoRPSNFSeToolStripMenuItem
        '
        Me.ImportarRetornoRPSNFSeToolStripMenuItem.Name = "ImportarRetornoRPSNFSeToolStripMenuItem"
        Me.ImportarRetornoRPSNFSeToolStripMenuItem.Size = New System.Drawing.Size(509, 26)
        Me.ImportarRetornoRPSNFSeToolStripMenuItem.Tag = "frmImportarRetornoRpsNFSe"
        Me.ImportarRetornoRPSNFSeToolStripMenuItem.Text = "Importar - Retorno RPS NFS-e"
        '
        'IntegracaoAGCOToolStripMenuItem
        '
        Me.IntegracaoAGCOToolStripMenuItem.Name = "IntegracaoAGCOToolStripMenuItem"
        Me.IntegracaoAGCOToolStripMenuItem.Size = New System.Drawing.Size(509, 26)
        Me.IntegracaoAGCOToolStripMenuItem.Text = "Integração AGCO"
        '
        'ConferênciaLançamentosAGCOToolStripMenuItem
        '
        Me.ConferênciaLançamentosAGCOToolStripMenuItem.Name = "ConferênciaLançamentosAGCOToolStripMenuItem"
        Me.ConferênciaLançamentosAGCOToolStripMenuItem.Size = New System.Drawing.Size(509, 26)
        Me.ConferênciaLançamentosAGCOToolStripMenuItem.Text = "Conferência Lançamentos AGCO"
        '
        'mnu_Janela
        '
        Me.mnu_Janela.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Janela_Fiscal, Me.mnu_Janela_Contabil, Me.ToolStripMenuItem2, Me.mnu_Janela_CTE, Me.mnu_Janela_Cereais, Me.mnu_Janela_PDV, Me.mnu_Janela_CRM, Me.ToolStripSeparator1, Me.mnu_Janela_LadoHorizontal, Me.mnu_Janela_LadoVertical, Me.mnu_Janela_Cascata, Me.mnu_Janelas_FecharTodasAsJanelas, Me.ToolStripMenuItem18})
        Me.mnu_Janela.Name = "mnu_Janela"
        Me.mnu_Janela.Size = New System.Drawing.Size(65, 21)
        Me.mnu_Janela.Text = "Janelas"
        '
        'mnu_Janela_Fiscal
        '
        Me.mnu_Janela_Fiscal.Name = "mnu_Janela_Fiscal"
        Me.mnu_Janela_Fiscal.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_Fiscal.Text = "Fiscal"
        '
        'mnu_Janela_Contabil
        '
        Me.mnu_Janela_Contabil.Name = "mnu_Janela_Contabil"
        Me.mnu_Janela_Contabil.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_Contabil.Text = "Contábil"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(233, 6)
        '
        'mnu_Janela_CTE
        '
        Me.mnu_Janela_CTE.Name = "mnu_Janela_CTE"
        Me.mnu_Janela_CTE.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_CTE.Text = "CT-e"
        '
        'mnu_Janela_Cereais
        '
        Me.mnu_Janela_Cereais.Name = "mnu_Janela_Cereais"
        Me.mnu_Janela_Cereais.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_Cereais.Text = "Cereais"
        '
        'mnu_Janela_PDV
        '
        Me.mnu_Janela_PDV.Name = "mnu_Janela_PDV"
        Me.mnu_Janela_PDV.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_PDV.Text = "Frente de Caixa - PDV"
        '
        'mnu_Janela_CRM
        '
        Me.mnu_Janela_CRM.Name = "mnu_Janela_CRM"
        Me.mnu_Janela_CRM.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_CRM.Text = "CRM"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(233, 6)
        '
        'mnu_Janela_LadoHorizontal
        '
        Me.mnu_Janela_LadoHorizontal.Name = "mnu_Janela_LadoHorizontal"
        Me.mnu_Janela_LadoHorizontal.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_LadoHorizontal.Text = "Lado a Lado Horizontal"
        '
        'mnu_Janela_LadoVertical
        '
        Me.mnu_Janela_LadoVertical.Name = "mnu_Janela_LadoVertical"
        Me.mnu_Janela_LadoVertical.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_LadoVertical.Text = "Lado a Lado Vertical"
        '
        'mnu_Janela_Cascata
        '
        Me.mnu_Janela_Cascata.Name = "mnu_Janela_Cascata"
        Me.mnu_Janela_Cascata.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janela_Cascata.Text = "Cascata"
        '
        'mnu_Janelas_FecharTodasAsJanelas
        '
        Me.mnu_Janelas_FecharTodasAsJanelas.Name = "mnu_Janelas_FecharTodasAsJanelas"
        Me.mnu_Janelas_FecharTodasAsJanelas.Size = New System.Drawing.Size(236, 26)
        Me.mnu_Janelas_FecharTodasAsJanelas.Text = "Fechar Todas as Janelas"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(233, 6)
        '
        'mnu_Ajuda
        '
        Me.mnu_Ajuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Ajuda_SuporteOnLine, Me.mnu_Ajuda_Suporte, Me.mnu_Ajuda_Ajuda, Me.mnu_Ajuda_Novidades, Me.mnu_Ajuda_Homologacoes, Me.mnu_Ajuda_Versao_Atual, Me.mnu_Ajuda_Sobre, Me.ToolStripMenuItem19, Me.mnu_Ajuda_Blog_Mivorio, Me.mnu_Ajuda_Mivorio_EDoc, Me.ToolStripMenuItem9, Me.HELPToolStripMenuItem, Me.MAPASToolStripMenuItem, Me.mnu_Ajuda_Notas_Tecnicas})
        Me.mnu_Ajuda.Name = "mnu_Ajuda"
        Me.mnu_Ajuda.Size = New System.Drawing.Size(57, 21)
        Me.mnu_Ajuda.Text = "&Ajuda"
        '
        'mnu_Ajuda_SuporteOnLine
        '
        Me.mnu_Ajuda_SuporteOnLine.Name = "mnu_Ajuda_SuporteOnLine"
        Me.mnu_Ajuda_SuporteOnLine.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_SuporteOnLine.Text = "Suporte Online"
        '
        'mnu_Ajuda_Suporte
        '
        Me.mnu_Ajuda_Suporte.Name = "mnu_Ajuda_Suporte"
        Me.mnu_Ajuda_Suporte.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Suporte.Text = "Suporte Remoto"
        '
        'mnu_Ajuda_Ajuda
        '
        Me.mnu_Ajuda_Ajuda.Name = "mnu_Ajuda_Ajuda"
        Me.mnu_Ajuda_Ajuda.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Ajuda.Text = "Ajuda do Sistema"
        '
        'mnu_Ajuda_Novidades
        '
        Me.mnu_Ajuda_Novidades.Name = "mnu_Ajuda_Novidades"
        Me.mnu_Ajuda_Novidades.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Novidades.Text = "O Que Há de Novo?"
        '
        'mnu_Ajuda_Homologacoes
        '
        Me.mnu_Ajuda_Homologacoes.Name = "mnu_Ajuda_Homologacoes"
        Me.mnu_Ajuda_Homologacoes.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Homologacoes.Text = "Homologações"
        '
        'mnu_Ajuda_Versao_Atual
        '
        Me.mnu_Ajuda_Versao_Atual.Name = "mnu_Ajuda_Versao_Atual"
        Me.mnu_Ajuda_Versao_Atual.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Versao_Atual.Text = "Versão Atual"
        '
        'mnu_Ajuda_Sobre
        '
        Me.mnu_Ajuda_Sobre.Name = "mnu_Ajuda_Sobre"
        Me.mnu_Ajuda_Sobre.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Sobre.Text = "Sobre o Mivorio Empresarial"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(261, 6)
        '
        'mnu_Ajuda_Blog_Mivorio
        '
        Me.mnu_Ajuda_Blog_Mivorio.Name = "mnu_Ajuda_Blog_Mivorio"
        Me.mnu_Ajuda_Blog_Mivorio.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Blog_Mivorio.Text = "Blog do Mivorio"
        '
        'mnu_Ajuda_Mivorio_EDoc
        '
        Me.mnu_Ajuda_Mivorio_EDoc.Name = "mnu_Ajuda_Mivorio_EDoc"
        Me.mnu_Ajuda_Mivorio_EDoc.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Mivorio_EDoc.Text = "Mivorio e-Doc"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(261, 6)
        '
        'HELPToolStripMenuItem
        '
        Me.HELPToolStripMenuItem.Name = "HELPToolStripMenuItem"
        Me.HELPToolStripMenuItem.Size = New System.Drawing.Size(264, 26)
        Me.HELPToolStripMenuItem.Text = "HELP"
        Me.HELPToolStripMenuItem.Visible = False
        '
        'MAPASToolStripMenuItem
        '
        Me.MAPASToolStripMenuItem.Name = "MAPASToolStripMenuItem"
        Me.MAPASToolStripMenuItem.Size = New System.Drawing.Size(264, 26)
        Me.MAPASToolStripMenuItem.Tag = "frm_Mapas"
        Me.MAPASToolStripMenuItem.Text = "MAPAS"
        Me.MAPASToolStripMenuItem.Visible = False
        '
        'mnu_Ajuda_Notas_Tecnicas
        '
        Me.mnu_Ajuda_Notas_Tecnicas.Name = "mnu_Ajuda_Notas_Tecnicas"
        Me.mnu_Ajuda_Notas_Tecnicas.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Ajuda_Notas_Tecnicas.Tag = "frm_Notas_Tecnicas"
        Me.mnu_Ajuda_Notas_Tecnicas.Text = "Notas Técnicas"
        '
        'mnu_Opcao_Personalizada
        '
        Me.mnu_Opcao_Personalizada.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Opcao_Personalizada_Adicionar_Nova_Opcao})
        Me.mnu_Opcao_Personalizada.Name = "mnu_Opcao_Personalizada"
        Me.mnu_Opcao_Personalizada.Size = New System.Drawing.Size(159, 21)
        Me.mnu_Opcao_Personalizada.Text = "Opções Personalizadas"
        Me.mnu_Opcao_Personalizada.Visible = False
        '
        'mnu_Opcao_Personalizada_Adicionar_Nova_Opcao
        '
        Me.mnu_Opcao_Personalizada_Adicionar_Nova_Opcao.Name = "mnu_Opcao_Personalizada_Adicionar_Nova_Opcao"
        Me.mnu_Opcao_Personalizada_Adicionar_Nova_Opcao.Size = New System.Drawing.Size(225, 26)
        Me.mnu_Opcao_Personalizada_Adicionar_Nova_Opcao.Tag = "frm_Programas_Externos"
        Me.mnu_Opcao_Personalizada_Adicionar_Nova_Opcao.Text = "Adicionar Nova Opção"
        '
        'mnu_Financeiro3
        '
        Me.mnu_Financeiro3.Name = "mnu_Financeiro3"
        Me.mnu_Financeiro3.Size = New System.Drawing.Size(107, 21)
        Me.mnu_Financeiro3.Text = "Financeiro 3.0"
        Me.mnu_Financeiro3.Visible = False
        '
        'img_Menus
        '
        Me.img_Menus.ImageStream = CType(resources.GetObject("img_Menus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_Menus.TransparentColor = System.Drawing.Color.Transparent
        Me.img_Menus.Images.SetKeyName(0, "Novo.ico")
        Me.img_Menus.Images.SetKeyName(1, "Editar.ico")
        Me.img_Menus.Images.SetKeyName(2, "excluir.ICO")
        Me.img_Menus.Images.SetKeyName(3, "pesquisar.ico")
        Me.img_Menus.Images.SetKeyName(4, "imprimir.ico")
        Me.img_Menus.Images.SetKeyName(5, "salvar.ico")
        Me.img_Menus.Images.SetKeyName(6, "undo.ico")
        Me.img_Menus.Images.SetKeyName(7, "help.ico")
        Me.img_Menus.Images.SetKeyName(8, "infotabela.ico")
        Me.img_Menus.Images.SetKeyName(9, "exit.ico")
        Me.img_Menus.Images.SetKeyName(10, "telasobretela.ico")
        Me.img_Menus.Images.SetKeyName(11, "geraparcelas.ico")
        Me.img_Menus.Images.SetKeyName(12, "Clientes.ico")
        Me.img_Menus.Images.SetKeyName(13, "planodecontas.ico")
        Me.img_Menus.Images.SetKeyName(14, "contatos.ico")
        Me.img_Menus.Images.SetKeyName(15, "historicofinanceiro.ico")
        Me.img_Menus.Images.SetKeyName(16, "titulos.ico")
        Me.img_Menus.Images.SetKeyName(17, "orcamento.ico")
        Me.img_Menus.Images.SetKeyName(18, "nota.ico")
        Me.img_Menus.Images.SetKeyName(19, "pedidos.ico")
        Me.img_Menus.Images.SetKeyName(20, "executar.ico")
        Me.img_Menus.Images.SetKeyName(21, "Nota.ico")
        Me.img_Menus.Images.SetKeyName(22, "CancelaNF.ico")
        Me.img_Menus.Images.SetKeyName(23, "Limpar.ico")
        Me.img_Menus.Images.SetKeyName(24, "NFe.jpg")
        Me.img_Menus.Images.SetKeyName(25, "Avancar.ico")
        Me.img_Menus.Images.SetKeyName(26, "Voltar.ico")
        Me.img_Menus.Images.SetKeyName(27, "web.ico")
        Me.img_Menus.Images.SetKeyName(28, "Duplicata.ico")
        Me.img_Menus.Images.SetKeyName(29, "Permissoes.ico")
        Me.img_Menus.Images.SetKeyName(30, "nf-e.jpg")
        Me.img_Menus.Images.SetKeyName(31, "Copiar.ico")
        Me.img_Menus.Images.SetKeyName(32, "Mensagens.ico")
        Me.img_Menus.Images.SetKeyName(33, "Contabilizacao.ico")
        Me.img_Menus.Images.SetKeyName(34, "CT-e.gif")
        Me.img_Menus.Images.SetKeyName(35, "CTe.jpg")
        Me.img_Menus.Images.SetKeyName(36, "Importar.ico")
        Me.img_Menus.Images.SetKeyName(37, "Manutencao.ico")
        Me.img_Menus.Images.SetKeyName(38, "BaixaColetiva.ico")
        Me.img_Menus.Images.SetKeyName(39, "Cheques.ico")
        Me.img_Menus.Images.SetKeyName(40, "Boleto.ico")
        Me.img_Menus.Images.SetKeyName(41, "xml.JPG")
        Me.img_Menus.Images.SetKeyName(42, "XML.png")
        Me.img_Menus.Images.SetKeyName(43, "NFSe.png")
        Me.img_Menus.Images.SetKeyName(44, "brasil.gif")
        Me.img_Menus.Images.SetKeyName(45, "unibanco.gif")
        Me.img_Menus.Images.SetKeyName(46, "bradesco.gif")
        Me.img_Menus.Images.SetKeyName(47, "caixa.gif")
        Me.img_Menus.Images.SetKeyName(48, "nossa caixa.gif")
        Me.img_Menus.Images.SetKeyName(49, "real.gif")
        Me.img_Menus.Images.SetKeyName(50, "santander.gif")
        Me.img_Menus.Images.SetKeyName(51, "sudameris.gif")
        Me.img_Menus.Images.SetKeyName(52, "Mascara IE.ico")
        Me.img_Menus.Images.SetKeyName(53, "detalhamento.jpg")
        Me.img_Menus.Images.SetKeyName(54, "servicos.gif")
        Me.img_Menus.Images.SetKeyName(55, "nfs-e.gif")
        Me.img_Menus.Images.SetKeyName(56, "nfs-e.png")
        Me.img_Menus.Images.SetKeyName(57, "Boleto.gif")
        Me.img_Menus.Images.SetKeyName(58, "Todos.jpg")
        Me.img_Menus.Images.SetKeyName(59, "receituario.ico")
        Me.img_Menus.Images.SetKeyName(60, "Importar.ico")
        Me.img_Menus.Images.SetKeyName(61, "Visualizar.gif")
        Me.img_Menus.Images.SetKeyName(62, "Permissoes_Excluir.jpg")
        Me.img_Menus.Images.SetKeyName(63, "Permissoes_Acesso.jpg")
        Me.img_Menus.Images.SetKeyName(64, "Permissoes_Add.jpg")
        Me.img_Menus.Images.SetKeyName(65, "Permissoes_Alterar.jpg")
        Me.img_Menus.Images.SetKeyName(66, "Permissoes_Limpar.jpg")
        Me.img_Menus.Images.SetKeyName(67, "Permissoes_Todos.jpg")
        Me.img_Menus.Images.SetKeyName(68, "Permissoes_Search.jpg")
        Me.img_Menus.Images.SetKeyName(69, "Desdobramento.png")
        Me.img_Menus.Images.SetKeyName(70, "Ajuste.png")
        Me.img_Menus.Images.SetKeyName(71, "Import.gif")
        Me.img_Menus.Images.SetKeyName(72, "Recalcula_Estoque.bmp")
        Me.img_Menus.Images.SetKeyName(73, "Clientes.png")
        Me.img_Menus.Images.SetKeyName(74, "Compras.gif")
        Me.img_Menus.Images.SetKeyName(75, "Vendas.gif")
        Me.img_Menus.Images.SetKeyName(76, "Fornecedor.jpg")
        Me.img_Menus.Images.SetKeyName(77, "Empresas.gif")
        Me.img_Menus.Images.SetKeyName(78, "Abrir.ico")
        Me.img_Menus.Images.SetKeyName(79, "Autorizar.jpg")
        Me.img_Menus.Images.SetKeyName(80, "ExecuteSQL.png")
        Me.img_Menus.Images.SetKeyName(81, "Reprovar.gif")
        Me.img_Menus.Images.SetKeyName(82, "SRF.gif")
        Me.img_Menus.Images.SetKeyName(83, "refresh.ico")
        Me.img_Menus.Images.SetKeyName(84, "Finalizar.ico")
        Me.img_Menus.Images.SetKeyName(85, "MivorioLogoAplicacao.ico")
        Me.img_Menus.Images.SetKeyName(86, "make-money.gif")
        Me.img_Menus.Images.SetKeyName(87, "Agenda.gif")
        Me.img_Menus.Images.SetKeyName(88, "Empresa2.gif")
        Me.img_Menus.Images.SetKeyName(89, "Fornecedores1.gif")
        Me.img_Menus.Images.SetKeyName(90, "Clientes3.gif")
        Me.img_Menus.Images.SetKeyName(91, "Compras.gif")
        Me.img_Menus.Images.SetKeyName(92, "cte.gif")
        Me.img_Menus.Images.SetKeyName(93, "CTE_2.jpg")
        Me.img_Menus.Images.SetKeyName(94, "Grafico.png")
        Me.img_Menus.Images.SetKeyName(95, "Vendas.gif")
        Me.img_Menus.Images.SetKeyName(96, "log.ico")
        Me.img_Menus.Images.SetKeyName(97, "ferramentas_grande.png")
        Me.img_Menus.Images.SetKeyName(98, "PreCalculo.gif")
        Me.img_Menus.Images.SetKeyName(99, "Adiantamento.gif")
        Me.img_Menus.Images.SetKeyName(100, "Configurar_Campos.jpg")
        Me.img_Menus.Images.SetKeyName(101, "Voltar.gif")
        Me.img_Menus.Images.SetKeyName(102, "Consultar_Estoque.gif")
        Me.img_Menus.Images.SetKeyName(103, "Serasa.gif")
        Me.img_Menus.Images.SetKeyName(104, "Primeiro.png")
        Me.img_Menus.Images.SetKeyName(105, "Anterior.png")
        Me.img_Menus.Images.SetKeyName(106, "Proximo.png")
        Me.img_Menus.Images.SetKeyName(107, "Ultimo.png")
        Me.img_Menus.Images.SetKeyName(108, "TreeView.png")
        Me.img_Menus.Images.SetKeyName(109, "Page_Go.png")
        Me.img_Menus.Images.SetKeyName(110, "Refresh.png")
        Me.img_Menus.Images.SetKeyName(111, "Zoom.gif")
        Me.img_Menus.Images.SetKeyName(112, "Save.gif")
        Me.img_Menus.Images.SetKeyName(113, "Configurar_Colunas_Grid.gif")
        Me.img_Menus.Images.SetKeyName(114, "Orcamento.jpg")
        Me.img_Menus.Images.SetKeyName(115, "Ordem Servico.png")
        Me.img_Menus.Images.SetKeyName(116, "pedidos.png")
        Me.img_Menus.Images.SetKeyName(117, "Email.gif")
        Me.img_Menus.Images.SetKeyName(118, "Keyboard.gif")
        Me.img_Menus.Images.SetKeyName(119, "Multiplos.jpg")
        Me.img_Menus.Images.SetKeyName(120, "Barras.jpg")
        Me.img_Menus.Images.SetKeyName(121, "grupo.ico")
        Me.img_Menus.Images.SetKeyName(122, "CC-e.png")
        Me.img_Menus.Images.SetKeyName(123, "Habilita_Campos.png")
        Me.img_Menus.Images.SetKeyName(124, "Ocultar.png")
        Me.img_Menus.Images.SetKeyName(125, "Metodo.gif")
    End Sub
End Class
