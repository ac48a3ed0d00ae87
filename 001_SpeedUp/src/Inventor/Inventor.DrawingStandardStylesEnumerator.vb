' Describes an enumerable collection of drawing standard styles that can be indexed or walked with
' For Each through IDispatch.
Imports SpeedUp
Imports System.Runtime.InteropServices


Namespace Global.Inventor
  ''' <summary>
  ''' Item's Index is an Object marshaled as a VARIANT, so whatever value type the caller passes
  ''' travels inside it. DispId -4 returns the IEnumVARIANT that the custom marshaler wraps as an
  ''' IEnumerator.
  ''' </summary>
  <ComImport()> _
  <Guid("415A6C89-2B25-4884-B2E3-78BC8CAB9AC2")> _
  <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
  <TypeIdentifier()> _
  Public Interface DrawingStandardStylesEnumerator
    Inherits IEnumerable
    ' Properties
    <DispId(0)> _
    Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Inventor.DrawingStandardStyle

    ' Methods
    <DispId(-4)> _
    Shadows Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> IEnumerator
  End Interface
End Namespace
