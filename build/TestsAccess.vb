' The test projects reach the parts' Friend modules and classes.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SPICS.Tests.VB")>
