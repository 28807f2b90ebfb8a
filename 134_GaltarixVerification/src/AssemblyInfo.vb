Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("")> 
<Assembly: AssemblyDescription("")> 
<Assembly: AssemblyCompany("Galtarix")> 
<Assembly: AssemblyProduct("")> 
<Assembly: AssemblyCopyright("Copyright © 2011")> 
<Assembly: AssemblyTrademark("")> 

<Assembly: CLSCompliant(True)> 
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Galtarix.Verification.Tests")>

'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("80aafdfe-b746-4b43-9526-642643c88edf")> 

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version 
'      Build Number
'      Revision
'
' You can specify all the values or you can default the Build and Revision Numbers 
' by using the '*' as shown below:
<Assembly: AssemblyVersion("11.0.0.0")> 
