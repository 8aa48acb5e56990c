Imports System.Reflection
Imports System.Runtime.InteropServices

' Le informazioni generali relative a un assembly sono controllate dal seguente 
' insieme di attributi. Modificare i valori di questi attributi per modificare le informazioni
' associate a un assembly.

' Generale

' Le informazioni generali relative a un assembly sono controllate dal seguente insieme di attributi.
' Modificare i valori di questi attributi per modificare le informazioni associate a un assembly.
<Assembly: AssemblyTitle("Jallavik Framework Classical")> 
<Assembly: AssemblyDescription("")> 
<Assembly: AssemblyCompany("Jallavik")> 
<Assembly: AssemblyProduct("Jallavik Framework Classical")> 
<Assembly: AssemblyCopyright("Copyright © 2000-2021")> 
<Assembly: AssemblyTrademark("")> 

<Assembly: ComVisible(False)>

'La GUID che segue riguarda l'ID della libreria nel caso in cui questa sia esposta a COM
<Assembly: Guid("c4fbe5b3-3d2a-4352-86e4-5d1625f6bae4")> 

' Le informazioni sulla versione di un assembly sono costituite dai seguenti quattro valori:
'
'      Versione principale
'      Versione secondaria 
'      Build Number
'      Revisione
'
' È possibile specificare tutti i valori oppure impostare valori predefiniti per numeri di build e revisione 
' utilizzando l'asterisco (*) come descritto di seguito:
<Assembly: AssemblyVersion("4.8.1.0")> 

<Assembly: AssemblyFileVersion("4.8.1.0")>
