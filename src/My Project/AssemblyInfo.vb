Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("BlackBoxCore")>
<Assembly: AssemblyDescription("Soil sampling, field mapping and farm reports")>
<Assembly: AssemblyProduct("BlackBoxCore")>
<Assembly: ComVisible(False)>
<Assembly: Guid("6d3b1f0e-2c4a-4d8e-9a71-3f5b0c2e8d41")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
