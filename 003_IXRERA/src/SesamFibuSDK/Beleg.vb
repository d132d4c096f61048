' Declares the COM dispatch interface for a posting document. The caller sets the document number
' first and then records entries with one of the Buchen methods, each of which returns a Short
' status. Buchen2 extends Buchen with KstID and BetragFW, and BuchenSt adds Steuerbetrag and a
' Steuer object on top of those.
Option Strict Off
Option Explicit On

Imports IXRERA
Imports System
Imports System.Runtime.InteropServices

Namespace Global.SesamFibuSDK
<ComImport(), Guid("4E879FE1-A269-11CE-AB56-00608CDFDCF8"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface Beleg
	
	<DispId(1), PreserveSig()> _
	Sub SetBelegNr(ByVal BelegNr As Integer)
	
	''' <summary>
	''' Amounts travel as COM CURRENCY, a 64-bit integer scaled by 10,000, so only four decimal
	''' places are kept. For example, 19.99 is sent as 199900.
	''' </summary>
	<DispId(6), PreserveSig()> _
	Function Buchen(ByVal Datum As Date, ByVal IstHaben As Boolean, <MarshalAs(UnmanagedType.BStr)> ByVal KtoID As String, <MarshalAs(UnmanagedType.BStr)> ByVal Text As String, <MarshalAs(UnmanagedType.Currency)> ByVal Betrag As Decimal) As Short
	
	<DispId(7), PreserveSig()> _
	Function Buchen2(ByVal Datum As Date, ByVal IstHaben As Boolean, <MarshalAs(UnmanagedType.BStr)> ByVal KtoID As String, <MarshalAs(UnmanagedType.BStr)> ByVal KstID As String, <MarshalAs(UnmanagedType.BStr)> ByVal Text As String, <MarshalAs(UnmanagedType.Currency)> ByVal Betrag As Decimal, <MarshalAs(UnmanagedType.Currency)> ByVal BetragFW As Decimal) As Short
	
	<DispId(8), PreserveSig()> _
	Function BuchenSt(ByVal Datum As Date, ByVal IstHaben As Boolean, <MarshalAs(UnmanagedType.BStr)> ByVal KtoID As String, <MarshalAs(UnmanagedType.BStr)> ByVal KstID As String, <MarshalAs(UnmanagedType.BStr)> ByVal Text As String, <MarshalAs(UnmanagedType.Currency)> ByVal Betrag As Decimal, <MarshalAs(UnmanagedType.Currency)> ByVal BetragFW As Decimal, <MarshalAs(UnmanagedType.Currency)> ByVal Steuerbetrag As Decimal, <MarshalAs(UnmanagedType.IDispatch)> ByVal Steuer As Object) As Short
	
	''' <summary>
	''' Mandant is typed Object and marshalled as IDispatch, so the caller passes the server's
	''' session object itself, and its type is not checked on this side.
	''' </summary>
	<DispId(11), PreserveSig()> _
	Function BuchungAufOP(<MarshalAs(UnmanagedType.IDispatch)> ByVal Mandant As Object, <MarshalAs(UnmanagedType.BStr)> ByVal OpNr As String, ByVal ErsteBOP As Boolean) As Short
	
End Interface
End Namespace
