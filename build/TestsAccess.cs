// The test projects reach the parts' internal classes.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SPICS.Tests.CS")]
