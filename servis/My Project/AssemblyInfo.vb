' The tests reach the form's controls, which the designer declares Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("servis.Tests")>
