Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

' Allgemeine Informationen über eine Assembly werden über die folgenden
' Attribute gesteuert. Ändern Sie diese Attributwerte, um die Informationen zu ändern,
' die einer Assembly zugeordnet sind.

' Die Versionsnummer einer Assembly besteht aus den folgenden vier Werten:
'
'      Hauptversion
'      Nebenversion 
'      Erstellungsnummer
'      Revision
'

<Assembly: AssemblyVersion("10.3.1106.40")>

' The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("e94d5525-d1a9-4b40-b995-d455692ba094")>
