' Describes a drawing sketch as a dispatch interface that gives its object type and its arc and
' point collections.
Imports SpeedUp
Imports System.Reflection
Imports System.Runtime.InteropServices


Namespace Global.Inventor
  ''' <summary>
  ''' DefaultMember and DispId 0 both point at Type, so the object's default value is its
  ''' ObjectTypeEnum.
  ''' </summary>
  <ComImport()> _
  <DefaultMember("Type")> _
  <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
  <Guid("1644E1D5-9BD5-11D5-8DF7-0010B541CAA8")> _
  <TypeIdentifier()> _
  Public Interface DrawingSketch
    ' Properties
    <DispId(0)> _
    ReadOnly Property [Type] As Inventor.ObjectTypeEnum
    <DispId(83890699)> _
    ReadOnly Property SketchArcs As <MarshalAs(UnmanagedType.Interface)> Inventor.SketchArcs
    <DispId(83890691)> _
    ReadOnly Property SketchPoints As <MarshalAs(UnmanagedType.Interface)> Inventor.SketchPoints
  End Interface
End Namespace
