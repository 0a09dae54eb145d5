Imports System.Reflection
Imports System.Runtime.CompilerServices

<Assembly: AssemblyTitle("Separator Sheet Utility")>
<Assembly: AssemblyProduct("Galtarix Capture")>
<Assembly: AssemblyCompany("Galtarix")>
<Assembly: AssemblyCopyright("Copyright (c) Galtarix")>
<Assembly: AssemblyVersion("8.0.0.0")>
<Assembly: InternalsVisibleTo("SepSheet.Tests")>
