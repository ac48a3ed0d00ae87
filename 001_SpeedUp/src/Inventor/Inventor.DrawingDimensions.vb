' Describes a drawing's dimension collection as a COM dispatch interface. DispId 0 makes the
' Integer-indexed Item the default member. DispId -4 with the custom marshaler turns the server's
' IEnumVARIANT into an IEnumerator, so For Each works. Shadows hides the inherited
' IEnumerable.GetEnumerator.
Imports SpeedUp
Imports System.Runtime.InteropServices


Namespace Global.Inventor
  <ComImport()> _
  <Guid("FD30DCC9-A6E8-44B1-85B0-D7D8AE1580E5")> _
  <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
  <TypeIdentifier()> _
  Public Interface DrawingDimensions
    Inherits IEnumerable
    ' Properties
    <DispId(0)> _
    Default ReadOnly Property Item(<[In]()> ByVal Index As Integer) As <MarshalAs(UnmanagedType.Interface)> Inventor.DrawingDimension

    ' Methods
    <DispId(-4)> _
    Shadows Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalType:="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> IEnumerator

    ' Properties
    <DispId(117454595)> _
    ReadOnly Property BaselineDimensionSets As <MarshalAs(UnmanagedType.Interface)> Inventor.BaselineDimensionSets
    ''' <summary>
    ''' The baseline, ordinate and chain set collections are each fetched through their own DispId,
    ''' apart from the indexed Item.
    ''' </summary>
    <DispId(117454596)> _
    ReadOnly Property OrdinateDimensionSets As <MarshalAs(UnmanagedType.Interface)> Inventor.OrdinateDimensionSets
    <DispId(117454598)> _
    ReadOnly Property ChainDimensionSets As <MarshalAs(UnmanagedType.Interface)> Inventor.ChainDimensionSets
  End Interface
End Namespace
