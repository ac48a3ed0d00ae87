' Describes a drawing dimension as a COM dispatch interface. Calls go through IDispatch by each
' member's DispId. GetInspectionDimensionData returns shape, label and rate only through out
' parameters, with both strings marshaled as BSTRs.
Imports SpeedUp
Imports System.Runtime.InteropServices


Namespace Global.Inventor
  ''' <summary>
  ''' The Guid together with TypeIdentifier lets this type count as equivalent to any interop type
  ''' carrying the same Guid.
  ''' </summary>
  <ComImport()> _
  <Guid("63E2B412-8EDA-496C-BAF6-A28928F74091")> _
  <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
  <TypeIdentifier()> _
  Public Interface DrawingDimension
    ' Properties
    <DispId(117454850)> _
    ReadOnly Property ModelValue As Double
    <DispId(117454854)> _
    ReadOnly Property Tolerance As <MarshalAs(UnmanagedType.Interface)> Inventor.Tolerance
    <DispId(117454856)> _
    Property Layer As <MarshalAs(UnmanagedType.Interface)> Inventor.Layer
    <DispId(117454861)> _
    Property IsInspectionDimension As Boolean

    ' Methods
    <DispId(117454862)> _
    Sub GetInspectionDimensionData(<Out()> ByRef Shape As Inventor.InspectionDimensionShapeEnum, <Out(), MarshalAs(UnmanagedType.BStr)> ByRef Label As String, <Out(), MarshalAs(UnmanagedType.BStr)> ByRef Rate As String)
  End Interface
End Namespace
