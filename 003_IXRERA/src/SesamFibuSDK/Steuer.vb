' Declares the COM dispatch interface for a tax record, which is loaded by ID through Lesen and
' returns a Short status.
Option Strict Off
Option Explicit On

Imports IXRERA
Imports System
Imports System.Runtime.InteropServices

Namespace Global.SesamFibuSDK
<ComImport(), Guid("36F96F00-E1E5-11CE-AB56-00608CDFDCF8"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
Public Interface Steuer
	
	<DispId(11), PreserveSig()> _
	Function Lesen(<MarshalAs(UnmanagedType.BStr)> ByVal SteuerID As String) As Short
	
End Interface
End Namespace
