Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

<Assembly: AssemblyTitle("Valralia")>
<Assembly: AssemblyDescription("Syncs web shops with accounting systems")>
<Assembly: AssemblyCompany("Back end")>
<Assembly: AssemblyProduct("Valralia")>
<Assembly: AssemblyCopyright("")>
<Assembly: AssemblyTrademark("")>

<Assembly: ComVisible(False)>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("Valralia.Tests")>

' Version information for an assembly consists of the following four values:
'      Major Version, Minor Version, Build Number, Revision
<Assembly: AssemblyVersion("4.1.0.0")>
<Assembly: AssemblyFileVersion("4.1.0.0")>
