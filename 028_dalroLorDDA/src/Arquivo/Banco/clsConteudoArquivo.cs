/*
 * Wraps one line of file text and records its length when constructed. Tamanho is written only by
 * setTamanhoLinha, so assigning Linha later leaves Tamanho at the old length. A null line throws
 * when its length is read.
 */
using dalroLor_DDA.Enums;
using dalroLor_DDA.Utilidades;

namespace dalroLor_DDA.Arquivo.Banco{
    public class clsConteudoArquivo{
        private int _Tamanho;
        private string _Linha = "";

        public string Linha {
            get => _Linha;
            set => _Linha = value;
        }

        public int Tamanho{
            get => _Tamanho;
            protected set => _Tamanho = value;
        }

        public clsConteudoArquivo(string linha){
            Linha = linha;
            setTamanhoLinha();
        }

        public clsConteudoArquivo(clsConteudoArquivo conteudo){
            Linha = conteudo.Linha;
            setTamanhoLinha();
        }

        protected void setTamanhoLinha(){
            Tamanho = Linha.Length;
        }
    }
}
