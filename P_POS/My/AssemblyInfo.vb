' The tests reach the forms' controls, which the designer declares Friend, and the Sabitler module.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PPOS.Tests")>
