' Builds an XML batch describing one freight-transport sale entry, posts it to a tax-integration
' web service, then records the returned key. The single method reads the header from
' Saida_Propria and then each related table in turn. Each table adds one section to an
' XmlTextWriter that writes to a file in the application directory. The file is then closed, read
' back and parsed, and its root node is sent through the generated SOAP proxy. A reply beginning
' "00" triggers an update of the same Saida_Propria row. Shared module state supplies the
' connection CnBanco, the company code, token and service URL in Variaveis, and the status label
' on frm_Principal.
Imports System
Imports System.IO
Imports System.Xml.Serialization
Imports System.Xml
Imports Microsoft.Win32
Imports System.Text
Imports ADODB
Imports System.Web
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Web.UI

Imports System.Web.UI.WebControls
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml.Schema

Partial Public Class Mivorio_Tributario
    ''' <summary>
    ''' Exports the entry identified by Cd_Lancamento. The sections appear inside the
    ''' Lancamentos_Fiscais root in a fixed order: Cabecalho_Documento, Inf_Reg_Analitico,
    ''' Inf_Complemento, Inf_Reg_Analitico_ICMS, Inf_Reg_Analitico_Ipi, Inf_Servico_Ttr,
    ''' Inf_Servico_Nao_Ttr. X_Exportacao_Unica only controls whether the success reply is shown in
    ''' a message box. Failures are reported through Trata_Erros and are not rethrown, so callers
    ''' see no exception.
    ''' </summary>
    Sub LctoFisSai_Conhecimento_Frete(ByVal Cd_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean)
        ' The writer creates or overwrites Arq_XML.xml next to the executable as soon as it is
        ' constructed, so the file exists even if a later query fails. It is declared outside the
        ' Try so the Catch block can still close it and release the file handle.
        Dim sXML As New XmlTextWriter(My.Application.Info.DirectoryPath & "\Arq_XML.xml", System.Text.Encoding.UTF8)
        ' Holds the raw web-service reply. It stays empty until the call returns, so the error
        ' text built in the Catch block includes it only when the failure happens after the call.
        Dim sMensagemRetorno As String = ""
        ' Scratch buffer for the participant document built in the IPI, Servico_Ttr and
        ' Servico_Nao_Ttr loops; each row overwrites it before use.
        Dim ChaveNFe As String = ""
        Try
            Dim xmlDoc As New System.Xml.XmlDocument
            ' Cont_Nota numbers the Inf_Complemento rows and, after a reset to zero, the
            ' Inf_Servico_Ttr rows. Cont_Cpmto_Fin numbers the Inf_Reg_Analitico_Ipi rows and
            ' Cont_Itens numbers the Inf_Servico_Nao_Ttr rows. Each counter is incremented before
            ' its element is written, so NrSeq starts at 1.
            Dim Cont_Nota As Long = 0
            Dim Cont_Itens As Long = 0
            Dim Cont_Itens_Lct As Long = 0
            Dim Cont_Cpmto_Fin As Long = 0

            sXML.WriteStartDocument()
            ' The two attributes on the root identify the operation and layout version to the
            ' receiving service. Every later section is nested inside this element until the
            ' WriteEndElement just before the writer is closed.
            sXML.WriteStartElement("Lancamentos_Fiscais")
            sXML.WriteAttributeString("Nome_Operacao", "Grava_Conhecimento_Transporte")
            sXML.WriteAttributeString("Versao_Layout", "1")

            frm_Principal.st_Status.Text = "Processando Inf Nota Fiscais de Entrada..."
            ' Pumps the message queue so the status text repaints while the rest of this method
            ' runs synchronously on the UI thread.
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Dim Rst_Cadastro As New ADODB.Recordset
            Rst_Cadastro.ActiveConnection = CnBanco
            ' A client-side cursor makes ADO fetch the rows up front. That is what lets
            ' RecordCount report a real row count in the later sections instead of -1.
            Rst_Cadastro.CursorLocation = CursorLocationEnum.adUseClient
            Dim Select_Rst_Cadastro As String = "Select Cd_Empresa,Documento,Cd_Multi_Empresa as 'Codigo_Filial',Data_Emissao,Tipo_Nfe,Serie,Cd_Fornecedor,Vr_Total_Produtos,Vr_Total_Nota,Ds_Observacao_2,Observacao_Interna,Finalidade_Devolucao,Chave_Acesso,Mensagem_Nota,Cd_Fornecedor_Transportadora,Ds_Veiculo,Placa_Veiculo,Uf_Veiculo,Vr_Frete,Qt_Volumes,Vr_Base_Icms,Vr_Icms,Vr_Base_Red_Icms,Vr_Base_Subs_Icms,Vr_Icms_Subs,Vr_Ipi,Vr_Pis,Vr_Cofins, Fl_Lct_Nota_Diferenca,Aliquota_Icms,Digitador,Data_Digitacao,Nr_Lote,Documento_Referencia_Exportacao,Chave_Acesso_DRE,Cd_Lancamento From Saida_Propria where CD_Lancamento = " & Cd_Lancamento
            ' ***************************************************************
            ' ************ SE HOUVER ALTERACOES EM QUALQUER TAG  ************
            ' ********** ALTERAR TAMBEM NO WEBSERVICE DO MIVORIO ************
            ' ***************************************************************
            Rst_Cadastro.Open(Select_Rst_Cadastro, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Select_Rst_Cadastro = String.Empty

            sXML.WriteStartElement("Cabecalho_Documento")
            ' Header fields are written straight from the first row returned. Columns guarded with
            ' IsDBNull are written as empty elements when null, so the element is present either
            ' way. Unguarded columns are passed as they come.
            sXML.WriteElementString("Documento", Rst_Cadastro.Fields("Documento").Value)
            sXML.WriteElementString("Cd_Empresa", Rst_Cadastro.Fields("Cd_Empresa").Value)
            sXML.WriteElementString("Codigo_Filial", Rst_Cadastro.Fields("Codigo_Filial").Value)
            sXML.WriteElementString("Data_Emissao", Rst_Cadastro.Fields("Data_Emissao").Value)
            sXML.WriteElementString("Tipo_Nfe", Rst_Cadastro.Fields("Tipo_Nfe").Value)
            If Not IsDBNull(Rst_Cadastro.Fields("Serie").Value) Then
                sXML.WriteElementString("Serie", Rst_Cadastro.Fields("Serie").Value)
            Else
                sXML.WriteElementString("Serie", "")
            End If
            sXML.WriteElementString("Cd_Fornecedor", Rst_Cadastro.Fields("Cd_Fornecedor").Value)
            sXML.WriteElementString("Vr_Total_Produtos", Rst_Cadastro.Fields("Vr_Total_Produtos").Value)
            sXML.WriteElementString("Vr_Total_Nota", Rst_Cadastro.Fields("Vr_Total_Nota").Value)
            If Not IsDBNull(Rst_Cadastro.Fields("Ds_Observacao_2").Value) Then
                sXML.WriteElementString("Ds_Observacao_2", Rst_Cadastro.Fields("Ds_Observacao_2").Value)
            Else
                sXML.WriteElementString("Ds_Observacao_2", "")
            End If
            If Not IsDBNull(Rst_Cadastro.Fields("Observacao_Interna").Value) Then
                sXML.WriteElementString("Observacao_Interna", Rst_Cadastro.Fields("Observacao_Interna").Value)
            Else
                sXML.WriteElementString("Observacao_Interna", "")
            End If
            sXML.WriteElementString("Finalidade_Devolucao", Rst_Cadastro.Fields("Finalidade_Devolucao").Value)
            If Not IsDBNull(Rst_Cadastro.Fields("Chave_Acesso").Value) Then
                sXML.WriteElementString("Chave_Acesso", Rst_Cadastro.Fields("Chave_Acesso").Value)
            Else
                sXML.WriteElementString("Chave_Acesso", "")
            End If
            sXML.WriteElementString("Fl_Lct_Nota_Diferenca", Rst_Cadastro.Fields("Fl_Lct_Nota_Diferenca").Value)
            ' When the entry is flagged as a difference note, the Finalidade_Devolucao value is
            ' repeated under Finalidade_Nota_Diferenca. Otherwise that element is written empty.
            If Rst_Cadastro.Fields("Fl_Lct_Nota_Diferenca").Value = True Then
                sXML.WriteElementString("Finalidade_Nota_Diferenca", Rst_Cadastro.Fields("Finalidade_Devolucao").Value)
            Else
                sXML.WriteElementString("Finalidade_Nota_Diferenca", "")
            End If
            If Not IsDBNull(Rst_Cadastro.Fields("Digitador").Value) Then
                sXML.WriteElementString("Digitador", Rst_Cadastro.Fields("Digitador").Value)
            Else
                sXML.WriteElementString("Digitador", "")
            End If
            If Not IsDBNull(Rst_Cadastro.Fields("Documento_Referencia_Exportacao").Value) Then
                sXML.WriteElementString("Documento_Referencia_Exportacao", Rst_Cadastro.Fields("Documento_Referencia_Exportacao").Value)
            Else
                sXML.WriteElementString("Documento_Referencia_Exportacao", "")
            End If
            If Not IsDBNull(Rst_Cadastro.Fields("Chave_Acesso_DRE").Value) Then
                sXML.WriteElementString("Chave_Acesso_DRE", Rst_Cadastro.Fields("Chave_Acesso_DRE").Value)
            Else
                sXML.WriteElementString("Chave_Acesso_DRE", "")
            End If
            sXML.WriteElementString("Nr_Lote", Rst_Cadastro.Fields("Nr_Lote").Value)
            sXML.WriteEndElement()

            ' Each section opens its own recordset on the shared CnBanco connection, and this one
            ' is released before the next is opened.
            Rst_Cadastro.Close()
            Rst_Cadastro = Nothing

            ' ******************************************************************************************************************
            ' *************************************** Inicio Inf Reg Analitico *************************************************
            ' ******************************************************************************************************************
            frm_Principal.st_Status.Text = "Processando Inf Reg Analitico..."
            Application.DoEvents()

            Dim Rst_Reg_Analitico As New ADODB.Recordset
            Rst_Reg_Analitico.ActiveConnection = CnBanco
            Rst_Reg_Analitico.CursorLocation = CursorLocationEnum.adUseClient
            Dim Select_Rst_Reg_Analitico As String = "Select Cd_Item_Nfe,Nr_Documento From Saida_Propria_Item where CD_Lancamento = " & Cd_Lancamento
            Rst_Reg_Analitico.Open(Select_Rst_Reg_Analitico, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Select_Rst_Reg_Analitico = String.Empty

            ' Only the row the cursor sits on after Open is written. There is no loop here, so
            ' this section produces a single Inf_Reg_Analitico element.
            sXML.WriteStartElement("Inf_Reg_Analitico")
            sXML.WriteElementString("Cd_Item_Nfe", Rst_Reg_Analitico.Fields("Cd_Item_Nfe").Value)
            sXML.WriteElementString("Documento", Rst_Reg_Analitico.Fields("Nr_Documento").Value)
            sXML.WriteEndElement()

            Rst_Reg_Analitico.Close()
            Rst_Reg_Analitico = Nothing

            ' ******************************************************************************************************************
            ' *************************************** FIM Inf Reg Analitico ****************************************************
            ' ******************************************************************************************************************


            ' ******************************************************************************************************************
            ' *************************************** Inicio Inf Complemento ***************************************************
            ' ******************************************************************************************************************
            frm_Principal.st_Status.Text = "Processando Inf Complemento..."
            Application.DoEvents()
#Region "Inf Complemento"
            Dim Rst_Inf_Complemento As New ADODB.Recordset
            Rst_Inf_Complemento.ActiveConnection = CnBanco
            Rst_Inf_Complemento.CursorLocation = CursorLocationEnum.adUseClient
            Dim Select_Rst_Inf_Complemento As String = "Select * From Saida_Conhecimento_Frete_Notas where CD_Lancamento = " & Cd_Lancamento & " ORDER BY Cd_Item"
            Rst_Inf_Complemento.Open(Select_Rst_Inf_Complemento, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Select_Rst_Inf_Complemento = String.Empty

            ' RecordCount is checked first, so an entry without linked notes skips the loop and
            ' produces no Inf_Complemento elements. The query orders by Cd_Item, so NrSeq follows
            ' item order.
            If Rst_Inf_Complemento.RecordCount > 0 Then
                Rst_Inf_Complemento.MoveFirst()

                Do While Not Rst_Inf_Complemento.EOF
                    Cont_Nota = Cont_Nota + 1
                    sXML.WriteStartElement("Inf_Complemento")
                    ' NrSeq is the running position within this section; for example, the third
                    ' note row gets NrSeq 3.
                    sXML.WriteAttributeString("NrSeq", Cont_Nota)
                    sXML.WriteStartElement("Nota_Fiscal")
                    sXML.WriteElementString("Codigo_Empresa_Mivorio_Tributario", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                    sXML.WriteElementString("Cd_Item_Nota", Rst_Inf_Complemento.Fields("Cd_Item").Value)
                    sXML.WriteElementString("Documento", Rst_Inf_Complemento.Fields("Nr_Nota").Value)
                    sXML.WriteElementString("Item_Nota", Rst_Inf_Complemento.Fields("Cd_Item").Value)
                    ' A non-numeric series falls back to "001". That includes a null column, since
                    ' IsNumeric returns False for DBNull.
                    If IsNumeric(Rst_Inf_Complemento.Fields("Serie_Nota").Value) Then
                        sXML.WriteElementString("Serie_Nota", Rst_Inf_Complemento.Fields("Serie_Nota").Value)
                    Else
                        sXML.WriteElementString("Serie_Nota", "001")
                    End If
                    If Not IsDBNull(Rst_Inf_Complemento.Fields("Dt_Emissao_Nota").Value) Then
                        ' Dt_Emissao_Nota is treated as an eight-character year-month-day string
                        ' and re-punctuated with dots by slicing positions 1-4, 5-6 and 7-8. For
                        ' example, "12345678" becomes "1234.56.78".
                        sXML.WriteElementString("Data_Emissao_Nota", Mid(Rst_Inf_Complemento.Fields("Dt_Emissao_Nota").Value, 1, 4) & "." & Mid(Rst_Inf_Complemento.Fields("Dt_Emissao_Nota").Value, 5, 2) & "." & Mid(Rst_Inf_Complemento.Fields("Dt_Emissao_Nota").Value, 7, 2))
                    Else
                        sXML.WriteElementString("Data_Emissao_Nota", "")
                    End If
                    sXML.WriteElementString("Cfop", Rst_Inf_Complemento.Fields("Cd_Cfop").Value)
                    sXML.WriteElementString("Vr_Nota", Rst_Inf_Complemento.Fields("Vr_Total_Nota_Transportada").Value)
                    sXML.WriteEndElement()
                    sXML.WriteEndElement()

                    Rst_Inf_Complemento.MoveNext()
                Loop
            End If

            Rst_Inf_Complemento.Close()
            Rst_Inf_Complemento = Nothing
            ' Resetting Cont_Nota lets the Inf_Servico_Ttr section reuse the counter and number
            ' its own rows from 1.
            Cont_Nota = 0
#End Region
            ' ******************************************************************************************************************
            ' *************************************** FIM Inf Complemento ******************************************************
            ' ******************************************************************************************************************

            ' ******************************************************************************************************************
            ' ********************************* Inicio Inf Reg Analitico ICMS **************************************************
            ' ******************************************************************************************************************
            frm_Principal.st_Status.Text = "Processando Inf Reg Analitico ICMS..."
            Application.DoEvents()

            Dim Rst_Reg_Analitico_Icms As New ADODB.Recordset
            ' These start as the string "0" so the ICMS section has values even if no branch below
            ' changes them. C_Cliente_Fornecedor is also reused by the three later sections, so
            ' all of them get "0" when there are no freight item rows.
            Dim C_Cliente_Fornecedor As String = "0"
            Dim C_Vr_Isentas As String = "0"
            Dim C_Vr_Outras As String = "0"
            Rst_Reg_Analitico_Icms.ActiveConnection = CnBanco
            Rst_Reg_Analitico_Icms.CursorLocation = CursorLocationEnum.adUseClient
            ' The same Saida_Conhecimento_Frete_Itens query is opened three times, here and again
            ' for the IPI and Servico_Ttr sections, each with its own cursor. This recordset stays
            ' open until after the writer is closed, because the later sections read DataEmissao
            ' from it.
            Dim Select_Rst_Reg_Analitico_Icms As String = "Select *,'' as 'Tarifa_Peso',IsNull(Aliquota_Pis_Produtos,0) as 'Aliquota_PIS' from Saida_Conhecimento_Frete_Itens where Cd_Lancamento = " & Cd_Lancamento
            ' ***************************************************************
            ' ************ SE HOUVER ALTERACOES EM QUALQUER TAG  ************
            ' ********** ALTERAR TAMBEM NO WEBSERVICE DO MIVORIO ************
            ' ***************************************************************
            Rst_Reg_Analitico_Icms.Open(Select_Rst_Reg_Analitico_Icms, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Select_Rst_Reg_Analitico_Icms = String.Empty

            ' Only the first item row is used, so this section yields at most one
            ' Inf_Reg_Analitico_ICMS element. The participant code is the customer/supplier code
            ' with a "C" prefix; for example, code 57 becomes "C57".
            If Rst_Reg_Analitico_Icms.RecordCount > 0 Then
                C_Cliente_Fornecedor = "C" & Rst_Reg_Analitico_Icms.Fields("Cd_Cliente_Fornecedor").Value

                ' When no ICMS is charged, the full service value goes to Vr_Isentas; when ICMS is
                ' charged, Vr_Outras stays 0. Tipo_Servico 4 then forces both to 0. For example, a
                ' Tipo_Servico 4 row with Vr_Icms 0 and Vr_Servico 150 still writes 0 for both.
                If Rst_Reg_Analitico_Icms.Fields("Vr_Icms").Value = 0 Then
                    C_Vr_Isentas = Rst_Reg_Analitico_Icms.Fields("Vr_Servico").Value
                Else
                    C_Vr_Outras = 0
                End If

                If Rst_Reg_Analitico_Icms.Fields("Tipo_Servico").Value = 4 Then
                    C_Vr_Isentas = 0
                    C_Vr_Outras = 0
                End If

                sXML.WriteStartElement("Inf_Reg_Analitico_ICMS")
                sXML.WriteElementString("Cliente_Fornecedor", C_Cliente_Fornecedor)
                sXML.WriteElementString("Codigo_Empresa_Mivorio_Tributario", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                sXML.WriteElementString("Cd_Lancamento_Item", Rst_Reg_Analitico_Icms.Fields("Cd_Lancamento").Value)
                sXML.WriteElementString("SubTipo_Documento", Rst_Reg_Analitico_Icms.Fields("SubTipo_Documento").Value)
                sXML.WriteElementString("Nr_Documento", Trim(Rst_Reg_Analitico_Icms.Fields("Cd_Conhecimento").Value))
                sXML.WriteElementString("Nr_Conhecimento", Rst_Reg_Analitico_Icms.Fields("Cd_Conhecimento").Value)
                ' A series stored as the word "UNICA" is shortened to "U"; any other series passes
                ' through unchanged.
                If Rst_Reg_Analitico_Icms.Fields("Serie").Value = "UNICA" Then
                    sXML.WriteElementString("Serie_Conhecimento", "U")
                Else
                    sXML.WriteElementString("Serie_Conhecimento", Rst_Reg_Analitico_Icms.Fields("Serie").Value)
                End If
                sXML.WriteElementString("Modelo", Rst_Reg_Analitico_Icms.Fields("Modelo_Documento").Value)
                sXML.WriteElementString("Cd_Natureza", Rst_Reg_Analitico_Icms.Fields("Natureza_Operacao").Value)
                ' CDate parses the stored value with the current culture, and Format re-emits it
                ' as yyyy-MM-dd.
                sXML.WriteElementString("Data_Emissao_Conhecimento", Format(CDate(Rst_Reg_Analitico_Icms.Fields("DataEmissao").Value), "yyyy-MM-dd"))
                ' Only Tipo_Servico 2 sends the ICMS base, value and rate; every other service
                ' type writes "0" for all three. The same test later picks Tipo_Cte "0" or "9" and
                ' Fl_Substituicao "0" or "1".
                If Rst_Reg_Analitico_Icms.Fields("Tipo_Servico").Value = 2 Then
                    sXML.WriteElementString("Base_Icms", CStr(CDbl(Rst_Reg_Analitico_Icms.Fields("Vr_Servico").Value)))
                Else
                    sXML.WriteElementString("Base_Icms", "0")
                End If
                If Rst_Reg_Analitico_Icms.Fields("Tipo_Servico").Value = 2 Then
                    sXML.WriteElementString("Valor_Icms", CStr(CDbl(Rst_Reg_Analitico_Icms.Fields("Vr_Icms").Value)))
                Else
                    sXML.WriteElementString("Valor_Icms", "0")
                End If
                If Rst_Reg_Analitico_Icms.Fields("Tipo_Servico").Value = 2 Then
                    sXML.WriteElementString("Aliquota_Icms", CStr(CDbl(Rst_Reg_Analitico_Icms.Fields("Pc_Icms").Value)))
                Else
                    sXML.WriteElementString("Aliquota_Icms", "0")
                End If
                sXML.WriteElementString("Vr_Outras", C_Vr_Outras)
                sXML.WriteElementString("Vr_Isentas", C_Vr_Isentas)
                ' Situacao "N" is the only value mapped to not cancelled; any other value writes
                ' Cancelado "1".
                If Rst_Reg_Analitico_Icms.Fields("Situacao").Value = "N" Then
                    sXML.WriteElementString("Cancelado", "0")
                Else
                    sXML.WriteElementString("Cancelado", "1")
                End If
                sXML.WriteElementString("Vr_Desp_Acessorias", "0")
                sXML.WriteElementString("Cd_Municipio_Origem", Rst_Reg_Analitico_Icms.Fields("Cd_Municipio_Origem_Prestacao").Value)
                sXML.WriteElementString("Lote", Rst_Reg_Analitico_Icms.Fields("Nr_Lote").Value)
                sXML.WriteElementString("Cd_Municipio_Destino", Rst_Reg_Analitico_Icms.Fields("Cd_Municipio_Destino_Prestacao").Value)
                sXML.WriteElementString("Uf_Origem", Rst_Reg_Analitico_Icms.Fields("Uf_Origem_Prestacao").Value)
                sXML.WriteElementString("Uf_Destino", Rst_Reg_Analitico_Icms.Fields("Uf_Destino_Prestacao").Value)
                sXML.WriteElementString("Vr_Pis", Rst_Reg_Analitico_Icms.Fields("Vr_Pis").Value)
                sXML.WriteElementString("Cd_Cst_Pis_Cofins", Rst_Reg_Analitico_Icms.Fields("Cd_Cst_Pis_Cofins").Value)
                sXML.WriteElementString("Aliquota_Pis", Rst_Reg_Analitico_Icms.Fields("Aliquota_Pis_Produtos").Value)
                sXML.WriteElementString("Vr_Cofins", Rst_Reg_Analitico_Icms.Fields("Vr_Cofins").Value)
                sXML.WriteElementString("Aliquota_Cofins", Rst_Reg_Analitico_Icms.Fields("Aliquota_Cofins_Produtos").Value)
                sXML.WriteElementString("Inf_Reg_Analitico", "S")
                If Not IsDBNull(Rst_Reg_Analitico_Icms.Fields("Observacao").Value) Then
                    sXML.WriteElementString("Observacao", Rst_Reg_Analitico_Icms.Fields("Observacao").Value)
                Else
                    sXML.WriteElementString("Observacao", "")
                End If
                If Not IsDBNull(Rst_Reg_Analitico_Icms.Fields("Chave_Acesso_Cte").Value) Then
                    sXML.WriteElementString("Chave_Acesso_Conhecimento", Rst_Reg_Analitico_Icms.Fields("Chave_Acesso_Cte").Value)
                Else
                    sXML.WriteElementString("Chave_Acesso_Conhecimento", "")
                End If
                sXML.WriteElementString("Cd_Modalidade_Frete", Rst_Reg_Analitico_Icms.Fields("Modalidade_Frete").Value)
                sXML.WriteElementString("Tipo_Tomador", Rst_Reg_Analitico_Icms.Fields("Tomador").Value)
                If Rst_Reg_Analitico_Icms.Fields("Tipo_Servico").Value = 2 Then
                    sXML.WriteElementString("Tipo_Cte", "0")
                Else
                    sXML.WriteElementString("Tipo_Cte", "9")
                End If
                If Rst_Reg_Analitico_Icms.Fields("Tipo_Servico").Value = 2 Then
                    sXML.WriteElementString("Fl_Substituicao", "0")
                Else
                    sXML.WriteElementString("Fl_Substituicao", "1")
                End If
                sXML.WriteElementString("Base_Icms_Substituicao", "0")
                sXML.WriteElementString("Vr_Icms_Substituto", "0")
                sXML.WriteElementString("Placa_Veiculo", Rst_Reg_Analitico_Icms.Fields("Placa_Veiculo_Cte").Value)
                ' When Cd_Remetente is present, the element gets the customer/supplier code
                ' computed above; Cd_Remetente itself only decides whether the element is filled
                ' or left empty.
                If Not IsDBNull(Rst_Reg_Analitico_Icms.Fields("Cd_Remetente").Value) Then
                    sXML.WriteElementString("Cliente_Fornecedor_Remetente", C_Cliente_Fornecedor)
                Else
                    sXML.WriteElementString("Cliente_Fornecedor_Remetente", "")
                End If
                ' Toll, accessory expenses and the substitution base and amount are fixed at "0",
                ' and Modal is fixed at "01" in this section.
                sXML.WriteElementString("Vr_Pedagio", "0")
                sXML.WriteElementString("Modal", "01")
                sXML.WriteEndElement()
            End If

            ' ******************************************************************************************************************
            ' ********************************* FIM Inf Reg Analitico ICMS *****************************************************
            ' ******************************************************************************************************************

            ' ******************************************************************************************************************
            ' *************************************** Inicio Inf Reg IPI *******************************************************
            ' ******************************************************************************************************************
            frm_Principal.st_Status.Text = "Processando Inf Reg Analitico IPI..."
            Application.DoEvents()

            Dim Rst_Reg_Analitico_Ipi As New ADODB.Recordset
            Dim C_Vr_Isentas_Item As String = "0"
            Dim C_Vr_Outras_Item As String = "0"
            Rst_Reg_Analitico_Ipi.ActiveConnection = CnBanco
            Rst_Reg_Analitico_Ipi.CursorLocation = CursorLocationEnum.adUseClient
            Dim Select_Rst_Reg_Analitico_Ipi As String = "Select *,'' as 'Tarifa_Peso',IsNull(Aliquota_Pis_Produtos,0) as 'Aliquota_PIS' from Saida_Conhecimento_Frete_Itens where Cd_Lancamento = " & Cd_Lancamento
            ' ***************************************************************
            ' ************ SE HOUVER ALTERACOES EM QUALQUER TAG  ************
            ' ********** ALTERAR TAMBEM NO WEBSERVICE DO MIVORIO ************
            ' ***************************************************************
            Rst_Reg_Analitico_Ipi.Open(Select_Rst_Reg_Analitico_Ipi, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Select_Rst_Reg_Analitico_Ipi = String.Empty

            If Rst_Reg_Analitico_Ipi.RecordCount > 0 Then
                Rst_Reg_Analitico_Ipi.MoveFirst()
                Do While Not Rst_Reg_Analitico_Ipi.EOF

                    ' Splits each item into Isentas and Outras. When the ICMS base equals the
                    ' total, both are 0. Otherwise the difference goes to isentas if Fl_Isento is
                    ' 1, else to outras. For example, total 100 and base 80 with Fl_Isento 1 gives
                    ' isentas 20 and outras 0. Both variables are assigned on every row, so
                    ' nothing carries over from the previous item.
                    If Rst_Reg_Analitico_Ipi.Fields("Vr_Base_Icms").Value = Rst_Reg_Analitico_Ipi.Fields("Vr_Total_Prestacao").Value Then
                        C_Vr_Isentas_Item = 0
                        C_Vr_Outras_Item = 0
                    End If

                    If Rst_Reg_Analitico_Ipi.Fields("Vr_Base_Icms").Value <> Rst_Reg_Analitico_Ipi.Fields("Vr_Total_Prestacao").Value Then
                        If Rst_Reg_Analitico_Ipi.Fields("Fl_Isento").Value = 1 Then
                            ' Assigning the numeric difference to a String converts it with the
                            ' current culture. That is why these values later go through Replace,
                            ' which turns a decimal comma into a dot.
                            C_Vr_Isentas_Item = Rst_Reg_Analitico_Ipi.Fields("Vr_Total_Prestacao").Value - Rst_Reg_Analitico_Ipi.Fields("Vr_Base_Icms").Value
                            C_Vr_Outras_Item = 0
                        Else
                            C_Vr_Outras_Item = Rst_Reg_Analitico_Ipi.Fields("Vr_Total_Prestacao").Value - Rst_Reg_Analitico_Ipi.Fields("Vr_Base_Icms").Value
                            C_Vr_Isentas_Item = 0
                        End If
                    End If

                    Cont_Cpmto_Fin = Cont_Cpmto_Fin + 1
                    sXML.WriteStartElement("Inf_Reg_Analitico_Ipi")
                    sXML.WriteAttributeString("NrSeq", Cont_Cpmto_Fin)
                    sXML.WriteStartElement("Participante")
                    sXML.WriteElementString("Codigo_Empresa_Mivorio_Tributario", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                    sXML.WriteElementString("Cd_Lancamento_Item", Rst_Reg_Analitico_Ipi.Fields("Cd_Lancamento").Value)
                    sXML.WriteElementString("Cliente_Fornecedor", C_Cliente_Fornecedor)

                    ' The participant document starts as the tomador registration with its dots
                    ' stripped. The sender complement is appended when Tomador is 0, or the
                    ' recipient complement when it is 1 or 2; any other value appends nothing.
                    ' Hyphens are stripped last, so "AB.CD" plus "-EF" yields "ABCDEF".
                    ChaveNFe = Replace(Rst_Reg_Analitico_Ipi.Fields("Inscricao_Tomador").Value, ".", "")
                    Select Case Rst_Reg_Analitico_Ipi.Fields("Tomador").Value
                        Case 0
                            ChaveNFe = ChaveNFe & Rst_Reg_Analitico_Ipi.Fields("Complemento_Remetente").Value
                        Case 1
                            ChaveNFe = ChaveNFe & Rst_Reg_Analitico_Ipi.Fields("Complemento_Destinatario").Value
                        Case 2
                            ChaveNFe = ChaveNFe & Rst_Reg_Analitico_Ipi.Fields("Complemento_Destinatario").Value
                    End Select
                    ChaveNFe = Replace(ChaveNFe, "-", "")

                    sXML.WriteElementString("Cnpj_Cpf", ChaveNFe)
                    sXML.WriteElementString("Fl_Tomador", "1")
                    ' Amounts get two decimals, and any comma is replaced with a dot so the XML
                    ' uses a dot separator regardless of regional settings. For example, 1234.5
                    ' formats as "1234,50" under a comma culture and is sent as "1234.50". The
                    ' format has no grouping, so the only comma is the decimal one.
                    sXML.WriteElementString("Vr_Receber", Replace(Format(CDbl(Rst_Reg_Analitico_Ipi.Fields("Vr_Receber").Value), "0.00"), ",", "."))
                    ' The emission date comes from the ICMS recordset, which means the first item
                    ' row, not the current IPI row. This read is one reason that recordset must
                    ' stay open.
                    sXML.WriteElementString("Dt_Emissao", Format(CDate(Rst_Reg_Analitico_Icms.Fields("DataEmissao").Value), "yyyy-MM-dd"))
                    sXML.WriteElementString("Vr_Total_Prestacao", Replace(Format(CDbl(Rst_Reg_Analitico_Ipi.Fields("Vr_Total_Prestacao").Value), "0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Base_Calculo", Replace(Format(CDbl(Rst_Reg_Analitico_Ipi.Fields("Vr_Base_Icms").Value), "0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Icms_Prestacao", Replace(Format(CDbl(Rst_Reg_Analitico_Ipi.Fields("Vr_Icms_Prestacao").Value), "0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Isentas_Icms", Replace(C_Vr_Isentas_Item, ",", "."))
                    sXML.WriteElementString("Vr_Outras_Icms", Replace(C_Vr_Outras_Item, ",", "."))
                    ' The IPI value and the item observation are constants in this section.
                    sXML.WriteElementString("Vr_Ipi", "0")
                    sXML.WriteElementString("Observacao_Item", "")
                    sXML.WriteEndElement()
                    sXML.WriteEndElement()

                    Rst_Reg_Analitico_Ipi.MoveNext()
                Loop
            End If

            Rst_Reg_Analitico_Ipi.Close()
            Rst_Reg_Analitico_Ipi = Nothing
            ' ******************************************************************************************************************
            ' *************************************** FIM Inf Reg Analitico Ipi ************************************************
            ' ******************************************************************************************************************

            ' ******************************************************************************************************************
            ' *************************************** Inicio Inf Servico/Ttr ***************************************************
            ' ******************************************************************************************************************
            frm_Principal.st_Status.Text = "Processando Inf Servico/Ttr..."
            Application.DoEvents()

            Dim Rst_Servico_Ttr As New ADODB.Recordset
            ' These are declared As String but initialised from the number 0, which VB converts to
            ' "0".
            Dim C_Vr_Isentas_Servico As String = 0
            Dim C_Vr_Outras_Servico As String = 0
            Dim C_Vr_Isentas_Ipi As String = 0
            Dim C_Vr_Outras_Ipi As String = 0
            Rst_Servico_Ttr.ActiveConnection = CnBanco
            Rst_Servico_Ttr.CursorLocation = CursorLocationEnum.adUseClient
            Dim Select_Rst_Servico_Ttr As String = "Select *,'' as 'Tarifa_Peso',IsNull(Aliquota_Pis_Produtos,0) as 'Aliquota_PIS' from Saida_Conhecimento_Frete_Itens where Cd_Lancamento = " & Cd_Lancamento
            ' ***************************************************************
            ' ************ SE HOUVER ALTERACOES EM QUALQUER TAG  ************
            ' ********** ALTERAR TAMBEM NO WEBSERVICE DO MIVORIO ************
            ' ***************************************************************
            Rst_Servico_Ttr.Open(Select_Rst_Servico_Ttr, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Select_Rst_Servico_Ttr = String.Empty

            If Rst_Servico_Ttr.RecordCount > 0 Then
                Rst_Servico_Ttr.MoveFirst()
                Do While Not Rst_Servico_Ttr.EOF

                    ' Applies the same Isentas/Outras rule as the IPI section, but against
                    ' Vr_Servico instead of Vr_Total_Prestacao. For example, service 200 and base
                    ' 150 with Fl_Isento 0 gives outras 50 and isentas 0.
                    If Rst_Servico_Ttr.Fields("Vr_Base_Icms").Value = Rst_Servico_Ttr.Fields("Vr_Servico").Value Then
                        C_Vr_Isentas_Servico = 0
                        C_Vr_Outras_Servico = 0
                    End If

                    If Rst_Servico_Ttr.Fields("Vr_Base_Icms").Value <> Rst_Servico_Ttr.Fields("Vr_Servico").Value Then
                        If Rst_Servico_Ttr.Fields("Fl_Isento").Value = 1 Then
                            C_Vr_Isentas_Servico = Rst_Servico_Ttr.Fields("Vr_Servico").Value - Rst_Servico_Ttr.Fields("Vr_Base_Icms").Value
                            C_Vr_Outras_Servico = 0
                        Else
                            C_Vr_Outras_Servico = Rst_Servico_Ttr.Fields("Vr_Servico").Value - Rst_Servico_Ttr.Fields("Vr_Base_Icms").Value
                            C_Vr_Isentas_Servico = 0
                        End If
                    End If

                    ' A separate pair for the IPI columns: when no ICMS is charged, the whole
                    ' service value is reported under Vr_Outras_Ipi; otherwise both are 0.
                    If Rst_Servico_Ttr.Fields("Vr_Icms").Value = 0 Then
                        C_Vr_Outras_Ipi = Rst_Servico_Ttr.Fields("Vr_Servico").Value
                        C_Vr_Isentas_Ipi = 0
                    Else
                        C_Vr_Isentas_Ipi = 0
                        C_Vr_Outras_Ipi = 0
                    End If

                    Cont_Nota = Cont_Nota + 1
                    sXML.WriteStartElement("Inf_Servico_Ttr")
                    sXML.WriteAttributeString("NrSeq", Cont_Nota)
                    sXML.WriteStartElement("Servico")
                    sXML.WriteElementString("Codigo_Empresa_Mivorio_Tributario", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                    sXML.WriteElementString("Cd_Lancamento_Item", Rst_Servico_Ttr.Fields("Cd_Lancamento").Value)
                    sXML.WriteElementString("Cliente_Fornecedor", C_Cliente_Fornecedor)
                    sXML.WriteElementString("Dt_Emissao", Format(CDate(Rst_Reg_Analitico_Icms.Fields("DataEmissao").Value), "yyyy-MM-dd"))
                    ' Codigo_Filial here carries the running row counter, so it matches the NrSeq
                    ' attribute of the same element, not a branch code from the database.
                    sXML.WriteElementString("Codigo_Filial", Cont_Nota)
                    sXML.WriteElementString("Nr_Item", Rst_Servico_Ttr.Fields("Cd_Item").Value)

                    ChaveNFe = Replace(Rst_Servico_Ttr.Fields("Inscricao_Tomador").Value, ".", "")
                    Select Case Rst_Servico_Ttr.Fields("Tomador").Value
                        Case 0
                            ChaveNFe = ChaveNFe & Rst_Servico_Ttr.Fields("Complemento_Remetente").Value
                        Case 1
                            ChaveNFe = ChaveNFe & Rst_Servico_Ttr.Fields("Complemento_Destinatario").Value
                        Case 2
                            ChaveNFe = ChaveNFe & Rst_Servico_Ttr.Fields("Complemento_Destinatario").Value
                    End Select
                    ChaveNFe = Replace(ChaveNFe, "-", "")

                    sXML.WriteElementString("Participante", ChaveNFe)
                    sXML.WriteElementString("Unidade_Medida_Servico_Prestado", Rst_Servico_Ttr.Fields("Unidade_Medida_Servico_Prestado").Value)
                    sXML.WriteElementString("Cfop", Rst_Servico_Ttr.Fields("Cd_Cfop").Value)
                    sXML.WriteElementString("Fl_Tributado", "1")
                    ' "#0.00" keeps at least one integer digit and exactly two decimals, so 0.5
                    ' prints as "0.50" before the comma-to-dot swap.
                    sXML.WriteElementString("Vr_Servico", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Servico").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Contabil", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Servico").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Base_Icms_Item", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Base_Icms").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Receber_Item", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Receber").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Icms_Item", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Icms_Prestacao").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Isentas_Item", Replace(C_Vr_Isentas_Servico, ",", "."))
                    sXML.WriteElementString("Vr_Outras_Item", Replace(C_Vr_Outras_Servico, ",", "."))
                    sXML.WriteElementString("Vr_Icms_Servico", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Icms").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Desconto", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Desconto").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Aliquota_Icms", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Pc_Icms").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Isentas_Ipi", Replace(C_Vr_Isentas_Ipi, ",", "."))
                    sXML.WriteElementString("Vr_Outras_Ipi", Replace(C_Vr_Outras_Ipi, ",", "."))
                    sXML.WriteElementString("Vr_Base_Ipi", "0")
                    sXML.WriteElementString("Aliquota_Ipi", "0")
                    sXML.WriteElementString("Vr_Ipi_Item", "0")
                    sXML.WriteElementString("Vr_Base_St", "0")
                    sXML.WriteElementString("Vr_Icms_St", "0")
                    sXML.WriteElementString("Vr_Base_Calculo_Pis_Transporte", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Base_Pis").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Deducao", "0")
                    sXML.WriteElementString("Vr_Base_Calculo_Cofins_Transporte", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Base_Cofins").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Pis", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Pis").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Cofins_Transporte", Replace(Format(CDbl(Rst_Servico_Ttr.Fields("Vr_Cofins").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Cd_Cst_Pis", Rst_Servico_Ttr.Fields("Cd_Cst_Pis_Transporte").Value)
                    sXML.WriteElementString("Cd_Cst_Cofins", Rst_Servico_Ttr.Fields("Cst_Cofins").Value)
                    sXML.WriteElementString("Cd_Natureza_Receita", "")
                    ' An account code is sent only when there is a COFINS base; a zero base writes
                    ' an empty Cd_Cta_Contabil.
                    If Rst_Servico_Ttr.Fields("Vr_Base_Cofins").Value = 0 Then
                        sXML.WriteElementString("Cd_Cta_Contabil", "")
                    Else
                        sXML.WriteElementString("Cd_Cta_Contabil", Rst_Servico_Ttr.Fields("Cd_Cta_Contabil").Value)
                    End If
                    sXML.WriteElementString("Cd_Centro_Custo", "")
                    ' Rates are written as stored, with only a decimal comma swapped for a dot;
                    ' they do not get the two-decimal formatting used for amounts.
                    sXML.WriteElementString("Aliquota_Pis_Transporte", Replace(Rst_Servico_Ttr.Fields("Aliquota_Pis_Produtos").Value, ",", "."))
                    sXML.WriteElementString("Aliquota_Cofins_Transporte", Replace(Rst_Servico_Ttr.Fields("Aliquota_Cofins_Produtos").Value, ",", "."))
                    sXML.WriteElementString("Qt_Volumes_Tarifa", "0")
                    sXML.WriteElementString("Vr_Tarifa_Pacote", "0")
                    sXML.WriteElementString("Tarifa_Peso", "0")
                    ' The boolean Fl_Credito column is mapped to "1" or "0".
                    If Rst_Servico_Ttr.Fields("Fl_Credito").Value = True Then
                        sXML.WriteElementString("Fl_Credito_Pis_Cofins", "1")
                    Else
                        sXML.WriteElementString("Fl_Credito_Pis_Cofins", "0")
                    End If
                    sXML.WriteEndElement()
                    sXML.WriteEndElement()

                    Rst_Servico_Ttr.MoveNext()
                Loop
            End If

            Rst_Servico_Ttr.Close()
            Rst_Inf_Complemento = Nothing

            ' ******************************************************************************************************************
            ' *************************************** FIM Inf Servico/Ttr ******************************************************
            ' ******************************************************************************************************************

            ' ******************************************************************************************************************
            ' *************************************** Inicio Inf Servico/Nao Ttr ***********************************************
            ' ******************************************************************************************************************
            frm_Principal.st_Status.Text = "Processando Inf Servico/Nao Ttr..."
            Application.DoEvents()

            Dim Rst_Itens As New ADODB.Recordset
            Rst_Itens.ActiveConnection = CnBanco
            Rst_Itens.CursorLocation = CursorLocationEnum.adUseClient
            ' Non-transport service lines come from Saida_Servico. Each row becomes one
            ' Inf_Servico_Nao_Ttr element numbered by Cont_Itens, and the participant document
            ' follows the same Tomador rule as the two previous sections.
            Dim Select_Rst_Itens As String = "Select * from Saida_Servico where Cd_Lancamento = " & Cd_Lancamento
            ' ***************************************************************
            ' ************ SE HOUVER ALTERACOES EM QUALQUER TAG  ************
            ' ********** ALTERAR TAMBEM NO WEBSERVICE DO MIVORIO ************
            ' ***************************************************************
            Rst_Itens.Open(Select_Rst_Itens, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Select_Rst_Itens = String.Empty

            If Rst_Itens.RecordCount > 0 Then
                Rst_Itens.MoveFirst()

                Do While Not Rst_Itens.EOF

                    Cont_Itens = Cont_Itens + 1
                    sXML.WriteStartElement("Inf_Servico_Nao_Ttr")
                    sXML.WriteAttributeString("NrSeq", Cont_Itens)
                    sXML.WriteStartElement("Servico_Item")
                    sXML.WriteElementString("Codigo_Empresa_Mivorio_Tributario", Variaveis.Codigo_Empresa_Mivorio_Tributario)
                    sXML.WriteElementString("Cd_Lancamento_Item", Rst_Itens.Fields("Cd_Lancamento").Value)
                    sXML.WriteElementString("Cliente_Fornecedor", C_Cliente_Fornecedor)
                    sXML.WriteElementString("Dt_Emissao", Format(CDate(Rst_Reg_Analitico_Icms.Fields("DataEmissao").Value), "yyyy-MM-dd"))
                    sXML.WriteElementString("Codigo_Filial", Cont_Itens)
                    sXML.WriteElementString("Nr_Item", Rst_Itens.Fields("Cd_Item").Value)

                    ChaveNFe = Replace(Rst_Itens.Fields("Inscricao_Tomador").Value, ".", "")
                    Select Case Rst_Itens.Fields("Tomador").Value
                        Case 0
                            ChaveNFe = ChaveNFe & Rst_Itens.Fields("Complemento_Remetente").Value
                        Case 1
                            ChaveNFe = ChaveNFe & Rst_Itens.Fields("Complemento_Destinatario").Value
                        Case 2
                            ChaveNFe = ChaveNFe & Rst_Itens.Fields("Complemento_Destinatario").Value
                    End Select
                    ChaveNFe = Replace(ChaveNFe, "-", "")

                    sXML.WriteElementString("Participante", ChaveNFe)
                    sXML.WriteElementString("Vr_Produtos", Replace(Format(CDbl(Rst_Itens.Fields("Vr_Servico").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Vr_Contabil_Item", Replace(Format(CDbl(Rst_Itens.Fields("Vr_Servico").Value), "#0.00"), ",", "."))
                    sXML.WriteElementString("Fl_Tributado", "1")
                    sXML.WriteElementString("Cst_Pis", Rst_Itens.Fields("Cd_Cst_Pis").Value)
                    ' Bases and rates are copied with only the comma-to-dot swap, while the PIS
                    ' and COFINS item amounts are sent as a fixed "0".
                    sXML.WriteElementString("Vr_Base_Calculo_Pis_Item", Replace(Rst_Itens.Fields("Vr_Base_Pis_Item").Value, ",", "."))
                    sXML.WriteElementString("Aliquota_Pis_Item", Replace(Rst_Itens.Fields("Pc_Pis").Value, ",", "."))
                    sXML.WriteElementString("Cst_Cofins", Rst_Itens.Fields("Cd_Cst_Cofins").Value)
                    sXML.WriteElementString("Vr_Base_Calculo_Cofins_Item", Replace(Rst_Itens.Fields("Vr_Base_Cofins_Item").Value, ",", "."))
                    sXML.WriteElementString("Aliquota_Cofins_Item", Replace(Rst_Itens.Fields("Pc_Cofins").Value, ",", "."))
                    sXML.WriteElementString("Vr_Pis_Item", "0")
                    sXML.WriteElementString("Vr_Cofins_Item", "0")
                    sXML.WriteEndElement()
                    sXML.WriteEndElement()

                    Rst_Itens.MoveNext()
                Loop
            End If

            Rst_Itens.Close()
            Rst_Itens = Nothing

            ' ******************************************************************************************************************
            ' *************************************** FIM Inf Servico/Nao Ttr **************************************************
            ' ******************************************************************************************************************

            sXML.WriteEndElement()
            ' Close flushes everything to disk and releases the file. That must happen before the
            ' file is reopened for reading below.
            sXML.Close()

            ' The ICMS recordset is closed only now, because every section after it read
            ' DataEmissao from its current row.
            Rst_Reg_Analitico_Icms.Close()
            Rst_Reg_Analitico_Icms = Nothing

            Dim C_Arquivo As String = ""
            Dim Xml_Arquivo As System.Xml.XmlDocument
            ' Reads the file written above back as text and parses it into a new XmlDocument, so
            ' its root node can be passed to the proxy method, which takes an XmlNode.
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(My.Application.Info.DirectoryPath & "\Arq_XML.xml")
            C_Arquivo = sr.ReadToEnd
            sr.Close()

            Xml_Arquivo = New System.Xml.XmlDocument
            Xml_Arquivo.LoadXml(C_Arquivo)

            Dim ParentNode As System.Xml.XmlNode
            ParentNode = Xml_Arquivo.DocumentElement

            ' The SOAP header carries the developer token from Variaveis.CodTkWs and is attached
            ' to the proxy. The proxy's Url is replaced with the configured endpoint, so the same
            ' build can target different servers.
            Dim objValidate As New nMivorioTributario.ValidationSoapHeader

            objValidate.DevToken = Variaveis.CodTkWs
            Dim ObjWs_Integracao As New nMivorioTributario.Integracao_Mivorio_Tributario
            ObjWs_Integracao.ValidationSoapHeaderValue = objValidate
            ObjWs_Integracao.Url = Variaveis.Ds_Endereco_WebService

            frm_Principal.st_Status.Text = "Processando envio de Lançamentos de Conhecimento de Transporte..."
            Application.DoEvents()

            ' The reply is a plain string whose first two characters are a status, where "00"
            ' means accepted. The 20 characters starting at position 20 are the value stored back
            ' as Chave_Acesso_DRE.
            sMensagemRetorno = ObjWs_Integracao.Lancamentos_Fiscal_Saidas(ParentNode)
            If Mid(sMensagemRetorno, 1, 2) = "00" Then
                ' The message box appears only for a single export, so runs over many entries are
                ' not interrupted. The database update below happens either way.
                If X_Exportacao_Unica = True Then
                    MsgBox("Msg Retorno" & Chr(13) & Mid(sMensagemRetorno, 20, 20), vbInformation, My.Application.Info.Title)
                End If

                frm_Principal.st_Status.Text = "Gravar Chave de Acesso de Retorno Enviada..."
                ' Single quotes in the returned value are doubled so it can sit inside the SQL
                ' string literal. The same update also zeroes Vr_Pis, Aliquota_Cofins,
                ' Aliquota_Pis and Vr_Cofins on the header row.
                CnBanco.Execute("Update Saida_Propria SET Chave_Acesso_DRE = '" & Replace(Mid(sMensagemRetorno, 20, 20), "'", "''") & "',Vr_Pis = '0',Aliquota_Cofins = '0',Aliquota_Pis = '0',Vr_Cofins = '0' WHERE Cd_Lancamento = " & Cd_Lancamento)
            Else
                ' Any reply not starting with "00" is passed whole to Trata_Erros, and nothing is
                ' written to the database.
                Call Trata_Erros("Msg Retorno Non" & sMensagemRetorno, "")
            End If

            frm_Principal.st_Status.Text = "Envio realizado com Sono..."
            Application.DoEvents()

            Procedures.Loading_Fim(False)
        Catch ex As Exception
            Try
                ' Closing the writer releases Arq_XML.xml after a failure. The inner Catch
                ' swallows any error from closing, such as when the writer was already closed, so
                ' the original exception is still the one reported.
                sXML.Close()
                sXML = Nothing
            Catch exFechar As Exception
            End Try
            ' The report combines the exception text, this method's name obtained through
            ' reflection, and whatever reply text had been received before the failure.
            Call Trata_Erros(ex.Message & vbNewLine & "Processo: " & " Method: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Msg_Erro: " & sMensagemRetorno, "")
        End Try

    End Sub

End Class
