' The tests (tests/OBVITO.Tests.vbproj) reach the program's module conset, its forms' default
' instances and their Friend controls, as the program's own screens do.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("OBVITO.Tests")>
