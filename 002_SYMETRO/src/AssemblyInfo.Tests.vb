' The test project (tests/SYMETRO.Tests) works with the forms' Friend controls and members.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SYMETRO.Tests")>
