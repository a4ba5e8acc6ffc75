' The stand-in for JRO (stubs/JRO) resolves paths as the Jet stand-in does.
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("JRO")>
