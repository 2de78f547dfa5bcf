/*
 * Contract for producing a file header for a given bank number.
 */
using dalroLor_DDA.Layout.HeaderArquivo;

namespace dalroLor_DDA.Interfaces
{
    public interface IRemessa
    {
        clsHeaderDoArquivo setHeaderArquivo(string nrBanco);
    }

}
