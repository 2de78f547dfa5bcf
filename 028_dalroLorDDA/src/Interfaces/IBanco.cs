/*
 * Contract for a bank layout that builds a remittance file. Each set method takes a control,
 * lot-service or trailer object and returns one for that bank. Each linha method renders a file
 * header, lot header, detail segment list (A, B or J) or trailer as a text line. Segment methods
 * take a whole list and return a single string.
 */
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.Layout.TrailerLote;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_B;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using System.Collections.Generic;

namespace dalroLor_DDA.Interfaces
{
    public interface IBanco
    {
        clsControle setControleArquivo(clsControle controle);
        clsControle setControleLote(clsControle controleLote);
        clsServicoLote setServicoLote(clsServicoLote servicoLote);
        string linhaHeaderArquivo(clsHeaderDoArquivo headerArquivo);
        string linhaLote(clsHeaderDoLote headerLote);
        string linhaDetalheSegmentoA(List<clsListaA> lstSegmento);
        string linhaDetalheSegmentoB(List<clsSegmentoB> lstSegmento);
        string linhaDetalheSegmentoJ(List<clsListaJ> lstSegmento);
        clsTrailerDoLote setTrailerLote(clsTrailerDoLote trailer);
        clsTrailerDoArquivo setTrailerArquivo(clsTrailerDoArquivo trailer);
        string linhaTrailerLote(clsTrailerDoLote trailer);
        string linhaTrailerArquivo(clsTrailerDoArquivo trailer);
    }
}
