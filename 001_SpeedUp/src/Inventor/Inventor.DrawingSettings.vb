' Exposes one dispatch property, DeferUpdates, which is read and written through IDispatch by its
' DispId.
Imports SpeedUp
Imports System.Runtime.InteropServices


Namespace Global.Inventor
  <ComImport()> _
  <Guid("E493FF48-3A9A-4A71-9C0D-27D79B3138C2")> _
  <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
  <TypeIdentifier()> _
  Public Interface DrawingSettings
    ' Properties
    <DispId(117449985)> _
    Property DeferUpdates As Boolean
  End Interface
End Namespace
