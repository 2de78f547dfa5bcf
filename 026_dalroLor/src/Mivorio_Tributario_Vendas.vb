' Builds one XML document describing an outgoing fiscal invoice entry, posts it to a SOAP web
' service, and then records the server's reply code on the local NFISCAL row. A company settings
' row from CADEMP carries boolean flags that decide which optional sections are emitted. Each
' section runs its own ADO query keyed by the entry code and streams rows through an XmlTextWriter
' into Xml_Entrada.xml in the application folder. That file is then closed, read back, parsed, and
' its root element is handed to the service proxy. Progress appears on the main form's status
' label, and any exception is sent to Trata_Erros together with whatever reply the service had
' returned.
Imports System.IO
Imports System.Xml
Imports ADODB

Partial Public Class Mivorio_Tributario

    ''' <summary>
    ''' Cd_Lancamento is the key for every query below. X_Exportacao_Unica only decides whether a
    ''' success message box is shown, so a caller exporting many entries in a row can pass False to
    ''' avoid one prompt per entry. Sections are always written in the same order: invoice,
    ''' referenced note, freight, entry header, CFOP, billing, items, PIS/COFINS, GNRE and taxes.
    ''' Each is a child of one root element.
    ''' </summary>
    Public Sub LctoFisSai_Outras_Notas_Saidas(ByVal Cd_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean)

        ' The writer is created before the Try so the Catch block can still close it. Creating it
        ' truncates any earlier Xml_Entrada.xml. The same path is opened again for reading after
        ' the document is finished, so both paths must stay identical.
        Dim MyXML = New System.Xml.XmlTextWriter(My.Application.Info.DirectoryPath + "\Xml_Entrada.xml", System.Text.Encoding.UTF8)
        ' Retorno stays empty until the service call returns, so an error logged by the Catch
        ' before that point shows an empty reply.
        Dim Retorno As String = ""
        ' Scratch buffer for the composite item key. The CFOP, item, PIS/COFINS and GNRE loops
        ' each rebuild it from scratch for every row before writing it.
        Dim Item_NF As String = ""
        ' Running number for the Item attribute, shared by the freight loop and the item loop. It
        ' is reset between them, so each of those sections numbers its elements from 1.
        Dim NumItemLcto As Long
        ' Each remaining counter numbers one repeated section, whatever its name says:
        ' NumItemCtbCprPag numbers CFOP rows, NumItemCtbCprFrt numbers PIS/COFINS rows,
        ' NumItemCtbCprGNre numbers GNRE rows and NumItemLcto_Produtos numbers tax rows.
        Dim NumItemCtbCprPag As Long
        Dim NumItemCtbCprGNre As Long
        Dim NumItemCtbCprFrt As Long
        Dim NumItemLcto_Produtos As Long

        Try
            Dim Xml As New System.Xml.XmlDocument
            ' Every counter starts at zero, so the first element of each section gets Item="1".
            NumItemLcto = 0
            NumItemCtbCprFrt = 0
            NumItemCtbCprGNre = 0
            NumItemCtbCprPag = 0
            NumItemLcto_Produtos = 0

            ' Recordset names do not match the tables they read. ConsultaItens reads referenced
            ' notes, Consulta_Outros_Itens reads freight, Consulta_GNRE reads invoice items,
            ' Consulta_Frete reads PIS/COFINS, ConsultaFcp reads GNRE and ConsultaICMS reads
            ' taxes. Check the query, not the variable name, before changing a section.
            Dim Consulta As New ADODB.Recordset
            Dim ConsultaItens As New ADODB.Recordset
            Dim Consulta_Outros_Itens As New ADODB.Recordset
            Dim Consulta_Cobranca As New ADODB.Recordset
            Dim Consulta_GNRE As New ADODB.Recordset
            Dim Consulta_Frete As New ADODB.Recordset
            Dim ConsultaFcp As New ADODB.Recordset
            Dim ConsultaICMS As New ADODB.Recordset

            ' Setting the status label and then calling DoEvents lets the window repaint while the
            ' rest of the export runs synchronously on the UI thread. The same pair comes before
            ' every section.
            frm_Principal.st_Status.Text = "Consultando Itens de Produtos"
            System.Windows.Forms.Application.DoEvents()

            ' Company settings row. Its boolean columns X_Nota, X_Nota_Referenciada, X_Lancamento,
            ' X_Cobranca, X_Itens_Nf, X_Pis_Cofins, X_GNRE and X_Impostos switch sections on. It
            ' therefore stays open until the document is complete.
            Dim Consulta_X_Status_Servidor As New ADODB.Recordset
            With Consulta_X_Status_Servidor
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real number of rows, and the
                ' empty-result checks throughout this method rely on that. Every query here uses
                ' the same setting.
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim X_Consulta As String = "Select * From CADEMP Where CD_EMPRESA = " + CStr(Variaveis.Codigo_Empresa) + " "
                .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                X_Consulta = String.Empty

                ' With no settings row, the writer is closed before leaving so the file handle is
                ' released. Nothing has been written yet at this point, so the file is left empty.
                If .RecordCount <= 0 Then
                    MsgBox("Data de Contabilidade não encontrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    Consulta_X_Status_Servidor = Nothing
                    MyXML.Close()
                    Exit Sub
                End If
            End With

            ' The root element Lancamentos_Fiscal stays open until the WriteEndElement after the
            ' tax section. Every section below is written as its child.
            MyXML.WriteStartDocument()
            MyXML.WriteStartElement("Lancamentos_Fiscal")
            MyXML.WriteAttributeString("versao", "GV1.0001")
            MyXML.WriteAttributeString("xsi:schemaLocation", "http://www.w3.org/2001/XMLSchema-instance")

            ' Paired with the Loading_Fim call at the end of the Try block.
            Procedures.Loading_Inicia(False)

            ' Invoice header, emitted only when X_Nota is set. Columns guarded by IsDBNull are
            ' written as empty elements when null, so the element name is still present. Unguarded
            ' columns are passed as they come from the row.
            If Consulta_X_Status_Servidor.Fields("X_Nota").Value = True Then '' NOTA FISCAL
                frm_Principal.st_Status.Text = "Consultando Dados de Nota Fiscal"
                System.Windows.Forms.Application.DoEvents()

                With Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' A single NFISCAL row per entry is assumed. Fields are read from whichever
                    ' row the cursor opens on.
                    Dim X_Consulta As String = "Select * From NFISCAL Where Cd_Lancamento = " + CStr(Cd_Lancamento)
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                MyXML.WriteStartElement("Nota_Fiscal")
                MyXML.WriteElementString("Cd_Lancamento", Consulta.Fields("Cd_Lancamento").Value)
                MyXML.WriteElementString("Nr_Nota_Fiscal", Consulta.Fields("Nr_Nota_Fiscal").Value)
                MyXML.WriteElementString("Nr_Sequencia", Consulta.Fields("Nr_Sequencia").Value)
                MyXML.WriteElementString("Cd_Modelo_Nota", Consulta.Fields("Cd_Modelo_Nota").Value)
                MyXML.WriteElementString("Nr_Documento", Consulta.Fields("Nr_Documento").Value)

                If Not IsDBNull(Consulta.Fields("NM_Empresa").Value) Then
                    MyXML.WriteElementString("NM_Empresa", Consulta.Fields("NM_Empresa").Value)
                Else
                    MyXML.WriteElementString("NM_Empresa", "")
                End If
                MyXML.WriteElementString("Data_Emissao", Consulta.Fields("Data_Emissao").Value)
                MyXML.WriteElementString("Cd_Operacao_Fiscal", Consulta.Fields("Cd_Operacao_Fiscal").Value)
                MyXML.WriteElementString("Es_Nota_Fiscal", Consulta.Fields("Es_Nota_Fiscal").Value)

                If Not IsDBNull(Consulta.Fields("X_Nr_Finalidade_NfE").Value) Then
                    MyXML.WriteElementString("X_Nr_Finalidade_NfE", Consulta.Fields("X_Nr_Finalidade_NfE").Value)
                Else
                    MyXML.WriteElementString("X_Nr_Finalidade_NfE", "")
                End If

                If Not IsDBNull(Consulta.Fields("Dt_Contabilidade").Value) Then
                    MyXML.WriteElementString("Dt_Contabilidade", Consulta.Fields("Dt_Contabilidade").Value)
                Else
                    MyXML.WriteElementString("Dt_Contabilidade", "")
                End If

                MyXML.WriteElementString("X_ECF", Consulta.Fields("X_ECF").Value)

                If Not IsDBNull(Consulta.Fields("Tp_Documento").Value) Then
                    MyXML.WriteElementString("Tp_Documento", Consulta.Fields("Tp_Documento").Value)
                Else
                    MyXML.WriteElementString("Tp_Documento", "")
                End If

                ' X_Cupom_Fiscal carries the raw X_Cupom flag. X_Cupom, below, carries the X_ECF
                ' value only when that flag is True and is empty otherwise.
                MyXML.WriteElementString("X_Cupom_Fiscal", Consulta.Fields("X_Cupom").Value)

                If Consulta.Fields("X_Cupom").Value = True Then
                    MyXML.WriteElementString("X_Cupom", Consulta.Fields("X_ECF").Value)
                Else
                    MyXML.WriteElementString("X_Cupom", "")
                End If

                If Not IsDBNull(Consulta.Fields("Cd_Documento_Importacao").Value) Then
                    MyXML.WriteElementString("Cd_Documento_Importacao", Consulta.Fields("Cd_Documento_Importacao").Value)
                Else
                    MyXML.WriteElementString("Cd_Documento_Importacao", "")
                End If

                If Not IsDBNull(Consulta.Fields("DT_Declaracao_Importacao").Value) Then
                    MyXML.WriteElementString("DT_Declaracao_Importacao", Consulta.Fields("DT_Declaracao_Importacao").Value)
                Else
                    MyXML.WriteElementString("DT_Declaracao_Importacao", "")
                End If

                If Not IsDBNull(Consulta.Fields("Aliquota_Diferimento_Icms").Value) Then
                    MyXML.WriteElementString("Aliquota_Diferimento_Icms", Consulta.Fields("Aliquota_Diferimento_Icms").Value)
                Else
                    MyXML.WriteElementString("Aliquota_Diferimento_Icms", "")
                End If

                MyXML.WriteElementString("X_Observacao", Consulta.Fields("X_Observacao").Value)
                MyXML.WriteEndElement()

                ' Closed and released here; Consulta is not used again in this method.
                Consulta.Close()
                Consulta = Nothing
            End If

            ' Referenced-note section, controlled by X_Nota_Referenciada.
            If Consulta_X_Status_Servidor.Fields("X_Nota_Referenciada").Value = True Then '' NOTA REFERENCIADA
                frm_Principal.st_Status.Text = "Consultando Notas Referenciadas"
                System.Windows.Forms.Application.DoEvents()

                With ConsultaItens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim X_Consulta As String = "Select * From NFISCAL_REFERENCIADA Where Cd_Lancamento = " + CStr(Cd_Lancamento)
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                ' Only the row the cursor opens on is written. At most one Nota_Referenciada
                ' element is produced however many rows match, and its Cd_Lancamento holds the
                ' referenced entry's code rather than this one.
                If ConsultaItens.RecordCount > 0 Then
                    MyXML.WriteStartElement("Nota_Referenciada")
                    MyXML.WriteElementString("Chave_Nfe_Referenciada", ConsultaItens.Fields("Chave_Nfe_Referenciada").Value)
                    MyXML.WriteElementString("Cd_Lancamento", ConsultaItens.Fields("Cd_Lancamento_Referenciado").Value)
                    MyXML.WriteEndElement()
                End If

                ConsultaItens.Close()
                ConsultaItens = Nothing
            End If

            ' Freight section, controlled by X_Lancamento. Rows are ordered by NR_ORDEM, and each
            ' becomes a Nota_Fiscal_Frete element wrapping a Frete element, numbered through
            ' NumItemLcto.
            If Consulta_X_Status_Servidor.Fields("X_Lancamento").Value = True Then '' Fretes
                frm_Principal.st_Status.Text = "Consultando Dados de Fretes"
                System.Windows.Forms.Application.DoEvents()

                With Consulta_Outros_Itens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim X_Consulta As String = "Select * From Fretes_Notas_Saida Where Cd_Lancamento = " + CStr(Cd_Lancamento) + " order by NR_ORDEM"
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                If Consulta_Outros_Itens.RecordCount > 0 Then
                    Consulta_Outros_Itens.MoveFirst()
                    Do While Not Consulta_Outros_Itens.EOF
                        NumItemLcto = NumItemLcto + 1
                        MyXML.WriteStartElement("Nota_Fiscal_Frete")
                        MyXML.WriteAttributeString("Item", CStr(NumItemLcto))
                        MyXML.WriteStartElement("Frete")
                        MyXML.WriteElementString("Cd_Empresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                        MyXML.WriteElementString("Nr_Ordem", Consulta_Outros_Itens.Fields("Nr_Ordem").Value)
                        ' Cd_Lancamento here is the freight's own entry code from
                        ' Cd_Lancamento_Frete, not the entry being exported.
                        MyXML.WriteElementString("Cd_Lancamento", Consulta_Outros_Itens.Fields("Cd_Lancamento_Frete").Value)
                        ' Nr_Parcela repeats Nr_Ordem, so installment number and order number are
                        ' always equal in this section.
                        MyXML.WriteElementString("Nr_Parcela", Consulta_Outros_Itens.Fields("Nr_Ordem").Value)
                        ' A document number that is not numeric, including a null one, is replaced
                        ' by fourteen zeros, so the element is never empty.
                        If IsNumeric(Consulta_Outros_Itens.Fields("Nr_CgcCpf").Value) Then
                            MyXML.WriteElementString("Nr_CgcCpf", Consulta_Outros_Itens.Fields("Nr_CgcCpf").Value)
                        Else
                            MyXML.WriteElementString("Nr_CgcCpf", "00000000000000")
                        End If
                        If Not IsDBNull(Consulta_Outros_Itens.Fields("Data_Vencimento").Value) Then
                            ' Data_Vencimento is treated as an eight-character yyyyMMdd string and
                            ' split with dots. Mid is 1-based, so "12345678" becomes "1234.56.78".
                            ' A shorter value yields shorter pieces rather than an error.
                            MyXML.WriteElementString("X_Data_Vencimento", Mid(Consulta_Outros_Itens.Fields("Data_Vencimento").Value, 1, 4) + "." + Mid(Consulta_Outros_Itens.Fields("Data_Vencimento").Value, 5, 2) + "." + Mid(Consulta_Outros_Itens.Fields("Data_Vencimento").Value, 7, 2))
                        Else
                            MyXML.WriteElementString("X_Data_Vencimento", "")
                        End If
                        MyXML.WriteElementString("Descricao", Consulta_Outros_Itens.Fields("Descricao").Value)
                        MyXML.WriteElementString("Vl_Duplicata", Consulta_Outros_Itens.Fields("Vl_Duplicata").Value)
                        MyXML.WriteEndElement()
                        MyXML.WriteEndElement()
                        Consulta_Outros_Itens.MoveNext()
                    Loop
                End If

                Consulta_Outros_Itens.Close()
                Consulta_Outros_Itens = Nothing
                ' Reset so the item section numbers its Lancamento_Item elements from 1 instead of
                ' continuing after the freight rows.
                NumItemLcto = 0
            End If

            frm_Principal.st_Status.Text = "Consultando Dados do Lançamento"
            System.Windows.Forms.Application.DoEvents()

            ' Consulta_Lancamento stays open to the very end. The CFOP, item, PIS/COFINS and GNRE
            ' sections read Data_Saida, X_Cancelada, Tp_Situacao and Cd_Cfop_Principal from it, so
            ' it must not be closed earlier.
            Dim Consulta_Lancamento As New ADODB.Recordset
            ' X_Chave_Lancamento keeps "0" if no entry row exists. Otherwise it becomes "NFS" plus
            ' the note number, e.g. note 1234 gives "NFS1234". Every child section writes it as
            ' Chave_Lancamento to tie its rows to this entry.
            Dim X_Chave_Lancamento As String = "0"
            Dim X_Outras As String = "0"
            Dim X_Isentas As String = "0"

            With Consulta_Lancamento
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Entry header section. It always runs, not controlled by any settings flag.
                Dim X_Consulta As String = "Select * From LANCAMENTO_FISCAL_SAIDA Where Cd_Lancamento = " + CStr(Cd_Lancamento)
                .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                X_Consulta = String.Empty
            End With

            If Consulta_Lancamento.RecordCount > 0 Then
                X_Chave_Lancamento = "NFS" & Consulta_Lancamento.Fields("Nr_Nota_Fiscal").Value

                ' When the IPI base is zero, the whole total goes to "other" values. For example,
                ' Vl_Total 500 with Base_Calc_Ipi 0 gives Valor_Outras 500 and Valor_Isentas 0. A
                ' non-zero base leaves both at their initial "0".
                If Consulta_Lancamento.Fields("Base_Calc_Ipi").Value = 0 Then
                    X_Outras = Consulta_Lancamento.Fields("Vl_Total").Value
                Else
                    X_Isentas = 0
                End If

                ' Tp_Situacao 4 overrides the branch above and forces both values back to zero.
                If Consulta_Lancamento.Fields("Tp_Situacao").Value = 4 Then
                    X_Outras = 0
                    X_Isentas = 0
                End If

                MyXML.WriteStartElement("Lancamento")
                MyXML.WriteElementString("Chave_Lancamento", X_Chave_Lancamento)
                MyXML.WriteElementString("Cd_Empresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                MyXML.WriteElementString("Cd_Estabelecimento", Consulta_Lancamento.Fields("Cd_Estabelecimento").Value)
                MyXML.WriteElementString("Cd_Cliente", Consulta_Lancamento.Fields("Cd_Cliente").Value)
                ' Initial and final document numbers both come from Nr_Documento_Nota. Only the
                ' initial one is trimmed.
                MyXML.WriteElementString("Nr_Documento_Inicial", Trim(Consulta_Lancamento.Fields("Nr_Documento_Nota").Value))
                MyXML.WriteElementString("Nr_Documento_Final", Consulta_Lancamento.Fields("Nr_Documento_Nota").Value)

                ' Species code "55" is sent as "NFE"; any other code is passed through unchanged.
                If Consulta_Lancamento.Fields("Cd_Especie").Value = "55" Then
                    MyXML.WriteElementString("Especie", "NFE")
                Else
                    MyXML.WriteElementString("Especie", Consulta_Lancamento.Fields("Cd_Especie").Value)
                End If

                MyXML.WriteElementString("Serie", Consulta_Lancamento.Fields("Serie").Value)
                MyXML.WriteElementString("Cd_Modelo", Consulta_Lancamento.Fields("Cd_Modelo").Value)
                ' Data_Saida goes through CDate and is written as yyyy-MM-dd. The child sections
                ' use the same format for Dt_Lancamento.
                MyXML.WriteElementString("Data_Lancamento", Format(CDate(Consulta_Lancamento.Fields("Data_Saida").Value), "yyyy-MM-dd"))

                ' The accounting value is Vl_Total only when Tp_Situacao is 2 and the note is not
                ' cancelled; every other combination sends "0". The IPI base and IPI value below
                ' also require Tp_Situacao 2 but do not look at the cancel flag.
                If Consulta_Lancamento.Fields("Tp_Situacao").Value = 2 Then
                    If Consulta_Lancamento.Fields("X_Cancelada").Value = True Then
                        MyXML.WriteElementString("Valor_Contabil", "0")
                    Else
                        ' A Double is passed where a string is expected, so VB converts it using
                        ' the current culture. The CFOP and item sections instead format
                        ' explicitly and swap the comma for a dot.
                        MyXML.WriteElementString("Valor_Contabil", CDbl(Consulta_Lancamento.Fields("Vl_Total").Value))
                    End If
                Else
                    MyXML.WriteElementString("Valor_Contabil", "0")
                End If

                If Consulta_Lancamento.Fields("Tp_Situacao").Value = 2 Then
                    MyXML.WriteElementString("Base_Ipi", CDbl(Consulta_Lancamento.Fields("Base_Calc_Ipi").Value))
                Else
                    MyXML.WriteElementString("Base_Ipi", "0")
                End If

                If Consulta_Lancamento.Fields("Tp_Situacao").Value = 2 Then
                    MyXML.WriteElementString("Valor_Ipi", CDbl(Consulta_Lancamento.Fields("Valor_Ipi").Value))
                Else
                    MyXML.WriteElementString("Valor_Ipi", "0")
                End If

                MyXML.WriteElementString("Valor_Isentas", X_Isentas)
                MyXML.WriteElementString("Valor_Outras", X_Outras)

                ' X_ECF "S" gives Tp_Emissao 0; any other value gives 1.
                If Consulta_Lancamento.Fields("X_ECF").Value = "S" Then
                    MyXML.WriteElementString("Tp_Emissao", "0")
                Else
                    MyXML.WriteElementString("Tp_Emissao", "1")
                End If

                ' From here on, fields such as Cd_Ecf, the account codes, Complemento_Historico,
                ' Cd_Centro_Custo and Origem are constants, not read from the row.
                MyXML.WriteElementString("Cd_Ecf", "0")
                MyXML.WriteElementString("Cd_Cfop", Consulta_Lancamento.Fields("Cd_Cfop_Principal").Value)
                MyXML.WriteElementString("Observacao", Consulta_Lancamento.Fields("X_Observacao").Value)
                MyXML.WriteElementString("Chave_Nfe", Consulta_Lancamento.Fields("X_Chave_Nfe").Value)
                MyXML.WriteElementString("Protocolo_Nfe", Consulta_Lancamento.Fields("X_Protocolo_Nfe").Value)
                MyXML.WriteElementString("Uf_Destino", Consulta_Lancamento.Fields("Uf_Destino").Value)
                MyXML.WriteElementString("Valor_Frete", Consulta_Lancamento.Fields("Vl_Frete").Value)
                MyXML.WriteElementString("Valor_Outras_Despesas", Consulta_Lancamento.Fields("Vl_Outras_Despesas").Value)
                MyXML.WriteElementString("Valor_Desconto", Consulta_Lancamento.Fields("Vl_Desconto").Value)
                MyXML.WriteElementString("Valor_Acessorias", Consulta_Lancamento.Fields("Vl_Acessorias").Value)
                MyXML.WriteElementString("Valor_Seguro", Consulta_Lancamento.Fields("Vl_Seguro").Value)
                ' Always "N" in the header, independent of whether the referenced-note section was
                ' written.
                MyXML.WriteElementString("Nota_Referenciada", "N")

                If Not IsDBNull(Consulta_Lancamento.Fields("Plaqueta_Veiculo").Value) Then
                    MyXML.WriteElementString("Placa_Veiculo", Consulta_Lancamento.Fields("Plaqueta_Veiculo").Value)
                Else
                    MyXML.WriteElementString("Placa_Veiculo", "")
                End If

                If Not IsDBNull(Consulta_Lancamento.Fields("Uf_Veiculo").Value) Then
                    MyXML.WriteElementString("Uf_Veiculo", Consulta_Lancamento.Fields("Uf_Veiculo").Value)
                Else
                    MyXML.WriteElementString("Uf_Veiculo", "")
                End If

                MyXML.WriteElementString("Cd_Transportadora", Consulta_Lancamento.Fields("Cd_Transportadora").Value)
                MyXML.WriteElementString("Tp_Item", Consulta_Lancamento.Fields("Tp_Item").Value)

                ' Tp_Situacao 2 gives Tp_Operacao 0 and Situacao 0; any other value gives
                ' Tp_Operacao 2 and Situacao 1.
                If Consulta_Lancamento.Fields("Tp_Situacao").Value = 2 Then
                    MyXML.WriteElementString("Tp_Operacao", "0")
                Else
                    MyXML.WriteElementString("Tp_Operacao", "2")
                End If

                If Consulta_Lancamento.Fields("Tp_Situacao").Value = 2 Then
                    MyXML.WriteElementString("Situacao", "0")
                Else
                    MyXML.WriteElementString("Situacao", "1")
                End If

                MyXML.WriteElementString("Cd_Conta_Debito", "0")
                MyXML.WriteElementString("Cd_Conta_Credito", "0")
                MyXML.WriteElementString("Cd_Historico", Consulta_Lancamento.Fields("Cd_Historico").Value)
                MyXML.WriteElementString("Complemento_Historico", "")
                MyXML.WriteElementString("Cd_Centro_Custo", "0")
                MyXML.WriteElementString("Origem", "NF")
                MyXML.WriteEndElement()
            End If

            frm_Principal.st_Status.Text = "Consultando CFOPs da Nota Fiscal"
            System.Windows.Forms.Application.DoEvents()

            ' CFOP section. Like the entry header, it always runs and writes one Lancamento_Cfop
            ' element per row of LANCAMENTO_FISCAL_SAIDA_CFOP.
            Dim Consulta_Cfop As New ADODB.Recordset
            Dim X_Isentas_Cfop As String = "0"
            Dim X_Outras_Cfop As String = "0"

            With Consulta_Cfop
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim X_Consulta As String = "Select * From LANCAMENTO_FISCAL_SAIDA_CFOP Where Cd_Lancamento = " + CStr(Cd_Lancamento)
                .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                X_Consulta = String.Empty
            End With

            If Consulta_Cfop.RecordCount > 0 Then
                Consulta_Cfop.MoveFirst()
                Do While Not Consulta_Cfop.EOF
                    ' The difference between accounting value and ICMS base goes to exempt when
                    ' TP_Calculo is 1 and to "other" for any other value; equal values give zero
                    ' to both. Example: Vl_Contabil 100 and Base_Icms 60 with TP_Calculo 1 gives
                    ' Isentas 40, Outras 0, while TP_Calculo 2 gives Outras 40. Every branch sets
                    ' both strings, so no value carries over from the previous row.
                    If Consulta_Cfop.Fields("Base_Icms").Value = Consulta_Cfop.Fields("Vl_Contabil").Value Then
                        X_Isentas_Cfop = 0
                        X_Outras_Cfop = 0
                    End If

                    If Consulta_Cfop.Fields("Base_Icms").Value <> Consulta_Cfop.Fields("Vl_Contabil").Value Then
                        If Consulta_Cfop.Fields("TP_Calculo").Value = 1 Then
                            ' The numeric difference is stored in a String, so its text follows
                            ' the current culture and may contain a decimal comma. The Replace at
                            ' write time turns that comma into a dot.
                            X_Isentas_Cfop = Consulta_Cfop.Fields("Vl_Contabil").Value - Consulta_Cfop.Fields("Base_Icms").Value
                            X_Outras_Cfop = 0
                        Else
                            X_Outras_Cfop = Consulta_Cfop.Fields("Vl_Contabil").Value - Consulta_Cfop.Fields("Base_Icms").Value
                            X_Isentas_Cfop = 0
                        End If
                    End If

                    NumItemCtbCprPag = NumItemCtbCprPag + 1
                    MyXML.WriteStartElement("Lancamento_Cfop")
                    MyXML.WriteAttributeString("Item", CStr(NumItemCtbCprPag))
                    MyXML.WriteStartElement("X_Item_NF")
                    MyXML.WriteElementString("Cd_Empresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                    MyXML.WriteElementString("Cd_Estabelecimento", Consulta_Cfop.Fields("Cd_Estabelecimento").Value)
                    MyXML.WriteElementString("Chave_Lancamento", X_Chave_Lancamento)

                    ' The item key is built in three steps: dots are removed from Item_NF, then
                    ' X_Tp_Item_0 is appended for Tp_Item 0 or X_Tp_Item_1 for 1 and 2, then
                    ' commas are removed. For example, "1.2.3" with Tp_Item 1 and X_Tp_Item_1
                    ' "18,00" becomes "123", then "12318,00", then "1231800". Any other Tp_Item
                    ' appends nothing. The same steps are repeated in the item, PIS/COFINS and
                    ' GNRE loops, so all four must change together.
                    Item_NF = Replace(Consulta_Cfop.Fields("Item_NF").Value, ".", "")  '' X_Item_NF, eliminar caracteres
                    Select Case Consulta_Cfop.Fields("Tp_Item").Value
                        Case 0
                            Item_NF = Item_NF & Consulta_Cfop.Fields("X_Tp_Item_0").Value
                        Case 1
                            Item_NF = Item_NF & Consulta_Cfop.Fields("X_Tp_Item_1").Value
                        Case 2
                            Item_NF = Item_NF & Consulta_Cfop.Fields("X_Tp_Item_1").Value
                    End Select

                    ' -- REMOVER VIRGULAS DAS ALIQUOTAS DE ICMS
                    Item_NF = Replace(Item_NF, ",", "")

                    MyXML.WriteElementString("X_Item_NF_Saida", Item_NF)
                    ' Tp_Registro is always "1" for CFOP rows.
                    MyXML.WriteElementString("Tp_Registro", "1")
                    MyXML.WriteElementString("Dt_Lancamento", Format(CDate(Consulta_Lancamento.Fields("Data_Saida").Value), "yyyy-MM-dd"))

                    ' Cancellation wins: a cancelled entry sends 0 whatever its situation.
                    ' Otherwise the CFOP's value is sent only for Tp_Situacao 2.
                    If Consulta_Lancamento.Fields("X_Cancelada").Value = True Then
                        MyXML.WriteElementString("Valor_Contabil_Cfop", "0")
                    Else
                        If Consulta_Lancamento.Fields("Tp_Situacao").Value = 2 Then
                            ' Format with "0.00" uses the current culture's decimal separator and
                            ' no digit grouping, so swapping commas for dots always leaves a
                            ' dot-decimal number. For example, 1234.5 formats as "1234,50" under a
                            ' comma culture and is sent as "1234.50".
                            MyXML.WriteElementString("Valor_Contabil_Cfop", Replace(Format(CDbl(Consulta_Cfop.Fields("Vl_Contabil").Value), "0.00"), ",", "."))
                        Else
                            MyXML.WriteElementString("Valor_Contabil_Cfop", "0")
                        End If
                    End If

                    ' ICMS figures are sent only for Tp_Situacao 2. Unlike the accounting value
                    ' above, the cancel flag is not checked here.
                    If Consulta_Lancamento.Fields("Tp_Situacao").Value = 2 Then
                        MyXML.WriteElementString("Aliquota_Icms", Replace(Format(CDbl(Consulta_Cfop.Fields("ALIQUOTA_ICMS").Value), "0.00"), ",", "."))
                        MyXML.WriteElementString("Base_Icms", Replace(Format(CDbl(Consulta_Cfop.Fields("Base_Icms").Value), "0.00"), ",", "."))
                        MyXML.WriteElementString("Valor_Icms", Replace(Format(CDbl(Consulta_Cfop.Fields("Valor_Icms").Value), "0.00"), ",", "."))
                        MyXML.WriteElementString("Isentas_Icms", Replace(X_Isentas_Cfop, ",", "."))
                        MyXML.WriteElementString("Outras_Icms", Replace(X_Outras_Cfop, ",", "."))
                    Else
                        MyXML.WriteElementString("Aliquota_Icms", "0")
                        MyXML.WriteElementString("Base_Icms", "0")
                        MyXML.WriteElementString("Valor_Icms", "0")
                        MyXML.WriteElementString("Isentas_Icms", "0")
                        MyXML.WriteElementString("Outras_Icms", "0")
                    End If

                    ' Reduced base and CFOP observation are constants.
                    MyXML.WriteElementString("Base_Reduzida", "0")
                    MyXML.WriteElementString("Observacao_Cfop", "")
                    MyXML.WriteEndElement()
                    MyXML.WriteEndElement()
                    Consulta_Cfop.MoveNext()
                Loop
            End If

            ' Closed unconditionally because this section always opens its recordset.
            Consulta_Cfop.Close()
            Consulta_Cfop = Nothing

            ' Billing section, controlled by X_Cobranca. One Cobranca element wraps a single
            ' Fatura followed by one Duplicata per row.
            If Consulta_X_Status_Servidor.Fields("X_Cobranca").Value = True Then '' COBRANCA
                frm_Principal.st_Status.Text = "Consultando Cobranças"
                System.Windows.Forms.Application.DoEvents()

                With Consulta_Cobranca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim X_Consulta As String = "Select * From Cobranca_Nota_Saida_Contas_Receber Where Cd_Lancamento = " + CStr(Cd_Lancamento)
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                ' Fatura number and value come from the first row only. The loop then starts from
                ' that same row, so the first row also yields the first Duplicata.
                If Consulta_Cobranca.RecordCount > 0 Then
                    Consulta_Cobranca.MoveFirst()
                    MyXML.WriteStartElement("Cobranca")
                    MyXML.WriteStartElement("Fatura")
                    MyXML.WriteElementString("Nr_Documento", Consulta_Cobranca.Fields("Nr_Fatura").Value)
                    MyXML.WriteElementString("Valor", Replace(Format(CDbl(Consulta_Cobranca.Fields("Vl_Fatura").Value), "0.00"), ",", "."))
                    MyXML.WriteEndElement()

                    Do While Not Consulta_Cobranca.EOF
                        MyXML.WriteStartElement("Duplicata")
                        ' The installment label is the duplicate number over the total row count,
                        ' e.g. duplicate 2 of 3 rows gives "2/3". The due date here uses
                        ' dd/MM/yyyy, not the yyyy-MM-dd used elsewhere.
                        MyXML.WriteElementString("Nr_Documento", Consulta_Cobranca.Fields("Nr_Duplicata").Value & "/" & Consulta_Cobranca.RecordCount)
                        MyXML.WriteElementString("Data_Vencimento", Format(CDate(Consulta_Cobranca.Fields("Dt_Vencimento").Value), "dd/MM/yyyy"))
                        MyXML.WriteElementString("Valor", Replace(Format(CDbl(Consulta_Cobranca.Fields("Vl_Parcela").Value), "0.00"), ",", "."))
                        MyXML.WriteEndElement()
                        Consulta_Cobranca.MoveNext()
                    Loop
                    ' Closes Cobranca. When there are no rows, neither the element nor its
                    ' children are written.
                    MyXML.WriteEndElement()
                End If

                Consulta_Cobranca.Close()
                Consulta_Cobranca = Nothing
            End If

            ' Invoice item section, controlled by X_Itens_Nf, reading ITENS_DETALHE_FCP_CST in
            ' Item_NF order.
            If Consulta_X_Status_Servidor.Fields("X_Itens_Nf").Value = True Then '' ITENS NOTA FISCAL
                frm_Principal.st_Status.Text = "Consultando Itens da Nota Fiscal"
                System.Windows.Forms.Application.DoEvents()

                ' Declared once for the section. Every branch below reassigns all four per row, so
                ' values never carry over between items.
                Dim X_Isentas_Icms As String = 0
                Dim X_Outras_Icms As String = 0
                Dim X_Outras_Ipi As String = 0
                Dim X_Isentas_Ipi As String = 0

                With Consulta_GNRE
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim X_Consulta As String = "Select * From ITENS_DETALHE_FCP_CST Where Cd_Lancamento = " + CStr(Cd_Lancamento) + " order by Item_NF"
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                If Consulta_GNRE.RecordCount > 0 Then
                    Consulta_GNRE.MoveFirst()
                    Do While Not Consulta_GNRE.EOF
                        ' Per-item ICMS split. It works like the CFOP split, but only when the
                        ' base does not exceed the total. Example: Vl_Total 200 and Base_Icms 150
                        ' give Isentas 50 when TP_Calculo is 1 and Outras 50 otherwise. Base_Icms
                        ' 250 gives zero for both.
                        If Consulta_GNRE.Fields("Base_Icms").Value = Consulta_GNRE.Fields("Vl_Total").Value Then
                            X_Isentas_Icms = 0
                            X_Outras_Icms = 0
                        End If

                        If Consulta_GNRE.Fields("Base_Icms").Value <> Consulta_GNRE.Fields("Vl_Total").Value Then
                            If Consulta_GNRE.Fields("TP_Calculo").Value = 1 Then
                                If Consulta_GNRE.Fields("Base_Icms").Value <= Consulta_GNRE.Fields("Vl_Total").Value Then
                                    X_Isentas_Icms = Consulta_GNRE.Fields("Vl_Total").Value - Consulta_GNRE.Fields("Base_Icms").Value
                                    X_Outras_Icms = 0
                                Else
                                    X_Isentas_Icms = 0
                                    X_Outras_Icms = 0
                                End If
                            Else
                                If Consulta_GNRE.Fields("Base_Icms").Value <= Consulta_GNRE.Fields("Vl_Total").Value Then
                                    X_Outras_Icms = Consulta_GNRE.Fields("Vl_Total").Value - Consulta_GNRE.Fields("Base_Icms").Value
                                    X_Isentas_Icms = 0
                                Else
                                    X_Outras_Icms = 0
                                    X_Isentas_Icms = 0
                                End If
                            End If
                        End If

                        ' A zero IPI base sends the whole item total as IPI "other"; any non-zero
                        ' base sends zero for both. The IPI exempt value is always 0 in this
                        ' section.
                        If Consulta_GNRE.Fields("Base_Calc_Ipi").Value = 0 Then
                            X_Outras_Ipi = Consulta_GNRE.Fields("Vl_Total").Value
                            X_Isentas_Ipi = 0
                        Else
                            X_Isentas_Ipi = 0
                            X_Outras_Ipi = 0
                        End If

                        NumItemLcto = NumItemLcto + 1
                        MyXML.WriteStartElement("Lancamento_Item")
                        MyXML.WriteAttributeString("Item", CStr(NumItemLcto))
                        MyXML.WriteStartElement("Item")
                        MyXML.WriteElementString("Cd_Empresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                        MyXML.WriteElementString("Cd_Estabelecimento", Consulta_GNRE.Fields("Cd_Estabelecimento").Value)
                        MyXML.WriteElementString("Chave_Lancamento", X_Chave_Lancamento)
                        MyXML.WriteElementString("Dt_Lancamento", Format(CDate(Consulta_GNRE.Fields("Data_Saida").Value), "yyyy-MM-dd"))
                        ' Nr_Sequencia repeats the Item attribute number. Nr_Item_Nota keeps the
                        ' row's own Nr_Ordem, so the two can differ.
                        MyXML.WriteElementString("Nr_Sequencia", CStr(NumItemLcto))
                        MyXML.WriteElementString("Nr_Item_Nota", Consulta_GNRE.Fields("Nr_Ordem").Value)

                        Item_NF = Replace(Consulta_GNRE.Fields("Item_NF").Value, ".", "")  '' X_Item_NF, eliminar caracteres
                        Select Case Consulta_GNRE.Fields("Tp_Item").Value
                            Case 0
                                Item_NF = Item_NF & Consulta_GNRE.Fields("X_Tp_Item_0").Value
                            Case 1
                                Item_NF = Item_NF & Consulta_GNRE.Fields("X_Tp_Item_1").Value
                            Case 2
                                Item_NF = Item_NF & Consulta_GNRE.Fields("X_Tp_Item_1").Value
                        End Select

                        ' -- REMOVER VIRGULAS DAS ALIQUOTAS DE ICMS
                        Item_NF = Replace(Item_NF, ",", "")

                        MyXML.WriteElementString("X_Item_NF", Item_NF)
                        MyXML.WriteElementString("Cd_Produto", Consulta_GNRE.Fields("Cd_Produto").Value)
                        MyXML.WriteElementString("Descricao", Consulta_GNRE.Fields("Descricao").Value)
                        ' Quantities and unit prices use four decimals, with the comma swapped for
                        ' a dot as in the CFOP section.
                        MyXML.WriteElementString("Quantidade", Replace(Format(CDbl(Consulta_GNRE.Fields("QT_Real").Value), "0.0000"), ",", "."))
                        MyXML.WriteElementString("Valor_Unitario", Replace(Format(CDbl(Consulta_GNRE.Fields("Vl_Unitario").Value), "0.0000"), ",", "."))

                        ' A cancelled entry zeroes every value for the item but still sends its
                        ' CST and CST_IPI codes. The check reads the entry recordset, so this
                        ' section depends on the entry row being present.
                        If Consulta_Lancamento.Fields("X_Cancelada").Value = True Then
                            MyXML.WriteElementString("Vl_Contabil_Item", "0")
                            MyXML.WriteElementString("Base_Calc_Icms", "0")
                            MyXML.WriteElementString("Aliq_Icms", "0")
                            MyXML.WriteElementString("Vl_Icms", "0")
                            MyXML.WriteElementString("Isentas_Icms_Item", "0")
                            MyXML.WriteElementString("Outras_Icms_Item", "0")
                            MyXML.WriteElementString("Base_Calc_Ipi_Item", "0")
                            MyXML.WriteElementString("Aliq_Ipi", "0")
                            MyXML.WriteElementString("Valor_Ipi", "0")
                            MyXML.WriteElementString("Isentas_Ipi", "0")
                            MyXML.WriteElementString("Outras_Ipi", "0")
                            MyXML.WriteElementString("Base_Calc_Pis_Item", "0")
                            MyXML.WriteElementString("Vl_Pis_Item", "0")
                            MyXML.WriteElementString("Base_Calc_Cofins_Item", "0")
                            MyXML.WriteElementString("Vl_Cofins_Item", "0")
                            MyXML.WriteElementString("Desp_Aduaneiras", "0")
                            MyXML.WriteElementString("Base_Calc_Icms_St", "0")
                            MyXML.WriteElementString("Aliq_Icms_St", "0")
                            MyXML.WriteElementString("Valor_Icms_St", "0")
                            MyXML.WriteElementString("Valor_Frete", "0")
                            MyXML.WriteElementString("Vl_Acessorias_Item", "0")
                            MyXML.WriteElementString("CST", Consulta_GNRE.Fields("CST").Value)
                            MyXML.WriteElementString("CST_IPI", Consulta_GNRE.Fields("CST_IPI").Value)
                            MyXML.WriteElementString("Cd_Enquadramento_Ipi", "")
                        Else
                            MyXML.WriteElementString("Vl_Contabil_Item", Replace(Format(CDbl(Consulta_GNRE.Fields("Vl_Total").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Base_Calc_Icms", Replace(Format(CDbl(Consulta_GNRE.Fields("Base_Icms").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Aliq_Icms", Replace(Format(CDbl(Consulta_GNRE.Fields("ALIQUOTA_ICMS").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Vl_Icms", Replace(Format(CDbl(Consulta_GNRE.Fields("Valor_Icms").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Isentas_Icms_Item", Replace(X_Isentas_Icms, ",", "."))
                            MyXML.WriteElementString("Outras_Icms_Item", Replace(X_Outras_Icms, ",", "."))
                            MyXML.WriteElementString("Base_Calc_Ipi_Item", Replace(Format(CDbl(Consulta_GNRE.Fields("Base_Calc_Ipi").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Aliq_Ipi", Replace(Format(CDbl(Consulta_GNRE.Fields("Aliq_Ipi").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Valor_Ipi", Replace(Format(CDbl(Consulta_GNRE.Fields("Valor_Ipi").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Isentas_Ipi", Replace(X_Isentas_Ipi, ",", "."))
                            MyXML.WriteElementString("Outras_Ipi", Replace(X_Outras_Ipi, ",", "."))
                            ' PIS/COFINS bases and values and customs expenses are constant zeros
                            ' here. Actual PIS/COFINS figures go in their own section below.
                            MyXML.WriteElementString("Base_Calc_Pis_Item", "0")
                            MyXML.WriteElementString("Vl_Pis_Item", "0")
                            MyXML.WriteElementString("Base_Calc_Cofins_Item", "0")
                            MyXML.WriteElementString("Vl_Cofins_Item", "0")
                            MyXML.WriteElementString("Desp_Aduaneiras", "0")
                            MyXML.WriteElementString("Base_Calc_Icms_St", Replace(Format(CDbl(Consulta_GNRE.Fields("Base_Calc_Icms_St").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Aliq_Icms_St", Replace(Format(CDbl(Consulta_GNRE.Fields("Aliquota_Icms_St").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Valor_Icms_St", Replace(Format(CDbl(Consulta_GNRE.Fields("Valor_Icms_St").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Valor_Frete", Replace(Format(CDbl(Consulta_GNRE.Fields("Vl_Frete").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("Vl_Acessorias_Item", Replace(Format(CDbl(Consulta_GNRE.Fields("Vl_Acessorias").Value), "0.0000"), ",", "."))
                            MyXML.WriteElementString("CST", Consulta_GNRE.Fields("CST").Value)
                            MyXML.WriteElementString("CST_IPI", Consulta_GNRE.Fields("CST_IPI").Value)
                            MyXML.WriteElementString("Cd_Enquadramento_Ipi", "")
                        End If

                        ' The product code is repeated as the ST product code only when the item
                        ' has a non-zero ICMS ST value; otherwise the element is empty.
                        If Consulta_GNRE.Fields("Valor_Icms_St").Value = 0 Then
                            MyXML.WriteElementString("Cd_Produto_St", "")
                        Else
                            MyXML.WriteElementString("Cd_Produto_St", Consulta_GNRE.Fields("Cd_Produto").Value)
                        End If

                        MyXML.WriteElementString("Cd_Beneficio_Fiscal", "")
                        ' Discount and insurance are not passed through Format. Their text comes
                        ' from the field's default conversion, with only commas replaced, so their
                        ' decimals follow the stored value.
                        MyXML.WriteElementString("Vl_Desconto_Item", Replace(Consulta_GNRE.Fields("Vl_Desconto").Value, ",", "."))
                        MyXML.WriteElementString("Vl_Seguro_Item", Replace(Consulta_GNRE.Fields("Vl_Seguro").Value, ",", "."))
                        MyXML.WriteElementString("Vl_Imposto_Importacao", "0")
                        MyXML.WriteElementString("Vl_Iof", "0")
                        MyXML.WriteElementString("Vl_Despesas_Importacao", "0")

                        ' ESTOQUE_PROPRIO True gives Movimenta_Estoque 1; anything else gives 0.
                        If Consulta_GNRE.Fields("ESTOQUE_PROPRIO").Value = True Then
                            MyXML.WriteElementString("Movimenta_Estoque", "1")
                        Else
                            MyXML.WriteElementString("Movimenta_Estoque", "0")
                        End If

                        MyXML.WriteEndElement()
                        MyXML.WriteEndElement()
                        Consulta_GNRE.MoveNext()
                    Loop
                End If

                Consulta_GNRE.Close()
                Consulta_Outros_Itens = Nothing
            End If

            ' PIS/COFINS section, controlled by X_Pis_Cofins, one Lancamento_Pis_Cofins element
            ' per row of ITENS_PIS_COFINS_FISCAL.
            If Consulta_X_Status_Servidor.Fields("X_Pis_Cofins").Value = True Then '' PIS / COFINS
                frm_Principal.st_Status.Text = "Consultando PIS/COFINS"
                System.Windows.Forms.Application.DoEvents()

                With Consulta_Frete
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim X_Consulta As String = "Select * From ITENS_PIS_COFINS_FISCAL Where Cd_Lancamento = " + CStr(Cd_Lancamento) + " order by Item_NF"
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                If Consulta_Frete.RecordCount > 0 Then
                    Consulta_Frete.MoveFirst()
                    Do While Not Consulta_Frete.EOF
                        NumItemCtbCprFrt = NumItemCtbCprFrt + 1
                        MyXML.WriteStartElement("Lancamento_Pis_Cofins")
                        MyXML.WriteAttributeString("Item", CStr(NumItemCtbCprFrt))
                        MyXML.WriteStartElement("Pis_Cofins")
                        MyXML.WriteElementString("Cd_Empresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                        MyXML.WriteElementString("Cd_Estabelecimento", Consulta_Frete.Fields("Cd_Estabelecimento").Value)
                        MyXML.WriteElementString("Chave_Lancamento", X_Chave_Lancamento)
                        ' The date comes from the entry header, not from the PIS/COFINS row.
                        MyXML.WriteElementString("Dt_Lancamento", Format(CDate(Consulta_Lancamento.Fields("Data_Saida").Value), "yyyy-MM-dd"))
                        MyXML.WriteElementString("Nr_Sequencia", CStr(NumItemCtbCprFrt))
                        MyXML.WriteElementString("Nr_Item_Nota", Consulta_Frete.Fields("Nr_Ordem").Value)

                        Item_NF = Replace(Consulta_Frete.Fields("Item_NF").Value, ".", "")  '' X_Item_NF, eliminar caracteres
                        Select Case Consulta_Frete.Fields("Tp_Item").Value
                            Case 0
                                Item_NF = Item_NF & Consulta_Frete.Fields("X_Tp_Item_0").Value
                            Case 1
                                Item_NF = Item_NF & Consulta_Frete.Fields("X_Tp_Item_1").Value
                            Case 2
                                Item_NF = Item_NF & Consulta_Frete.Fields("X_Tp_Item_1").Value
                        End Select

                        ' -- REMOVER VIRGULAS DAS ALIQUOTAS DE ICMS
                        Item_NF = Replace(Item_NF, ",", "")

                        MyXML.WriteElementString("X_Item_NF", Item_NF)
                        ' Both the PIS base and the COFINS base are the item's Vl_Total. A single
                        ' CST_PIS_COFINS column feeds both Cst_Pis and Cst_Cofins.
                        MyXML.WriteElementString("Base_Pis", Replace(Format(CDbl(Consulta_Frete.Fields("Vl_Total").Value), "0.0000"), ",", "."))
                        MyXML.WriteElementString("Base_Cofins", Replace(Format(CDbl(Consulta_Frete.Fields("Vl_Total").Value), "0.0000"), ",", "."))

                        ' Quantity is sent only when the CST equals 3; any other CST sends "0".
                        If Consulta_Frete.Fields("CST_PIS_COFINS").Value = 3 Then
                            MyXML.WriteElementString("Quantidade", Replace(Format(CDbl(Consulta_Frete.Fields("QT_Real").Value), "0.0000"), ",", "."))
                        Else
                            MyXML.WriteElementString("Quantidade", "0")
                        End If

                        MyXML.WriteElementString("Cst_Pis", Consulta_Frete.Fields("CST_PIS_COFINS").Value)
                        ' Rates and amounts are only comma-swapped, not formatted, so their
                        ' decimals depend on how the value converts to text.
                        MyXML.WriteElementString("Aliq_Pis", Replace(Consulta_Frete.Fields("Aliquota_Pis").Value, ",", "."))
                        MyXML.WriteElementString("Valor_Pis", Replace(Consulta_Frete.Fields("Vl_Pis").Value, ",", "."))
                        MyXML.WriteElementString("Cst_Cofins", Consulta_Frete.Fields("CST_PIS_COFINS").Value)
                        MyXML.WriteElementString("Aliq_Cofins", Replace(Consulta_Frete.Fields("Aliquota_Cofins").Value, ",", "."))
                        MyXML.WriteElementString("Valor_Cofins", Replace(Consulta_Frete.Fields("Vl_Cofins").Value, ",", "."))
                        ' Withheld PIS and COFINS are always sent as zero.
                        MyXML.WriteElementString("Vl_Pis_Retido", "0")
                        MyXML.WriteElementString("Vl_Cofins_Retido", "0")

                        If Not IsDBNull(Consulta_Frete.Fields("Cd_Natureza_Receita").Value) Then
                            MyXML.WriteElementString("Cd_Natureza_Receita", Consulta_Frete.Fields("Cd_Natureza_Receita").Value)
                        Else
                            MyXML.WriteElementString("Cd_Natureza_Receita", "")
                        End If

                        MyXML.WriteEndElement()
                        MyXML.WriteEndElement()
                        Consulta_Frete.MoveNext()
                    Loop
                End If

                Consulta_Frete.Close()
                Consulta_Frete = Nothing
            End If

            ' GNRE section, controlled by X_GNRE, one Lancamento_Gnre element per row of
            ' GNRE_NF_SAIDA.
            If Consulta_X_Status_Servidor.Fields("X_GNRE").Value = True Then '' GNRE
                frm_Principal.st_Status.Text = "Consultando Dados de GNRE"
                System.Windows.Forms.Application.DoEvents()

                With ConsultaFcp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim X_Consulta As String = "Select * From GNRE_NF_SAIDA Where Cd_Lancamento = " + CStr(Cd_Lancamento)
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                If ConsultaFcp.RecordCount > 0 Then
                    ConsultaFcp.MoveFirst()
                    Do While Not ConsultaFcp.EOF
                        NumItemCtbCprGNre = NumItemCtbCprGNre + 1
                        MyXML.WriteStartElement("Lancamento_Gnre")
                        MyXML.WriteAttributeString("Item", CStr(NumItemCtbCprGNre))
                        MyXML.WriteStartElement("Gnre")
                        MyXML.WriteElementString("Cd_Empresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                        MyXML.WriteElementString("Cd_Estabelecimento", ConsultaFcp.Fields("Cd_Estabelecimento").Value)
                        MyXML.WriteElementString("Chave_Lancamento", X_Chave_Lancamento)
                        MyXML.WriteElementString("Dt_Lancamento", Format(CDate(Consulta_Lancamento.Fields("Data_Saida").Value), "yyyy-MM-dd"))
                        MyXML.WriteElementString("Nr_Sequencia", CStr(NumItemCtbCprGNre))
                        MyXML.WriteElementString("Nr_Item_Nota", ConsultaFcp.Fields("Nr_Ordem").Value)

                        Item_NF = Replace(ConsultaFcp.Fields("Item_NF").Value, ".", "")  '' X_Item_NF, eliminar caracteres
                        Select Case ConsultaFcp.Fields("Tp_Item").Value
                            Case 0
                                Item_NF = Item_NF & ConsultaFcp.Fields("X_Tp_Item_0").Value
                            Case 1
                                Item_NF = Item_NF & ConsultaFcp.Fields("X_Tp_Item_1").Value
                            Case 2
                                Item_NF = Item_NF & ConsultaFcp.Fields("X_Tp_Item_1").Value
                        End Select

                        ' -- REMOVER VIRGULAS DAS ALIQUOTAS DE ICMS
                        Item_NF = Replace(Item_NF, ",", "")

                        MyXML.WriteElementString("X_Item_NF", Item_NF)
                        ' Element names differ from the source columns: Vl_Base_Fcp is written as
                        ' Vl_Acessorias_Item and Valor_Fcp_St as Valor_Icms_St. Money values in
                        ' this section use two decimals.
                        MyXML.WriteElementString("Vl_Acessorias_Item", Replace(Format(CDbl(ConsultaFcp.Fields("Vl_Base_Fcp").Value), "0.00"), ",", "."))
                        MyXML.WriteElementString("Tp_Fcp", ConsultaFcp.Fields("Tp_Fcp").Value)
                        MyXML.WriteElementString("Aliq_Fcp", Replace(ConsultaFcp.Fields("Aliquota_Fcp").Value, ",", "."))
                        MyXML.WriteElementString("Cst_Fcp", ConsultaFcp.Fields("CST_FCP").Value)
                        MyXML.WriteElementString("Base_Calc_Icms_St", Replace(Format(CDbl(ConsultaFcp.Fields("Base_Calc_Icms_St").Value), "0.00"), ",", "."))
                        MyXML.WriteElementString("Valor_Icms_St", Replace(Format(CDbl(ConsultaFcp.Fields("Valor_Fcp_St").Value), "0.00"), ",", "."))
                        ' Anticipated and deferred ICMS, observation code and complement are
                        ' constants.
                        MyXML.WriteElementString("Vl_Icms_Antecipado", "0")
                        MyXML.WriteElementString("Vl_Icms_Diferido", "0")
                        ' Every GNRE row carries the entry header's main CFOP, not a per-row
                        ' value.
                        MyXML.WriteElementString("Cfop_Principal", Consulta_Lancamento.Fields("Cd_Cfop_Principal").Value)
                        MyXML.WriteElementString("Cd_Observacao", "")
                        MyXML.WriteElementString("Complemento", "")
                        MyXML.WriteEndElement()
                        MyXML.WriteEndElement()
                        ConsultaFcp.MoveNext()
                    Loop
                End If

                ConsultaFcp.Close()
                ConsultaFcp = Nothing
            End If

            ' Tax section, controlled by X_Impostos. It writes one Lancamento_Imposto element per
            ' row with the tax code and its value at two decimals.
            If Consulta_X_Status_Servidor.Fields("X_Impostos").Value = True Then '' IMPOSTOS
                frm_Principal.st_Status.Text = "Consultando Impostos"
                System.Windows.Forms.Application.DoEvents()

                With ConsultaICMS
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim X_Consulta As String = "Select * From IMPOSTOS_NF_SAIDA Where Cd_Lancamento = " + CStr(Cd_Lancamento)
                    .Open(X_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    X_Consulta = String.Empty
                End With

                If ConsultaICMS.RecordCount > 0 Then
                    ConsultaICMS.MoveFirst()
                    Do While Not ConsultaICMS.EOF
                        NumItemLcto_Produtos = NumItemLcto_Produtos + 1
                        MyXML.WriteStartElement("Lancamento_Imposto")
                        MyXML.WriteAttributeString("Item", CStr(NumItemLcto_Produtos))
                        MyXML.WriteStartElement("Imposto")
                        MyXML.WriteElementString("Cd_Empresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                        MyXML.WriteElementString("Chave_Lancamento", X_Chave_Lancamento)
                        MyXML.WriteElementString("Cd_Imposto", ConsultaICMS.Fields("Cd_Imposto").Value)
                        MyXML.WriteElementString("Valor_Imposto", Replace(Format(CDbl(ConsultaICMS.Fields("Vl_Imposto").Value), "0.00"), ",", "."))
                        MyXML.WriteEndElement()
                        MyXML.WriteEndElement()
                        ConsultaICMS.MoveNext()
                    Loop
                End If

                ConsultaICMS.Close()
                ConsultaICMS = Nothing
            End If

            ' Closes the root. It must come after the last section and before the writer is
            ' closed.
            MyXML.WriteEndElement()

            ' Close flushes the buffered XML to the file and releases it. The read-back below
            ' depends on this having run first.
            MyXML.Close()
            Consulta_Lancamento.Close()
            Consulta_Lancamento = Nothing
            ' The settings recordset is closed only if it is still open.
            If Consulta_X_Status_Servidor.State = ObjectStateEnum.adStateOpen Then Consulta_X_Status_Servidor.Close()
            Consulta_X_Status_Servidor = Nothing
            '------------------------------------------------------------------------------------------------------------

            Dim Documento = ""
            ' The finished file is read back as text and parsed, so the service receives an
            ' XmlNode. A malformed document raises an exception here, which lands in the Catch.
            Dim MyReader As StreamReader = File.OpenText(My.Application.Info.DirectoryPath + "\Xml_Entrada.xml")
            Documento = MyReader.ReadToEnd
            MyReader.Close()

            Dim XmlEnvio As New XmlDocument
            XmlEnvio.LoadXml(Documento)

            Dim xmlNode As XmlNode
            ' Only the root element is passed; it carries every section as children.
            xmlNode = XmlEnvio.DocumentElement

            'Chamada do Serviço
            Dim _soapHeader As New nMivorioTributario.ValidationSoapHeader
            Dim _ServicoMivorio As New nMivorioTributario.Integracao_Mivorio_Tributario

            ' The token from Variaveis.CodTkWs travels in the SOAP header, and the endpoint comes
            ' from Variaveis.Ds_Endereco_WebService at run time. Both must be loaded before this
            ' method is called.
            _soapHeader.DevToken = Variaveis.CodTkWs
            _ServicoMivorio.ValidationSoapHeaderValue = _soapHeader
            _ServicoMivorio.Url = Variaveis.Ds_Endereco_WebService

            frm_Principal.st_Status.Text = "Enviando Nota Fiscal"
            System.Windows.Forms.Application.DoEvents()

            ' This call blocks the UI thread until the service answers. The string it returns
            ' drives the branch below.
            Retorno = _ServicoMivorio.Lancamentos_Fiscal_Saidas(xmlNode)

            ' A reply beginning with "20" counts as success. Characters 20 through 39 of the reply
            ' (Mid is 1-based) are taken as the server's entry code for both the message and the
            ' stored value. Any other reply goes to Trata_Erros with a "Não autorizado" prefix,
            ' and nothing is written back.
            If Mid(Retorno, 1, 2) = "20" Then
                If X_Exportacao_Unica = True Then
                    ' Shown only for single exports; batch runs rely on the status label and the
                    ' stored code instead.
                    Dim Response = MsgBox("Nota enviada com sucesso, código enviado: " + Mid(Retorno, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                frm_Principal.st_Status.Text = "Gravando retorno do servidor na base local"
                ' Single quotes in the returned code are doubled so they stay inside the SQL
                ' literal. GETDATE() stamps the export time from the database server's clock, not
                ' the workstation's.
                ConexaoBd.CnBanco.Execute("Update NFISCAL Set X_Codigo_Lancamento_Servidor_Mivorio_Tributario = '" + Replace(Mid(Retorno, 20, 20), "'", "''") + "', X_Exporta_Nfe_Webservice = GETDATE() Where Cd_Lancamento = " + CStr(Cd_Lancamento))
            Else
                Call Trata_Erros("Não autorizado: " + Retorno, "")
            End If

            ' Clears the status label once the export and write-back are done.
            frm_Principal.st_Status.Text = ""
            System.Windows.Forms.Application.DoEvents()

            ' Paired with the Loading_Inicia call made before the first section.
            Loading_Fim(False)

        Catch ex As Exception
            ' Closing runs in its own Try, so an error from a writer left in a failed state cannot
            ' hide the original exception reported next.
            Try
                MyXML.Close()
                MyXML = Nothing
            Catch ex1 As Exception

            End Try
            ' The logged text combines the exception message, the running method's name obtained
            ' through reflection, and whatever reply had arrived before the failure.
            Call Trata_Erros(ex.Message + " - Modulo: " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " - Retorno: " + Retorno, "")
        End Try
    End Sub

End Class
