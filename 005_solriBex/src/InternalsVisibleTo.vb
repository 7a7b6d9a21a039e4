' The program's modules (globalVars, cabDrawing, cabMath, ...) are Friend; the tests in
' tests/solriBex.Tests set up a cabinet through them as the start does.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("solriBex.Tests")>
