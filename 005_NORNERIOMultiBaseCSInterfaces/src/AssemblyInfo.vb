Imports System.Reflection
Imports System.Runtime.InteropServices

' Allgemeine Informationen über eine Assembly werden über die folgenden 
' Attribute gesteuert. Ändern Sie diese Attributwerte, um die Informationen zu modifizieren,
' die einer Assembly zugeordnet sind.

<Assembly: AssemblyVersion("4.4.0.0")>

' Wert, der die COM-Sichtbarkeit von Typen in dieser Assembly festlegt.
' Wenn Sie auf einen Typ in dieser Assembly von COM aus zugreifen müssen, 
' legen Sie das ComVisible-Attribut für diesen Typ auf "True" fest.
<Assembly: ComVisible(False)> 

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("MultiBaseCS.Tests")>
