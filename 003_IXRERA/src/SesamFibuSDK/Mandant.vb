' Declares the COM dispatch interface for the session object used after Login. Its Neu methods
' return new server objects as untyped IDispatch references, which the caller casts to the
' matching interface in this namespace. Other methods hand out free or last-used numbers.
Option Strict Off
Option Explicit On

Imports IXRERA
Imports System
Imports System.Runtime.InteropServices

Namespace Global.SesamFibuSDK
<ComImport(), Guid("4E879FE0-A269-11CE-AB56-00608CDFDCF8"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface Mandant
	
	<DispId(4)> _
	ReadOnly Property Pfad() As String
	
	''' <summary>
	''' Pfad and Passwort are marshalled as VARIANTs, so the caller may pass any value that COM can
	''' wrap, and the result is a Short status.
	''' </summary>
	<DispId(8), PreserveSig()> _
	Function Login(ByVal Typ As Short, <MarshalAs(UnmanagedType.Struct)> ByVal Pfad As Object, <MarshalAs(UnmanagedType.Struct)> ByVal Passwort As Object) As Short
	
	''' <summary>
	''' With Option Strict Off, the returned Object can be used late-bound or cast to an interface
	''' such as Beleg.
	''' </summary>
	<DispId(9), PreserveSig()> _
	Function NeuBeleg() As <MarshalAs(UnmanagedType.IDispatch)> Object
	
	<DispId(10), PreserveSig()> _
	Function FreieBelegNr(ByVal BelegNr As Integer) As Integer
	
	<DispId(12), PreserveSig()> _
	Function NeuKonto() As <MarshalAs(UnmanagedType.IDispatch)> Object
	
	<DispId(16), PreserveSig()> _
	Function FreieOpNr(<MarshalAs(UnmanagedType.BStr)> ByVal OpNr As String) As <MarshalAs(UnmanagedType.BStr)> String
	
	<DispId(18), PreserveSig()> _
	Function NeuOP() As <MarshalAs(UnmanagedType.IDispatch)> Object
	
	<DispId(20), PreserveSig()> _
	Function LetzteBlgNrLesen(<MarshalAs(UnmanagedType.BStr)> ByVal Nummernkreis As String) As Integer
	
	<DispId(22), PreserveSig()> _
	Function NeuSteuer() As <MarshalAs(UnmanagedType.IDispatch)> Object
	
	<DispId(27), PreserveSig()> _
	Function NeuPK() As <MarshalAs(UnmanagedType.IDispatch)> Object
	
	<DispId(28), PreserveSig()> _
	Function NeuAdresse() As <MarshalAs(UnmanagedType.IDispatch)> Object
	
	<DispId(29), PreserveSig()> _
	Function NeuZahlbed() As <MarshalAs(UnmanagedType.IDispatch)> Object
	
	<DispId(33), PreserveSig()> _
	Function AnzPK() As Integer
	
End Interface
End Namespace
