' Describes a drawing standard style with a read-write Name, marshaled as a BSTR, and
' ActiveObjectDefaults, both reached through IDispatch by DispId.
Imports SpeedUp
Imports System.Runtime.InteropServices


Namespace Global.Inventor
  <ComImport()> _
  <Guid("55DBDB4E-BC61-4D53-84F6-86CF24267DD8")> _
  <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
  <TypeIdentifier()> _
  Public Interface DrawingStandardStyle
    ' Properties
    <DispId(117478401)> _
    Property Name As <MarshalAs(UnmanagedType.BStr)> String
    ''' <summary>
    ''' Being read-write, assigning here sets the active ObjectDefaultsStyle through a dispatch
    ''' property put.
    ''' </summary>
    <DispId(117454082)> _
    Property ActiveObjectDefaults As <MarshalAs(UnmanagedType.Interface)> Inventor.ObjectDefaultsStyle
  End Interface
End Namespace
