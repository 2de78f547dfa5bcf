Imports Xunit.Abstractions

' The program keeps its connection and its screens in shared modules, so its tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
' Building every screen leaves Mono's configuration without the test's "Empresarial" connection entry, which the
' screens' data context reads: the screens test runs last. The tax integration's exports leave it so too under Mono:
' they run just before it.
<Assembly: TestCollectionOrderer("dalroLor.Tests.Ordem", "dalroLor.Tests")>

Public Class Ordem
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(Colecoes As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return Colecoes.OrderBy(Function(c) c.DisplayName.EndsWith(".TelasTests")).ThenBy(Function(c) c.DisplayName.EndsWith(".Mivorio_Tributario_Exportacao_Tests")).ThenBy(Function(c) c.DisplayName)
    End Function

End Class
