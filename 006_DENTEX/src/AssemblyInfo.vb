Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows

<Assembly: System.Reflection.AssemblyProductAttribute("DENTEX")>
<Assembly: System.Reflection.AssemblyCompanyAttribute("PRILEFEN")>
<Assembly: System.Reflection.AssemblyCopyrightAttribute("Copyright 2008 PRILEFEN Software Solutions © ")>
<Assembly: System.Reflection.AssemblyConfigurationAttribute("")>
<Assembly: System.Reflection.AssemblyDescriptionAttribute("Dental Office Management Solutions")>
<Assembly: System.Reflection.AssemblyTitleAttribute("DENTEX")>
<Assembly: System.Reflection.AssemblyVersionAttribute("2026.7.0.2")>
<Assembly: System.Reflection.AssemblyFileVersionAttribute("2026.7.0.2")> <Assembly: ComVisibleAttribute(False)> 
