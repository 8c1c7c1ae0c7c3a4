' The tests reach the Friend globals of the console (objConfig, g_Logger ...).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("MireVia.Tests")>
