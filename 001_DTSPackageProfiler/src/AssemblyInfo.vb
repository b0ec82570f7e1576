' The tests drive frmMain's controls directly.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DTSPackageProfiler.Tests")>
