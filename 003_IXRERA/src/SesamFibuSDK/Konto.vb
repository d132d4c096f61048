' Declares the COM dispatch interface for an account. KontoNr holds the account number, and Lesen
' and Browser each take a number and return a Short status.
Option Strict Off
Option Explicit On

Imports IXRERA
Imports System
Imports System.Runtime.InteropServices

Namespace Global.SesamFibuSDK
<ComImport(), Guid("5F82E0E0-A4E2-11CE-AB56-00608CDFDCF8"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface Konto
	
	<DispId(3)> _
	Property KontoNr() As String
	
	<DispId(30), PreserveSig()> _
	Function Lesen(<MarshalAs(UnmanagedType.BStr)> ByVal KontoNr As String) As Short
	
	<DispId(33), PreserveSig()> _
	Function Browser(<MarshalAs(UnmanagedType.BStr)> ByVal KontoNr As String) As Short
	
End Interface
End Namespace
