Imports System.Reflection

<Assembly: AssemblyVersionAttribute("4.26.11.0")> 
<Assembly: AssemblyInformationalVersionAttribute("4.26.11.0")> 
<Assembly: AssemblyFileVersionAttribute("4.26.11.0")> 
<Assembly: System.Runtime.InteropServices.ComVisibleAttribute(False)> 
<Assembly: CLSCompliantAttribute(True)> 
