Imports Xunit

''' <summary>solriBex keeps its state in modules (globalVars), one main form and files beside it: one test at a time.</summary>
<CollectionDefinition("solriBex", DisableParallelization:=True)>
Public Class SolriBexCollection
End Class
