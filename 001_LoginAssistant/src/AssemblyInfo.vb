Imports System.Reflection

<Assembly: AssemblyVersion("1.0.5639.21017")> 
