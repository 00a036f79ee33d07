Imports System.Reflection

' Allgemeine Informationen zu einer Assembly werden über die folgenden 
' Attribute gesteuert. Ändern Sie diese Attributwerte, um die Informationen zu ändern,
' die mit einer Assembly verknüpft sind.

' Die Werte der Versionsnummern bestehen aus folgenden vier Werten:
'
'      Hauptversion
'      Nebenversion 
'      Buildnummer
'      Revision
'
' Sie können alle Werte angeben oder die standardmäßigen Build- und Revisionsnummern 
' übernehmen, indem Sie '*' wie unten gezeigt eingeben:
' <Assembly: AssemblyVersion("1.0.*")> 

<Assembly: AssemblyVersion("2.2.0.20")> 
<Assembly: AssemblyFileVersion("2.2.0.20")> 

<Assembly: AssemblyDescription("")>

<Assembly: AssemblyCompany("MelveMex")>

<Assembly: AssemblyCopyright("Copyright © 2013 MelveMex")>

<Assembly: AssemblyTrademark("")>

<Assembly: AssemblyProduct("FM 302 Control")> 
