Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.
' Review the values of the assembly attributes
<Assembly: AssemblyTitle("Fabrikam Systems")>
<Assembly: AssemblyDescription("Fabrikam Systems")>
<Assembly: AssemblyCompany("Fabrikam Systems Pvt. Ltd.")>
<Assembly: AssemblyProduct("CLRM")>
<Assembly: AssemblyCopyright("Copyright © Fabrikam Systems Pvt. Ltd. 2018")>
<Assembly: AssemblyTrademark("CLRM")>
<Assembly: ComVisible(False)>
'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("b0adb6b4-6d1a-49d5-88f5-90cdc2c3c4d8")>
' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version
'      Build Number
'      Revision
'
' You can specify all the values or you can default the Revision and Build Numbers
' by using the '*'.

<Assembly: AssemblyVersion("1.0.2.0")>

<Assembly: AssemblyFileVersion("1.0.2.0")>
