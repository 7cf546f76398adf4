Imports System.Reflection

' The program's name, title and version (My.Application.Info: the main window's title, message
' box captions). The product name is also the key the stored connection password is kept with.
<Assembly: AssemblyTitle("cytano")>
<Assembly: AssemblyProduct("cytano")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
