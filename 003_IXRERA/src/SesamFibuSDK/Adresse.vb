' Declares a late-bound COM dispatch interface for an address record on the server. A caller loads
' one record by ID with Lesen, then reads or sets the string properties, then writes them back
' with Schreiben. Both methods return their outcome as a Short status.
Option Strict Off
Option Explicit On

Imports IXRERA
Imports System
Imports System.Runtime.InteropServices

Namespace Global.SesamFibuSDK
<ComImport(), Guid("BA8A16A4-88AF-11CF-A516-0000E8A00140"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface Adresse
	
	''' <summary>
	''' Members are matched to the server by DispId, not by their position, so gaps in the numbers
	''' are harmless. Changing a DispId makes the call reach a different server member.
	''' </summary>
	<DispId(20), PreserveSig()> _
	Function Lesen(<MarshalAs(UnmanagedType.BStr)> ByVal AdressID As String) As Short
	
	<DispId(24), PreserveSig()> _
	Function Schreiben() As Short
	
	<DispId(1)> _
	Property Anrede() As String
    <DispId(2)> _
    Property Briefanrede() As String
    <DispId(4)> _
    Property Firma() As String
    <DispId(5)> _
    Property ID() As String
    <DispId(7)> _
    Property Land() As String
    <DispId(8)> _
    Property PLZ() As String
    <DispId(9)> _
    Property Ort() As String
    <DispId(10)> _
    Property SortID() As String
    <DispId(11)> _
    Property Sprache() As String
    <DispId(12)> _
    Property Strasse() As String
    <DispId(13)> _
    Property Telefon1() As String
    <DispId(14)> _
    Property Telefon2() As String
    <DispId(15)> _
    Property Telefon3() As String
    <DispId(16)> _
    Property Telefon4() As String
    <DispId(17)> _
    Property Zusatz1() As String
    <DispId(18)> _
    Property Zusatz2() As String
    <DispId(26)> _
    Property Code() As String
    <DispId(28)> _
    Property EMail() As String
    <DispId(29)> _
    Property Homepage() As String
	
End Interface
End Namespace
