' IObjectSafety.vb
' This file contains the definitions for COM interop with the control
Imports System.Runtime.InteropServices


''' <summary>
''' <para>
''' Enumeration of possible flags to be used in SetInterfaceSafetyOptions and GetInterfaceSafetyOptions.
''' </para>
''' <para>
''' --- C++ Signature ---
''' </para>
''' <code>
''' 
''' #define INTERFACESAFE_FOR_UNTRUSTED_CALLER     0x00000001
''' #define INTERFACESAFE_FOR_UNTRUSTED_DATA       0x00000002
''' #define INTERFACE_USES_DISPEX                  0x00000004
''' #define INTERFACE_USES_SECURITY_MANAGER        0x00000008
''' 
''' </code>
''' </summary>
<System.Serializable()> _
<System.Runtime.InteropServices.ComVisible(True)> _
Public Enum ObjectSafetyOptions
    ''' <summary>
    ''' Each option is a single bit, so several can be combined with Or into one flags value.
    ''' </summary>
    INTERFACESAFE_FOR_UNTRUSTED_CALLER = &H1
    INTERFACESAFE_FOR_UNTRUSTED_DATA = &H2
    INTERFACE_USES_DISPEX = &H4
    INTERFACE_USES_SECURITY_MANAGER = &H8
End Enum

''' <summary>
''' This interface must be exposed by any instantiatable control so that you can set
''' the control to safe-for-initialization and safe-for-scripting
''' </summary>
<ComImport()> _
<Guid("CB5BDC81-93C1-11CF-8F20-00805F2CD064")> _
<InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IObjectSafety
#Region "Methods"

    ''' <summary>
    ''' PreserveSig returns the HRESULT as the value instead of turning a failure code into an
    ''' exception.
    ''' </summary>
    <PreserveSig()> _
    Function GetInterfaceSafetyOptions(ByRef iid As Guid, _
                                        ByRef pdwSupportedOptions As Int32, _
                                        ByRef pdwEnabledOptions As Int32) As Long

    ''' <summary>
    ''' Only the bits set in dwOptionSetMask are changed, each to its value in dwEnabledOptions.
    ''' </summary>
    <PreserveSig()> _
    Function SetInterfaceSafetyOptions(ByRef iid As Guid, _
                                        ByVal dwOptionSetMask As Int32, _
                                        ByVal dwEnabledOptions As Int32) As Long

#End Region
End Interface
